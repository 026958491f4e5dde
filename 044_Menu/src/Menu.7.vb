Partial Public Class Menu
    Inherits System.Windows.Forms.Form

End Class
