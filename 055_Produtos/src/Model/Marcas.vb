' Pairs an Integer código with a String marca; no logic.
Namespace Model
    Public Class Marcas

        Public código As Integer
        Public marca As String

    End Class
End Namespace
