' Forwards product work to DAO.Produtos: a lookup by code, a lookup with SQL the caller builds,
' and an update statement whose values arrive as a parameter array.
Namespace BLL
Public Class Produtos
    Private DAOProdutos As New DAO.Produtos

    Public Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String)
        Return DAOProdutos.ConsultarProdutoPorCódigo(CódigoProduto)
    End Function

    Public Function ConsultarProdutoPorLote(ByVal sql As String)
        Return DAOProdutos.ConsultarProdutoPorLote(sql)
    End Function

    ''' <summary>
    ''' Callers can list the values inline, and they reach the DAO as a single array in the same
    ''' order.
    ''' </summary>
    Public Function AtualizarRegistro(ByVal sql As String, ByVal ParamArray valores() As Object)
        Return DAOProdutos.AtualizarRegistro(sql, valores)
    End Function
End Class
End Namespace
