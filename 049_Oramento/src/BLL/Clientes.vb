' Forwards client lookups by code or by name to one DAO.clientes created with each Clientes
' object, returning its results unchanged as Object.
Imports FreteCalcular


Namespace BLL
Public Class Clientes

    Private DAOClientes As New DAO.clientes

    Function ConsultarClientePorCódigo(CódigoDoCliente As String)
        Return DAOClientes.consultarClientePorCódigo(CódigoDoCliente)
    End Function
    Function ConsultarClientePorNome(CódigoDoCliente As String)
        Return DAOClientes.consultarClientePorNome(CódigoDoCliente)
    End Function

End Class
End Namespace
