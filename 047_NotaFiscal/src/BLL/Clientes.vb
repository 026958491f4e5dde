Namespace BLL
Public Class Clientes
    Private DAOClientes As NotaFiscal.DAO.clientes = New NotaFiscal.DAO.clientes
    Function ConsultarClientePorCódigo(ByVal CódigoDoCliente As String)
        Return DAOClientes.consultarClientePorCódigo(CódigoDoCliente)
    End Function
    Function ConsultarClientePorNome(ByVal CódigoDoCliente As String)
        Return DAOClientes.consultarClientePorNome(CódigoDoCliente)
    End Function
End Class
End Namespace
