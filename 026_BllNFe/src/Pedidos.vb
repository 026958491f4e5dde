' Keeps a DaoNFe.Pedidos object, built from the system folder, in an untyped field, so both
' queries forward the order number by late binding and return its result as Object.
Imports ModelNFe

Public Class Pedidos

    Dim DalObjeto

    Public Sub New(ByVal pPastaSistema As String)
        Me.DalObjeto = New DaoNFe.Pedidos(pPastaSistema)
    End Sub

    Public Function ConsultarPedido(NúmeroDoPedido As String)
        ConsultarPedido = Me.DalObjeto.ConsultarPedido(NúmeroDoPedido)
    End Function

    Public Function ConsultarPedidoItens(NúmeroDoPedido As String)
        ConsultarPedidoItens = Me.DalObjeto.ConsultarPedidoItens(NúmeroDoPedido)
    End Function

End Class
