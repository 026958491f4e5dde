' Shows suppliers in a grid and narrows them by company name as the user types, querying the
' database again each time. All loading goes through ValorPesquisaCombo, which takes a finished
' SQL string plus an optional LIKE pattern for its ? placeholder, replaces the DataSet and
' reapplies the grid styling. Double-clicking a row copies its code and company name to FrmMenu
' and closes the form.
Imports System.Data.OleDb
Public Class ExplorarFornecedores
    Private da As OleDbDataAdapter
    Private ds As DataSet

    Private Sub ExplorarFornecedores_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor

        ValorPesquisaCombo("Select Forn_Codigo As Código, Forn_Razao As [Razão Social], Forn_Fantasia As Fantasia, Forn_CGC As CNPJ, Forn_Inscr As [Inscrição Estadual], Forn_Contato As Contato, Forn_Tel As Telefone, Forn_Email As Email, Forn_Endereço As Endereço, Forn_Bairro As Bairro, Forn_Cidade As Cidade, Forn_Estado As Estado, Forn_CEP As CEP, Forn_OBS As OBS from Fornecedores order by forn_razao  asc ")
        txtProcurar.Focus()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Reloads the full, unfiltered list and returns focus to the search box.
    ''' </summary>
    Private Sub txtPesquisa_SelectedIndexChanged(sender As Object, e As EventArgs)
        ValorPesquisaCombo("select Forn_Codigo as Código, Forn_Razao as [Razão Social], Forn_Fantasia as Fantasia, Forn_CGC as CNPJ, Forn_Inscr as [Inscrição Estadual], Forn_Contato as Contato, Forn_Tel as Telefone, Forn_Email as Email, Forn_Endereço as Endereço, Forn_Bairro as Bairro, Forn_Cidade as Cidade, Forn_Estado as Estado, Forn_CEP as CEP, Forn_OBS as OBS from Fornecedores order by forn_razao  asc ")
        txtProcurar.Focus()
    End Sub


    ''' <summary>
    ''' Each call builds a new adapter and DataSet, so the grid shows a fresh query result. A
    ''' non-Nothing filtro is bound positionally to the query's ? marker.
    ''' </summary>
    Private Sub ValorPesquisaCombo(ByVal strsql As String, Optional ByVal filtro As String = Nothing)

        Conexao = New OleDbConnection(ConnectionString)
        mysql = strsql


        da = New OleDbDataAdapter(mysql, Conexao)
        If filtro IsNot Nothing Then
            da.SelectCommand.Parameters.AddWithValue("?", filtro)
        End If
        ds = New DataSet


        ' The table is stored as fornecedores and read back as Fornecedores. The DataSet name
        ' lookup falls back to a case-insensitive match, so both refer to the same table.
        da.Fill(ds, "fornecedores")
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

        ' There are fourteen widths set by position, one per alias in the SELECT strings. All
        ' three queries list the columns in the same order, so these widths fit each of them.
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

        DataGridView1.RowHeadersVisible = False
        DataGridView1.Refresh()

    End Sub

    Private Sub txtProcurar_TextChanged(sender As Object, e As EventArgs) Handles txtProcurar.TextChanged
        ' Typed text is trimmed and wrapped in %, so ' acme ' becomes %acme%. It is passed as a
        ' parameter rather than spliced into the SQL, so quotes in it need no escaping.
        ValorPesquisaCombo("select Forn_Codigo as [Código], Forn_Razao as [Razão Social], Forn_Fantasia as [Fantasia], Forn_CGC as [CNPJ], Forn_Inscr as [Inscrição Estadual], Forn_Contato as [Contato], Forn_Tel as [Telefone], Forn_Email as [Email], Forn_Endereço as [Endereço], Forn_Bairro as [Bairro], Forn_Cidade as [Cidade], Forn_Estado as [Estado], Forn_CEP as [CEP], Forn_OBS as OBS from Fornecedores where forn_razao  like ? order by forn_razao   asc ", "%" & Trim(txtProcurar.Text) & "%")
    End Sub


    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        ' This guards against an empty grid, where CurrentRow would be Nothing.
        If DataGridView1.RowCount = 0 Then Exit Sub
        ' passar o valor do codigo do fornecedor para o menu Frmmenu
        FrmMenu.txtCodFor.Focus()
        ' Convert.ToString turns a DBNull cell into an empty string instead of failing.
        FrmMenu.txtCodFor.Text = Convert.ToString(DataGridView1.CurrentRow.Cells(0).Value)
        FrmMenu.txtNomeFor.Text = Convert.ToString(DataGridView1.CurrentRow.Cells(1).Value)
        ' Closes, as the client lookup does.
        Me.Close()

    End Sub


End Class
