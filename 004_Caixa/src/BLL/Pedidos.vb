' Forwards order queries to one private DAO.Pedidos instance, passing its arguments on and
' returning the DAO result. Only ConsultarPedido declares a typed List(Of Model.Pedidos); the
' other methods return Object.
Namespace BLL
Public Class Pedidos
    Private DAOPedidos As New DAO.Pedidos
    Public Function ConsultarPedido(NúmeroDoPedido As String) As List(Of Model.Pedidos)
        Return DAOPedidos.ConsultarPedido(NúmeroDoPedido)
    End Function

    Public Function ConsultarPedidoItens(NúmeroDoPedido As String)
        Return DAOPedidos.ConsultarPedidoItens(NúmeroDoPedido)
    End Function

    Public Function ConsultarItensdoPedido(NúmeroDoPedido As String)
        ' Fixes the DAO's first argument to an empty string and passes the order number second.
        Return DAOPedidos.ConsultarItensDoPedido("", NúmeroDoPedido)
    End Function

    ''' <summary>
    ''' cProcessaPedidosSelecionados uses this to read an order's lines, and treats a Nothing result
    ''' as a failed read.
    ''' </summary>
    Public Function ConsultarItensdoPedidolançamento(NúmeroDoPedido As String)
        Return DAOPedidos.ConsultarPedidoItensLançamento(NúmeroDoPedido)
    End Function

    Public Function ConsultarPedidoItensPorProduto(NúmeroDoPedido As String, produto As String)
        Return DAOPedidos.ConsultarPedidoItensPorProduto(NúmeroDoPedido, produto)
    End Function

    Public Function ConsultarPedidoSeuPedido(NúmeroDoPedido As String)
        Return DAOPedidos.ConsultarPedidoseupedido(NúmeroDoPedido)
    End Function

    ''' <summary>
    ''' The flag and the date are forwarded as given to the lot query.
    ''' </summary>
    Public Function ConsultarLotePedidos(flag As String, data As Date)
        Return DAOPedidos.ConsultarLotePedidos(flag, data)
    End Function
    Public Function ConsultarPedidosPorVendedor(flag As String, data As Date)
        Return DAOPedidos.ConsultarPedidosPorVendedor(flag, data)
    End Function
End Class
End Namespace
