' Holds an Integer id and a name, with no logic.
Namespace Model
Public Class usuarios
    Public idUsuario As Integer
    Public Nome As String

End Class
End Namespace
