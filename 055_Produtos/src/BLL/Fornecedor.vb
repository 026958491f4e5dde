' Hands a supplier lookup by numeric code straight to the DAO.Fornecedor object each instance
' creates.
Namespace BLL
Public Class Fornecedor
    Dim DAOFornecedor As New Global.Produtos.DAO.Fornecedor
    Public Function ConsultarFornecedorPorCódigo(Código As Double)
        Return DAOFornecedor.ConsultarFornecedorPorCódigo(Código)
    End Function
End Class
End Namespace
