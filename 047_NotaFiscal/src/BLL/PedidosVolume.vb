Namespace BLL
Public Class PedidosVolume
    Private DAOPedidos As NotaFiscal.DAO.PedidosVolume = New NotaFiscal.DAO.PedidosVolume
    Function ConsultarPedido(ByVal NúmeroDoPedido As String)
        Return DAOPedidos.ConsultarPedido(NúmeroDoPedido)
    End Function
End Class
End Namespace
