' Exposes four product lookups (by code, description, barcode and referência), each passing its
' single String argument unchanged to one DAO.Produtos created with the instance.
Namespace BLL
Public Class Produtos

    Private DAOProdutos As New DAO.Produtos

    ''' <summary>
    ''' No return type is declared, so each lookup in this class returns Object and callers must
    ''' cast the result.
    ''' </summary>
    Function ConsultarProdutoPorCódigo(CódigoProduto As String)
        Return DAOProdutos.ConsultarProdutoPorCódigo(CódigoProduto)
    End Function
    Function ConsultarProdutoPorDescrição(DescriçãoDoProduto As String)
        Return DAOProdutos.ConsultarProdutoPorDescrição(DescriçãoDoProduto)
    End Function

    Function ConsultarProdutoPorcodBarras(códigoBarras As String)
        Return DAOProdutos.ConsultarProdutoPorcodBarras(códigoBarras)
    End Function

    Function ConsultarProdutoPorreferência(referência As String)
        Return DAOProdutos.ConsultarProdutoPorReferência(referência)
    End Function

End Class
End Namespace
