' Fetches a client's address, identified by the client code plus an address code, through
' DAO.Endereços.
Imports DAO = Recebimentos.DAO

Namespace BLL
Public Class Endereços
    Private DAOEndereços As New DAO.Endereços

    Public Function ConsultarEndereçoPorCódigo(ByVal CódigoDoCliente As String, ByVal código As String)

        Dim dados = DAOEndereços.consultarEndereçoPorCódigo(CódigoDoCliente, código)

        Return dados

    End Function
End Class
End Namespace
