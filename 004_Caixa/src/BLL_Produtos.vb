''' <summary>
''' Forwards a product number to DAO_Produtos and returns its Model_Produtos result.
''' </summary>
Public Class BLL_Produtos

    Dim DAOProdutos As New DAO_Produtos

    Public Function ConsultarProdutos(ByVal NúmeroDoProduto As String) As Model_Produtos


        Return DAOProdutos.ConsultarProdutos(NúmeroDoProduto)
    End Function

End Class
