Namespace BLL
Public Class Produtos

    ' nesta camada teremos a regra de negócio.

    Private DAOProdutos As DAO.Produtos

    Sub New()

        DAOProdutos = New DAO.Produtos

    End Sub

    ''' <summary>
    ''' No return type, so callers receive Object and must cast.
    ''' </summary>
    Public Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String)

        ' regra de negócio, validação de dados chamar a DAO
        Return DAOProdutos.ConsultarProdutoPorCódigo(CódigoProduto)


    End Function

    Public Function ConsultarProdutoPorDescrição(ByVal DescriçãoDoProduto As String)


        Return DAOProdutos.ConsultarProdutoPorDescrição(DescriçãoDoProduto)

    End Function

    ''' <summary>
    ''' The barcode stays a String, so leading zeros survive.
    ''' </summary>
    Public Function ConsultarProdutoPorCódigoBarras(ByVal CódigoDeBarras As String)


        Return DAOProdutos.ConsultarProdutoPorCódigoBarras(CódigoDeBarras)

    End Function


End Class
End Namespace
