' Looks up one Natureza record by code, returning Nothing when none matches.
Namespace BLL
Public Class Natureza
    Function ConsultarNaturezaPorCódigo(ByVal Código As String) As Model.Natureza
        Return LerUm(Of Model.Natureza)(ConnectionString, "select * from Natureza where código = ?", "", Código)
    End Function
End Class
End Namespace
