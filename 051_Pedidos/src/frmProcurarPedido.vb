' Loads every saved order's header line once, when the screen opens. Typing in TxtProcura filters
' those rows in memory without querying the database again. BtnStatus opens LogStatus only when a
' row is selected.
Imports System.Data.OleDb

''' <summary>The saved orders (their header lines), found by customer name; Status shows the chosen order's history (LogStatus).</summary>
Public Class frmProcurarPedido

    Private pedidos As New DataTable

    Private Sub frmProcurarPedido_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        pedidos = New DataTable
        ' Only lançamento 0, the header line each saved order has, so each order appears once,
        ' newest number first.
        Using da As New OleDbDataAdapter("select número as Pedido, data as Data, nome as Cliente, valor as Total from pedidos where lançamento = 0 order by número desc", New OleDbConnection(ConnectionString))
            da.Fill(pedidos)
        End Using
        DataGridProcuraPed.DataSource = pedidos
    End Sub

    Private Sub TxtProcura_TextChanged(sender As Object, e As EventArgs) Handles TxtProcura.TextChanged
        ' Single quotes are doubled so that a name such as d'Ávila stays a valid filter
        ' expression.
        pedidos.DefaultView.RowFilter = "Cliente like '%" & TxtProcura.Text.Replace("'", "''") & "%'"
    End Sub

    Private Sub BtnStatus_Click(sender As Object, e As EventArgs) Handles BtnStatus.Click
        If DataGridProcuraPed.CurrentRow Is Nothing Then Exit Sub
        LogStatus.ShowDialog()
    End Sub
End Class
