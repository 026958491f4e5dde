''' <summary>
''' Forwards order lookups to one data-access object built in the constructor: a single order by
''' code, or the grid data for that order.
''' </summary>
Public Class cBuscaPedido_controll
    Private buscaPedidos As cPedido_DAO

    Public Sub New()
        buscaPedidos = New cPedido_DAO()
    End Sub

    Friend Function Consulta_Pedido(ByVal _CodPed As String)
        Return buscaPedidos.ConsultarPedido(_CodPed)
    End Function

    Friend Function preencheDataTable(ByVal _CodPed As String)
        Return buscaPedidos.carregaDataTableGridPedido(_CodPed)
    End Function

End Class
