' Forwards the product code to a DAO.Produtos and returns its result unchanged.
Namespace BLL
Public Class Produtos
    Dim DAOProdutos As New DAO.Produtos
    Public Function ConsultarProdutoPorCódigo(CódigoProduto As String)
        Return DAOProdutos.ConsultarProdutoPorCódigo(CódigoProduto)
    End Function
End Class
End Namespace
