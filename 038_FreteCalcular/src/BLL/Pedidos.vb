' Returns whatever List(Of Model.pedidos) DAO.Pedidos gives for an order number, adding no logic
' of its own.
Namespace BLL
Public Class Pedidos

    Private DAOPedidos As DAO.Pedidos

    Sub New()
        DAOPedidos = New DAO.Pedidos
    End Sub

    Public Function ConsultarPedido(ByVal NúmeroDoPedido As String) As List(Of Model.pedidos)
        Return DAOPedidos.ConsultarPedido(NúmeroDoPedido)
    End Function

End Class
End Namespace
