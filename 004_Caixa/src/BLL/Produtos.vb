' Forwards product lookups by code or by description to a DAO.Produtos instance and returns its
' untyped result.
Namespace BLL
Public Class Produtos
    Dim DAOProdutos As New DAO.Produtos
    Public Function ConsultarProdutoPorCódigo(CódigoProduto As String)
        Return DAOProdutos.ConsultarProdutoPorCódigo(CódigoProduto)
    End Function

    Public Function ConsultarProdutoPorDescrição(DescriçãoDoProduto As String)
        Return DAOProdutos.ConsultarProdutoPorDescrição(DescriçãoDoProduto)
    End Function
End Class
End Namespace
