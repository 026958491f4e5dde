Namespace BLL
Public Class Produtos
    Private DAOProdutos As NotaFiscal.DAO.Produtos = New NotaFiscal.DAO.Produtos
    Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String)
        Return DAOProdutos.ConsultarProdutoPorCódigo(CódigoProduto)
    End Function
    Function ConsultarProdutoPorDescrição(ByVal DescriçãoDoProduto As String)
        Return DAOProdutos.ConsultarProdutoPorDescrição(DescriçãoDoProduto)
    End Function
End Class
End Namespace
