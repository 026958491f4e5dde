' Pairs an integer code with a text description as two public fields.
Namespace Model
Public Class Situação
    Public Sit_codigo As Int32

    Public sit_descrição As String
End Class
End Namespace
