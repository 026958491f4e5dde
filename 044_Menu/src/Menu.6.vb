Imports System.Data.OleDb
Imports Tulpep.NotificationWindow
Partial Public Class Menu
    Inherits Form

End Class
