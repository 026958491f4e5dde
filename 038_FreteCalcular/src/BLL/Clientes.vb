' Forwards customer lookups by code unchanged to a DAO.Clientes created with each instance.
Namespace BLL
Public Class Clientes

    Private DAOClientes As DAO.Clientes

    Sub New()
        DAOClientes = New DAO.Clientes
    End Sub

    Public Function ConsultarClientePorCódigo(ByVal CódigoDoCliente As String)
        Return DAOClientes.consultarClientePorCódigo(CódigoDoCliente)
    End Function

End Class
End Namespace
