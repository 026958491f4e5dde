' Fetches one address of a customer, chosen by customer code and address code, through
' DAO.Endereços.
Namespace BLL
Public Class Endereços
    Private DAOEndereços As New DAO.Endereços

    Public Function ConsultarEndereçoPorCódigo(ByVal CódigoDoCliente As String, ByVal Código As String)
        Return DAOEndereços.consultarEndereçoPorCódigo(CódigoDoCliente, Código)
    End Function
End Class
End Namespace
