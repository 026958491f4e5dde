' Passes client lookups by code or by name straight to its own DAO.clientes instance and returns
' the DAO's result.
Imports DAO = Recebimentos.DAO
Namespace BLL
Public Class Clientes
    Private DAOClientes As New DAO.clientes

    Public Function ConsultarClientePorCódigo(ByVal CódigoDoCliente As String)

        Dim dados = DAOClientes.consultarClientePorCódigo(CódigoDoCliente)

        Return dados

    End Function

    ''' <summary>
    ''' The argument goes unchanged to the name lookup.
    ''' </summary>
    Public Function ConsultarClientePorNome(ByVal CódigoDoCliente As String)

        Dim dados = DAOClientes.consultarClientePorNome(CódigoDoCliente)

        Return dados

    End Function

End Class
End Namespace
