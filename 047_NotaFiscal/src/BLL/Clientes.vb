' Passes customer lookups by code or by name straight to a DAO object created with each instance
' and returns its result, as Object, unchanged.
Namespace BLL
Public Class Clientes
    Private DAOClientes As Global.NotaFiscal.DAO.clientes = New Global.NotaFiscal.DAO.clientes
    Function ConsultarClientePorCódigo(ByVal CódigoDoCliente As String)
        Return DAOClientes.consultarClientePorCódigo(CódigoDoCliente)
    End Function
    Function ConsultarClientePorNome(ByVal CódigoDoCliente As String)
        Return DAOClientes.consultarClientePorNome(CódigoDoCliente)
    End Function
End Class
End Namespace
