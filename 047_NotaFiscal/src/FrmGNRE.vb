''' <summary>
''' Declares a form class with no members or event handlers.
''' </summary>
Public Class FrmGNRE
End Class
