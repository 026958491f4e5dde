' Passes an order number straight to DAO_PedidoItens and returns that class's item query result.
Imports System.Data.OleDb

Public Class BLL_PedidoItens

    Dim DAOPedidos As New DAO_PedidoItens

    Public Function ConsultarPedidoItens(ByVal NúmeroDoPedido As String)
        Return DAOPedidos.ConsultarPedidoItens(NúmeroDoPedido)
    End Function

End Class
