' Forwards product lookups by code unchanged to a DAO.Produtos created with each instance.
Namespace BLL
Public Class Produtos

    Private DAOProdutos As DAO.Produtos

    Sub New()
        DAOProdutos = New DAO.Produtos
    End Sub

    Public Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String)
        Return DAOProdutos.ConsultarProdutoPorCódigo(CódigoProduto)
    End Function

End Class
End Namespace
