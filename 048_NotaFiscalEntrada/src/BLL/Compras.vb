' Forwards purchase lookups by order number to a DAO.Compras created once in the constructor.
Imports NotaFiscalEntrada.DAO

Namespace BLL
Public Class Compras

    Dim DAOCompras As DAO.Compras

    Public Sub New()

        DAOCompras = New DAO.Compras()

    End Sub

    Public Function ConsultarPorPedido(pedido As String)
        Return DAOCompras.ConsultarPorPedido(pedido)
    End Function

End Class
End Namespace
