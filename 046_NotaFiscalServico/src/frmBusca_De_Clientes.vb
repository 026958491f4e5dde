''' <summary>
''' Customer search of frmGeraNFSe: cObjCliente_View fills and filters the grid; the chosen customer's code goes
''' back to frmGeraNFSe.txtCodCliente.
''' </summary>
Public Class frmBusca_De_Clientes
    Inherits System.Windows.Forms.Form

    Friend WithEvents cboxFiltroCli As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 12), .Width = 160}
    Friend WithEvents txtBuscaCli As New TextBox With {.Location = New Point(180, 12), .Width = 560}
    Friend WithEvents dgvClientes As New DataGridView With {.Location = New Point(12, 42), .Size = New Size(760, 380), .ReadOnly = True,
        .AllowUserToAddRows = False, .MultiSelect = False, .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}

    Dim objCliente As New cObjCliente_View

    Public Sub New()
        Me.Text = "Busca de Clientes"
        Me.ClientSize = New Size(784, 434)
        Me.StartPosition = FormStartPosition.CenterParent
        ' KeyPreview delivers Enter and Escape to the form's KeyDown even while the text box or
        ' grid has focus.
        Me.KeyPreview = True
        Me.Controls.AddRange(New Control() {cboxFiltroCli, txtBuscaCli, dgvClientes})
    End Sub

    Private Sub frmBusca_De_Clientes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objCliente.Load()
        ' Focus starts in the search box, and every change to its text re-runs Filtro through
        ' TextChanged.
        txtBuscaCli.Select()
    End Sub

    Private Sub txtBuscaCli_TextChanged(sender As Object, e As EventArgs) Handles txtBuscaCli.TextChanged
        objCliente.Filtro(txtBuscaCli.Text)
    End Sub

    ''' <summary>
    ''' Changing the combo's selection reapplies the current search text.
    ''' </summary>
    Private Sub cboxFiltroCli_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboxFiltroCli.SelectedIndexChanged
        objCliente.Filtro(txtBuscaCli.Text)
    End Sub

    Private Sub dgvClientes_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvClientes.CellDoubleClick
        EscolheCliente()
    End Sub

    Private Sub frmBusca_De_Clientes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            EscolheCliente()
        ElseIf e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub EscolheCliente()
        ' With no current row, for example after a search that matches nothing, the form stays
        ' open.
        If dgvClientes.CurrentRow Is Nothing Then Exit Sub
        ' Cells(0) is the first column, Código in the table the DAO builds. The code goes into the
        ' default instance of frmGeraNFSe, so that instance must be the form on screen.
        frmGeraNFSe.txtCodCliente.Text = dgvClientes.CurrentRow.Cells(0).Value
        Me.Close()
    End Sub

End Class
