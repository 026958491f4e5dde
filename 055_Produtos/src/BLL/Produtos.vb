Imports System.Data.SqlClient
Namespace BLL
''' <summary>
''' Forwards each lookup to the DAO without checking arguments, so null or empty values reach it
''' unchanged.
''' </summary>
Public Class Produtos

    ''' <summary>
    ''' Global is required because, inside this namespace, Produtos alone resolves to this class and
    ''' not to the root namespace holding DAO.
    ''' </summary>
    Dim DAOProdutos As New Global.Produtos.DAO.Produtos

    ''' <summary>
    ''' With no return type declared, each method returns Object, so callers must cast the result.
    ''' </summary>
    Public Function ConsultarProdutoPorCódigo(CódigoProduto As String)
        Return DAOProdutos.ConsultarProdutoPorCódigo(CódigoProduto)
    End Function
    Public Function ConsultarProdutoPorCódigoBarras(codbarras As String)
        Return DAOProdutos.ConsultarProdutoPorCódigoBarras(codbarras)
    End Function
    ''' <summary>
    ''' Consulta as informações do produto via código de referência do produto.
    ''' </summary>
    ''' <param name="referência">String: referência do produto</param>
    ''' <returns>Retorna uma lista de ListaProdutos</returns>
    Public Function ConsultarProdutoPorReferência(referência As String)
        Return DAOProdutos.ConsultarProdutoPoReferência(referência)
    End Function

    ''' <summary>
    ''' Consulta as informações do produto via a descrição parcial do produto.
    ''' </summary>
    ''' <param name="DescriçãoDoProduto">String: descrição do produto</param>
    ''' <returns>retorna uma lista de ListaProdutos contendo as informações dos produtos</returns>
    Public Function ConsultarProdutoPorDescrição(DescriçãoDoProduto As String)
        Return DAOProdutos.ConsultarProdutoPorDescrição(DescriçãoDoProduto)
    End Function

    Public Function ConsultarQuantidadeNCM()
        Return DAOProdutos.ConsultarQuantidadeNCM()
    End Function
    Public Function ConsultarProdutosPorNCM(ncm As String)
        Return DAOProdutos.ConsultarProdutosPorNCM(ncm)
    End Function
    Public Function ConsultarProdutosPorSKU(sku As String)
        Return DAOProdutos.ConsultarProdutosPorSKU(sku)
    End Function
    Public Function ConsultarProdutosPorCódigoSite(CódigoSite As String)
        Return DAOProdutos.ConsultarProdutosPorCódigoSite(CódigoSite)
    End Function
End Class
End Namespace
