' Queries by order number, held as a Double, together with status text, through a DAO object
' created with each instance.
Namespace BLL
Public Class Pedidosstatus
    Private DAOPedidos As Global.NotaFiscal.DAO.PedidosStatus = New Global.NotaFiscal.DAO.PedidosStatus
    Function ConsultarPedidoStatus(ByVal NúmeroDoPedido As Double, ByVal status As String)
        Return DAOPedidos.ConsultarPedidoStatus(NúmeroDoPedido, status)
    End Function
End Class
End Namespace
