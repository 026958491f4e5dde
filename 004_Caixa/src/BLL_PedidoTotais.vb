''' <summary>
''' Forwards an order number to DAO_PedidoTotais and returns its totals result unchanged.
''' </summary>
Public Class BLL_PedidoTotais

    Dim DAOPedidosTotais As New DAO_PedidoTotais

    Public Function ConsultarPedidoTotais(ByVal NúmeroDoPedido As String)
        Return DAOPedidosTotais.ConsultarPedidoTotais(NúmeroDoPedido)
    End Function
End Class
