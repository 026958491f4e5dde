' A supplier lookup form for Fornecedores. On load it fills the txtPesquisa combo with field
' captions. Choosing a caption stores the matching column name in ComprasModulo.OrdemCombo and
' reloads every supplier sorted by that column. Each edit of txtProcurar reruns the query with a
' LIKE filter on that same column. Both paths go through ValorPesquisaCombo, which fills the
' shared ds through the shared Conexao and da and binds the grid. Double-clicking a row hands its
' code to the Compras form and closes this form.
Imports System.Data.OleDb

Public Class ExplorarFornecedores

    Private Sub ExplorarFornecedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        txtPesquisa.Items.Add("Razão Social")
        txtPesquisa.Items.Add("Fantasia")
        txtPesquisa.Items.Add("CNPJ")
        txtPesquisa.Items.Add("Inscrição Estadual")
        txtPesquisa.Items.Add("Contato")
        txtPesquisa.Items.Add("Telefone")
        txtPesquisa.Items.Add("Email")
        txtPesquisa.Items.Add("Endereço")
        txtPesquisa.Items.Add("Bairro")
        txtPesquisa.Items.Add("Cidade")
        txtPesquisa.Items.Add("Estado")
        txtPesquisa.Items.Add("CEP")
        txtPesquisa.Items.Add("Observações")
        txtPesquisa.Text = "Razão Social"
        txtProcurar.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub txtPesquisa_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPesquisa.SelectedIndexChanged
        ' Captions must match the load-time items exactly, so "CNPJ" becomes Forn_CGC; any caption
        ' not listed here leaves OrdemCombo unchanged.
        Select Case txtPesquisa.SelectedItem.ToString
            Case "CNPJ"
                OrdemCombo = "Forn_CGC"
            Case "Telefone"
                OrdemCombo = "Forn_Tel"
            Case "Razão Social"
                OrdemCombo = "Forn_Razao"
            Case "Fantasia"
                OrdemCombo = "Forn_Fantasia"
            Case "Contato"
                OrdemCombo = "Forn_Contato"
            Case "Inscrição Estadual"
                OrdemCombo = "Forn_Inscr"
            Case "Email"
                OrdemCombo = "Forn_Email"
            Case "Endereço"
                OrdemCombo = "Forn_Endereço"
            Case "Bairro"
                OrdemCombo = "Forn_Bairro"
            Case "Cidade"
                OrdemCombo = "Forn_Cidade"
            Case "Estado"
                OrdemCombo = "Forn_Estado"
            Case "CEP"
                OrdemCombo = "Forn_CEP"
            Case "Observações"
                OrdemCombo = "Forn_OBS"
        End Select
        ' The column name is concatenated into the SQL, so OrdemCombo must hold a real
        ' Fornecedores column; with no WHERE clause, every supplier is listed.
        ValorPesquisaCombo("select Forn_Codigo as Código, Forn_Razao as [Razão Social], Forn_Fantasia as Fantasia, Forn_CGC as CNPJ, Forn_Inscr as [Inscrição Estadual], Forn_Contato as Contato, Forn_Tel as Telefone, Forn_Email as Email, Forn_Endereço as Endereço, Forn_Bairro as Bairro, Forn_Cidade as Cidade, Forn_Estado as Estado, Forn_CEP as CEP, Forn_OBS as OBS from Fornecedores order by " & ComprasModulo.OrdemCombo & "  asc ")
        txtProcurar.Focus()
    End Sub


    Private Sub ValorPesquisaCombo(ByVal strsql As String, Optional ByVal valorProcurado As String = Nothing)
        Conexao = New OleDbConnection(ConnectionString)
        MySql = strsql
        da = New OleDbDataAdapter(MySql, Conexao)
        If valorProcurado IsNot Nothing Then
            da.SelectCommand.Parameters.AddWithValue("@valor", valorProcurado)
        End If
        ds = New DataSet
        da.Fill(ds, "Fornecedores")
        ' A new DataSet is built on every call, so the grid is fully rebound rather than merged.
        DataGridView1.DataSource = ds.Tables("Fornecedores")
        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Widths are set by index and assume the 14-column order that both SELECT statements
        ' produce; a query with fewer columns would throw here.
        DataGridView1.Columns(0).Width = 50
        DataGridView1.Columns(1).Width = 340
        DataGridView1.Columns(2).Width = 150
        DataGridView1.Columns(3).Width = 120
        DataGridView1.Columns(4).Width = 120
        DataGridView1.Columns(5).Width = 160
        DataGridView1.Columns(6).Width = 120
        DataGridView1.Columns(7).Width = 280
        DataGridView1.Columns(8).Width = 302
        DataGridView1.Columns(9).Width = 180
        DataGridView1.Columns(10).Width = 160
        DataGridView1.Columns(11).Width = 45
        DataGridView1.Columns(12).Width = 70
        DataGridView1.Columns(13).Width = 400
        Conexao = Nothing
    End Sub


    Private Sub txtProcurar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProcurar.TextChanged
        ' Every keystroke, including deletions, reruns the query against the database.
        Procurar(Sql)
    End Sub

    Private Sub Procurar(ByVal strsql As String)
        ' Trimmed text is wrapped in wildcards. For example, OrdemCombo Forn_Cidade and input "
        ' Rio " bind "%Rio%", matching any city containing Rio. Empty input binds "%%", which
        ' matches every non-null value in the column.
        ValorPesquisaCombo("select Forn_Codigo as [Código], Forn_Razao as [Razão Social], Forn_Fantasia as [Fantasia], Forn_CGC as [CNPJ], Forn_Inscr as [Inscrição Estadual], Forn_Contato as [Contato], Forn_Tel as [Telefone], Forn_Email as [Email], Forn_Endereço as [Endereço], Forn_Bairro as [Bairro], Forn_Cidade as [Cidade], Forn_Estado as [Estado], Forn_CEP as [CEP], Forn_OBS as OBS from Fornecedores where " & OrdemCombo & " like ? order by " & OrdemCombo & "  asc ", "%" & Trim(txtProcurar.Text) & "%")
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        ' The check keeps CurrentRow from being read when the query returned no rows.
        If Me.DataGridView1.RowCount <> 0 Then
            Compras.txtCodFornecedor.Enabled = True
            Compras.txtCodFornecedor.Focus()
            ' Cell 0 is the Código column from the SELECT.
            Compras.txtCodFornecedor.Text = CStr(DataGridView1.CurrentRow.Cells.Item(0).Value)
            Compras.txtCodFornecedor.Focus()
            ' The Enter keystroke is queued to whatever has focus, here Compras.txtCodFornecedor,
            ' so it arrives as though the user pressed Enter there after the code was filled in.
            SendKeys.Send("{ENTER}")
            Me.Close()
        End If
    End Sub

End Class
