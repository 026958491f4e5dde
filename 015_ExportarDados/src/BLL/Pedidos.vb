' Passes order queries to DAO.Pedidos, either by month (given as text) or by order number, and
' returns the DAO's result untouched.
Namespace BLL
Public Class Pedidos
    Private DAOPedidos As New DAO.Pedidos

    Public Function ConsultarPedidoMês(ByVal Mês As String)
        Return DAOPedidos.ConsultarPedidoMês(Mês)
    End Function

    Public Function ConsultarPedidoPorNúmero(ByVal Número As Double)
        Return DAOPedidos.ConsultarPedidoPorNúmero(Número)
    End Function
End Class
End Namespace
