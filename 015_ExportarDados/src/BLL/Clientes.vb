' Hands customer lookups to DAO.clientes, either by customer code or by SQL text the caller
' builds, and returns whatever the DAO returns.
Namespace BLL
Public Class Clientes
    Private DAOClientes As New DAO.clientes

    Public Function ConsultarClientePorCódigo(ByVal CódigoDoCliente As String)
        Return DAOClientes.consultarClientePorCódigo(CódigoDoCliente)
    End Function

    ''' <summary>
    ''' The sql text reaches the DAO exactly as the caller wrote it.
    ''' </summary>
    Public Function ConsultarClientePorLote(ByVal sql As String)
        Return DAOClientes.consultarClientePorLote(sql)
    End Function
End Class
End Namespace
