' Mirror of the order façade backed by DAO.WPedidos: order, its items, and items filtered by
' product, all forwarded unchanged.
Namespace BLL
Public Class WPedidos


    Private DAOPedidos As DAO.WPedidos

    Sub New()

        DAOPedidos = New DAO.WPedidos


    End Sub


    ''' <summary>
    ''' Only this method is typed, returning List(Of Model.WPedidos); the item lookups below return
    ''' Object.
    ''' </summary>
    Public Function ConsultarPedido(ByVal NúmeroDoPedido As String) As List(Of Model.WPedidos)

        Return DAOPedidos.ConsultarPedido(NúmeroDoPedido)


    End Function

    Public Function ConsultarPedidoItens(ByVal NúmeroDoPedido As String)

        Return DAOPedidos.ConsultarPedidoItens(NúmeroDoPedido)

    End Function

    Public Function ConsultarPedidoItensporProduto(ByVal NúmeroDoPedido As String, produto As String)

        Return DAOPedidos.ConsultarPedidoItensPorProduto(NúmeroDoPedido, produto)

    End Function

End Class
End Namespace
