' Shows the volumes of the order in TxtNúmeroPedido in DataGridVolumes. They are read again from
' pedidosVolume on each call and on each press of the refresh button.
Imports System.Data.OleDb

''' <summary>The volumes of an order (pedidosVolume) and its gross weight, which PedidosVolumes updates.</summary>
Public Class PedidosDetalhe

    Public Sub AtualizarGridVolumes()
        Dim volumes As New DataTable
        Using da As New OleDbDataAdapter("select * from pedidosVolume where número = ? order by volumes", New OleDbConnection(ConnectionString))
            ' Val turns the typed number into a number; empty or non-numeric text gives 0.
            da.SelectCommand.Parameters.AddWithValue("?", Val(TxtNúmeroPedido.Text))
            da.Fill(volumes)
        End Using
        DataGridVolumes.DataSource = volumes
    End Sub

    Private Sub BtnAtualizarGrid_Click(sender As Object, e As EventArgs) Handles BtnAtualizarGrid.Click
        AtualizarGridVolumes()
    End Sub
End Class
