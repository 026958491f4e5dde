' Looks up services by product code or by description, passing each argument unchanged to the
' data-access object and returning its result.
Namespace BLL
Public Class serviços
    Dim DAOserviços As New Global.Produtos.DAO.Serviços

    ''' <summary>
    ''' No return type is declared, so callers receive Object.
    ''' </summary>
    Public Function ConsultarServiçoPorProduto(códigoProduto As String)
        Return DAOserviços.ConsultarServiçoPorProduto(códigoProduto)
    End Function

    Public Function ConsultarServiçoPorDescrição(descriçãoDoServiço As String)
        Return DAOserviços.ConsultarServiçoPorDescrição(descriçãoDoServiço)
    End Function

End Class
End Namespace
