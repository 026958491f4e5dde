Namespace BLL
Public Class StatusDoPedido
    Private DAOPedidos As NotaFiscal.DAO.StatusDoPedido = New NotaFiscal.DAO.StatusDoPedido
    Function ConsultarStatusDoPedido(ByVal codigo As String)
        Return DAOPedidos.ConsultarStatusPedido(codigo)
    End Function
End Class
End Namespace
