''' <summary>
''' Looks up an NCM by description in ncm.mdb (ConnectionStringNCM) and hands the picked code back
''' to CatalogoProdutos.txtNCM, as ProcurarCEST does for the CEST.
''' </summary>
Public Class ProcuraNCM
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtDescrição As System.Windows.Forms.TextBox
    Friend WithEvents BtProcurar As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

    Public Sub New()
        Me.TxtDescrição = New System.Windows.Forms.TextBox With {.Name = "TxtDescrição", .Location = New System.Drawing.Point(8, 8), .Size = New System.Drawing.Size(500, 20)}
        Me.BtProcurar = New System.Windows.Forms.Button With {.Name = "BtProcurar", .Text = "Procurar", .Location = New System.Drawing.Point(516, 6)}
        Me.DataGridView1 = New System.Windows.Forms.DataGridView With {.Name = "DataGridView1", .Location = New System.Drawing.Point(8, 36), .Size = New System.Drawing.Size(780, 400),
            .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
        Me.ClientSize = New System.Drawing.Size(796, 444)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TxtDescrição, Me.BtProcurar, Me.DataGridView1})
        ' AcceptButton lets Enter in the description box run the search.
        Me.AcceptButton = Me.BtProcurar
        Me.Name = "ProcuraNCM"
        Me.Text = "Procurar NCM"
    End Sub

    Private Sub BtProcurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProcurar.Click
        If TxtDescrição.Text.Trim = "" Then
            MsgBox("Informar descrição.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ModuloProduto.Conexao = New OleDb.OleDbConnection(ConnectionStringNCM)
        ModuloProduto.MySql = "select Descricao as Descrição,NCM from ncm where descricao like ?"
        Dim comandoNCM As New OleDb.OleDbCommand(ModuloProduto.MySql, ModuloProduto.Conexao)
        ' The % on both sides lets the LIKE find the typed text anywhere in the description, not
        ' only at its start.
        comandoNCM.Parameters.AddWithValue("@descricao", "%" & Trim(TxtDescrição.Text) & "%")
        ModuloProduto.da = New OleDb.OleDbDataAdapter(comandoNCM)
        ModuloProduto.ds = New DataSet
        ' The DataAdapter opens and closes the connection itself, which is why it is never opened
        ' here.
        ModuloProduto.da.Fill(ModuloProduto.ds, "ncm")
        DataGridView1.DataSource = ModuloProduto.ds.Tables("ncm")
        ' Column 0 is the Descrição alias, because the select lists it first; NCM is column 1.
        DataGridView1.Columns.Item(0).Width = 650
        ModuloProduto.Conexao = Nothing
        DataGridView1.Focus()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Cells(1) is the NCM column. A row whose NCM is null is ignored, and the form stays open.
        If DataGridView1.SelectedRows.Count > 0 AndAlso Not IsDBNull(DataGridView1.SelectedRows(0).Cells(1).Value) Then
            ' Dots are removed, so a code shown as 1234.56.78 reaches txtNCM as 12345678.
            CatalogoProdutos.txtNCM.Text = DataGridView1.SelectedRows(0).Cells(1).Value.replace(".", "")
            Me.Close()
        End If
    End Sub
End Class
