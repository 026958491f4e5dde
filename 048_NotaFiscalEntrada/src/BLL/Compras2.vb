' Same order-number lookup as Compras, but forwarded to DAO.Compras2, created once in the
' constructor.
Imports NotaFiscalEntrada.DAO

Namespace BLL
Public Class Compras2

    Dim DAOCompras2 As DAO.Compras2

    Public Sub New()

        DAOCompras2 = New DAO.Compras2()

    End Sub

    Public Function ConsultarPorPedido(pedido As String)
        Return DAOCompras2.ConsultarPorPedido(pedido)
    End Function

End Class
End Namespace
