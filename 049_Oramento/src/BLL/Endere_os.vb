' Forwards an address lookup, keyed by client code plus address code, to a per-instance
' DAO.Endereços.
Namespace BLL
Public Class Endereços
    Private DAOEndereços As New DAO.Endereços


    Public Function ConsultarEndereçoPorCódigo(CódigoDoCliente As String, código As String)
        Return DAOEndereços.consultarEndereçoPorCódigo(CódigoDoCliente, código)
    End Function

End Class
End Namespace
