' Finds products by code or by description; both arguments are passed unchanged to a DAO object
' created with each instance, and its answer is returned as Object.
Namespace BLL
Public Class Produtos
    Private DAOProdutos As Global.NotaFiscal.DAO.Produtos = New Global.NotaFiscal.DAO.Produtos
    Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String)
        Return DAOProdutos.ConsultarProdutoPorCódigo(CódigoProduto)
    End Function
    Function ConsultarProdutoPorDescrição(ByVal DescriçãoDoProduto As String)
        Return DAOProdutos.ConsultarProdutoPorDescrição(DescriçãoDoProduto)
    End Function
End Class
End Namespace
