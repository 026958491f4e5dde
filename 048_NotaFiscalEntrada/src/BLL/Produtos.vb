' A thin business layer over DAO.Produtos. The constructor creates one DAO instance, and each
' lookup passes its search text unchanged to the matching DAO query.
Imports NotaFiscalEntrada.DAO

Namespace BLL
Public Class Produtos


    Dim DAOProdutos As DAO.Produtos

    Public Sub New()

        DAOProdutos = New DAO.Produtos()

    End Sub


    ''' <summary>
    ''' This function has no declared return type, so the DAO's result comes back as Object.
    ''' </summary>
    Public Function ConsultarProdutoPorCódigo(CódigoProduto As String)

        Return DAOProdutos.ConsultarProdutoPorCódigo(CódigoProduto)

    End Function


    Public Function ConsultarProdutoPorDescrição(DescriçãoDoProduto As String)

        Return DAOProdutos.ConsultarProdutoPorDescrição(DescriçãoDoProduto)

    End Function

    Public Function ConsultarProdutoPorcodBarras(codBarras As String)

        Return DAOProdutos.ConsultarProdutoPorCodBarras(codBarras)

    End Function

End Class
End Namespace
