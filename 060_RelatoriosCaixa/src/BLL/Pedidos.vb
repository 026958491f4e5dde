' Forwards NúmeroDoPedido to a DAO.Pedidos and returns its result unchanged.
Namespace BLL
Public Class Pedidos
    Private DAOPedidos As New DAO.Pedidos
    Public Function ConsultarPedidoItens(NúmeroDoPedido As String)
        Return DAOPedidos.ConsultarPedidoItens(NúmeroDoPedido)
    End Function
End Class
End Namespace
