' Same shape as ModelLinha: Integer código, String descrição, no logic.
Namespace Model
    Public Class ModelSetor

        Public código As Integer
        Public descrição As String

    End Class

End Namespace
