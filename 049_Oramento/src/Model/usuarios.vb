' Pairs the integer idUsuario with a Nome string as two public fields.
Namespace Model
Public Class usuarios
    Public idUsuario As Int32

    Public Nome As String

End Class
End Namespace
