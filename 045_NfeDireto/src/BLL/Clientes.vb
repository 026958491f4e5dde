' Looks up one client by numeric code, returning Nothing when no row matches.
Namespace BLL
Public Class Clientes
    Function ConsultarClientePorCódigo(ByVal CódigoDoCliente As Integer) As Model.Clientes
        Return LerUm(Of Model.Clientes)(ConnectionString, "select * from clientes where codigocliente = ?", "", CódigoDoCliente)
    End Function
End Class
End Namespace
