' Passes a supplier lookup by numeric code straight through to DAO.Fornecedor.
Namespace BLL
Public Class Fornecedor

    Private DAOFornecedor As New DAO.Fornecedor

    Public Function ConsultarFornecedorPorCódigo(ByVal Código As Double)
        Return DAOFornecedor.ConsultarFornecedorPorCódigo(Código)
    End Function

End Class
End Namespace
