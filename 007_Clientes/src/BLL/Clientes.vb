' Business-layer facade over DAO.clientes: each method passes its arguments unchanged to one DAO
' lookup and returns that result, adding no logic of its own. The constructor creates the DAO
' instance once per BLL object.
Namespace BLL
Public Class Clientes

    Private DAOClientes As DAO.clientes

    Public Sub New()
        DAOClientes = New DAO.clientes

    End Sub

    ''' <summary>
    ''' No return type is declared, so the result comes back as Object.
    ''' </summary>
    Public Function ConsultarClientePorCódigo(ByVal CódigoDoCliente As String)
        Return DAOClientes.consultarClientePorCódigo(CódigoDoCliente)
    End Function

    Public Function ConsultarClientePorNome(ByVal CódigoDoCliente As String)
        Return DAOClientes.consultarClientePorNome(CódigoDoCliente)
    End Function

    Public Function ConsultarListaDeClientes(ByVal código As Int32, ByVal filtro As String) As List(Of Model.Clientes)
        Return DAOClientes.ConsultarListaDeClientes(código, filtro)
        End Function

    Public Function ConsultarListaDeClientesporfaixa(ByVal códigoinicial As Int32, ByVal códigofinal As Int32, ByVal filtro As String) As List(Of Model.Clientes)
        Return DAOClientes.ConsultarListaDeClientesPorFaixa(códigoinicial, códigofinal, filtro)
        End Function

End Class
End Namespace
