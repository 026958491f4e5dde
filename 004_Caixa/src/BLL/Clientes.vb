' Forwards client lookups by code or by name to one DAO.clientes instance and returns the result
' untyped.
Namespace BLL
Public Class Clientes
    Dim DAOClientes As New DAO.clientes
    Public Function ConsultarClientePorCódigo(CódigoDoCliente As String)
        Return DAOClientes.consultarClientePorCódigo(CódigoDoCliente)
    End Function

    ''' <summary>
    ''' The parameter named CódigoDoCliente carries the name being searched.
    ''' </summary>
    Public Function ConsultarClientePorNome(CódigoDoCliente As String)
        Return DAOClientes.consultarClientePorNome(CódigoDoCliente)
    End Function
End Class
End Namespace
