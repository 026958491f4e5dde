' Fills a read-only grid with every carrier from Transportadora, ordered by Empresa, when the form
' loads. A double click on a data row writes that row's Código into the carrier form's txtCodigo,
' passes the same value as a number to its LocalizaTransportadora, and then closes this browser.
Imports System.Data.OleDb

''' <summary>
''' The carrier browser that ExplorarTransp / F5 opens: lists Transportadora, and a double click on a row loads that
''' carrier into CadTransportadoras through LocalizaTransportadora.
''' </summary>
Public Class ExplorarTransportadoras
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView1 As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}

    Public Sub New()
        Text = "Explorar Transportadoras"
        Size = New Size(700, 400)
        Controls.Add(DataGridView1)
    End Sub

    Private Sub ExplorarTransportadoras_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Tabela As New DataTable
        ' The connection is handed over closed, so Fill opens it for the read and closes it again
        ' afterwards.
        da = New OleDbDataAdapter("select Código, Empresa, Fantasia, CGC, Cidade, Estado from Transportadora order by Empresa", New OleDbConnection(ConnectionString))
        da.Fill(Tabela)
        DataGridView1.DataSource = Tabela
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A click on the column header gives row index -1, and it is ignored here.
        If e.RowIndex < 0 Then Exit Sub
        CadTransportadoras.txtCodigo.Text = DataGridView1.Rows(e.RowIndex).Cells("Código").Value
        CadTransportadoras.LocalizaTransportadora(CInt(CadTransportadoras.txtCodigo.Text))
        Close()
    End Sub

End Class
