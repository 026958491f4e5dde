' The registers FrmMenu keeps as fields; of them only the customer is looked up (txtCodcli).
Namespace BLL
Public Class Transporte
End Class

Public Class CondPagto
End Class

Public Class Região
End Class

Public Class Clientes
    Private DAOClientes As New DAO.clientes

    Public Function ConsultarClientePorCódigo(ByVal CódigoDoCliente As String)
        Return DAOClientes.consultarClientePorCódigo(CódigoDoCliente)
    End Function
End Class

Public Class Endereços
End Class

Public Class Telefone
End Class

Public Class Pedidos
End Class

Public Class PedidosVolume
End Class
End Namespace
