' Looks up an order by number through the PedidosVolume DAO class, not the one used by Pedidos.
Namespace BLL
Public Class PedidosVolume
    Private DAOPedidos As Global.NotaFiscal.DAO.PedidosVolume = New Global.NotaFiscal.DAO.PedidosVolume
    Function ConsultarPedido(ByVal NúmeroDoPedido As String)
        Return DAOPedidos.ConsultarPedido(NúmeroDoPedido)
    End Function
End Class
End Namespace
