' Looks up an order status by its code through a DAO object created with each instance.
Namespace BLL
Public Class StatusDoPedido
    Private DAOPedidos As Global.NotaFiscal.DAO.StatusDoPedido = New Global.NotaFiscal.DAO.StatusDoPedido
    Function ConsultarStatusDoPedido(ByVal codigo As String)
        Return DAOPedidos.ConsultarStatusPedido(codigo)
    End Function
End Class
End Namespace
