' Gathers the order lookups behind one object: header, customer header, full order, partial,
' partial billed, partial returns and items. Each takes the order number as a string, forwards it
' to the same DAO instance and returns that result as Object.
Namespace BLL
Public Class Pedidos
    Private DAOPedidos As Global.NotaFiscal.DAO.Pedidos = New Global.NotaFiscal.DAO.Pedidos
    Function ConsultarPedidoHeader(ByVal NúmeroDoPedido As String)
        Return DAOPedidos.ConsultarPedidoHeader(NúmeroDoPedido)
    End Function
    ''' <summary>
    ''' ConsultarSeuPedido maps to the DAO's customer-header query; no query carries the SeuPedido
    ''' name itself.
    ''' </summary>
    Function ConsultarSeuPedido(ByVal NúmeroDoPedido As String)
        Return DAOPedidos.ConsultarPedidoClienteHeader(NúmeroDoPedido)
    End Function
    Function ConsultarPedido(ByVal NúmeroDoPedido As String)
        Return DAOPedidos.ConsultarPedido(NúmeroDoPedido)
    End Function
    Function ConsultarPedidoParcial(ByVal NúmeroDoPedido As String)
        Return DAOPedidos.ConsultarPedidoParcial(NúmeroDoPedido)
    End Function
    Function ConsultarPedidoParcialFaturados(ByVal NúmeroDoPedido As String)
        Return DAOPedidos.ConsultarPedidoParcialFaturados(NúmeroDoPedido)
    End Function
    Function ConsultarPedidoParcialDevoluções(ByVal NúmeroDoPedido As String)
        Return DAOPedidos.ConsultarPedidoParcialDevoluções(NúmeroDoPedido)
    End Function
    Function ConsultarPedidoItens(ByVal NúmeroDoPedido As String)
        Return DAOPedidos.ConsultarPedidoItens(NúmeroDoPedido)
    End Function
End Class
End Namespace
