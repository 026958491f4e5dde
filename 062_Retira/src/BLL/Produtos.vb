' Forwards the product code to a DAO.Produtos and returns its result unchanged.
Namespace BLL
Public Class Produtos

    Private DAOProdutos As New DAO.Produtos

    Public Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String)
        Return DAOProdutos.ConsultarProdutoPorCódigo(CódigoProduto)
    End Function

End Class
End Namespace
