''' <summary>
''' The order's reminder (pedidos.alerta): shown when an order with one is opened, written or read
''' with F7, saved with the order.
''' </summary>
Public Class FrmLembrete
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
