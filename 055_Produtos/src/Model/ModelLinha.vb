' Pairs an Integer código with a String descrição; no logic.
Namespace Model
    Public Class ModelLinha

        Public código As Integer
        Public descrição As String

    End Class
End Namespace
