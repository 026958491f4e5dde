' Passes customer, first-address and phone lookups straight to one DAO.Clientes, with the customer
' code as text. Whatever that DAO returns, Nothing included, comes back unchanged.
Namespace BLL
Public Class Clientes

    Private DAOClientes As New DAO.Clientes

    ''' <summary>
    ''' Returns a Model.Clientes, or Nothing when no row has the code.
    ''' </summary>
    Public Function ConsultarClientePorCódigo(ByVal CódigoDoCliente As String)
        Return DAOClientes.ConsultarClientePorCódigo(CódigoDoCliente)
    End Function

    ''' <summary>The customer's first address (Model.Endereços), or Nothing.</summary>
    Public Function ConsultarEndereçoPorCódigo(ByVal CódigoDoCliente As String)
        Return DAOClientes.ConsultarEndereçoPorCódigo(CódigoDoCliente)
    End Function

    ''' <summary>The customer's phone 1 (Model.Telefone), or Nothing.</summary>
    Public Function ConsultarTelefonePorCódigo(ByVal CódigoDoCliente As String)
        Return DAOClientes.ConsultarTelefonePorCódigo(CódigoDoCliente)
    End Function

End Class
End Namespace
