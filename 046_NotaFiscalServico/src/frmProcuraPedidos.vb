' Lists the company's orders in a read-only, whole-row grid and hands the chosen order number to
' frmGeraNFSe. The query groups order lines by number and customer, showing the latest date and
' the summed total, with the newest numbers first. Double-click or Enter picks the current row,
' and Escape closes without a choice.
Imports System.Data.OleDb

''' <summary>
''' Order search of frmGeraNFSe: the company's orders; the chosen order's number goes to frmGeraNFSe.txtCodPedido,
''' where ENTER loads its items.
''' </summary>
Public Class frmProcuraPedidos
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgvPedidos As New DataGridView With {.Location = New Point(12, 12), .Size = New Size(560, 380), .ReadOnly = True,
        .AllowUserToAddRows = False, .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
        .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}

    Public Sub New()
        Me.Text = "Procura Pedidos"
        Me.ClientSize = New Size(584, 404)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.KeyPreview = True
        Me.Controls.Add(dgvPedidos)
    End Sub

    Private Sub frmProcuraPedidos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Total adds qte*valor-desconto line by line, so each line's discount is subtracted once:
        ' lines (2×10−1) and (1×5−0) give 19+5 = 24.
        Sql = "SELECT número as Pedido, cliente as Cliente, max(data) as Data, sum(qte * valor - desconto) as Total FROM pedidos "
        ' Lines with lançamento 0 are left out; because the grouping is by number and customer
        ' together, one number with two customers shows as two rows.
        Sql &= " WHERE lançamento <> 0 GROUP BY número, cliente ORDER BY número DESC"
        Try
            Dim tabela As New DataTable
            ' The adapter opens and closes this new connection around Fill.
            Dim adaptador As New OleDbDataAdapter(Sql, New OleDbConnection(ConnectionString))
            adaptador.Fill(tabela)
            dgvPedidos.DataSource = tabela
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub dgvPedidos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPedidos.CellDoubleClick
        EscolhePedido()
    End Sub

    Private Sub frmProcuraPedidos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            EscolhePedido()
        ElseIf e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub EscolhePedido()
        If dgvPedidos.CurrentRow Is Nothing Then Exit Sub
        ' Cells(0) is the Pedido column, the first one in the query.
        frmGeraNFSe.txtCodPedido.Text = dgvPedidos.CurrentRow.Cells(0).Value
        Me.Close()
    End Sub

End Class
