' Lets the user browse the Produtos table in a grid, pick the column to sort and search by, and
' filter rows as they type. The combo handler records the chosen column in the shared OrdemCombo
' and reloads the full list. Each text change then runs a LIKE query on that column. Every query
' goes through ValorPesquisaCombo, which fills a fresh DataSet and restyles the grid.
' Double-clicking a row hands its code to the Compras form and closes this one.
Imports System.Data.OleDb

Public Class ExplorarProdutos

    Private Sub ExplorarProdutos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor

        txtPesquisa.Items.Add("Código de Barras")
        txtPesquisa.Items.Add("Descrição")
        txtPesquisa.Items.Add("Preço de Venda")
        txtPesquisa.Items.Add("Referência")
        txtPesquisa.Text = "Descrição"
        txtProcurar.Focus()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs the given SQL through a new adapter and binds the result to the grid. Any value in
    ''' valorFiltro fills the single "?" placeholder in the query. The DataAdapter opens and closes
    ''' the connection itself during Fill.
    ''' </summary>
    Private Sub ValorPesquisaCombo(ByVal strsql As String, Optional ByVal valorFiltro As String = Nothing)
        Conexao = New OleDbConnection(ConnectionString)
        MySql = strsql
        da = New OleDbDataAdapter(MySql, Conexao)
        If valorFiltro IsNot Nothing Then
            da.SelectCommand.Parameters.AddWithValue("?", valorFiltro)
        End If
        ds = New DataSet

        da.Fill(ds, "Produtos")
        DataGridProdutos.DataSource = ds.Tables("Produtos")
        'formatacao grid
        DataGridProdutos.GridColor = Color.Red
        DataGridProdutos.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridProdutos.BackgroundColor = Color.LightGray
        DataGridProdutos.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridProdutos.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridProdutos.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridProdutos.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridProdutos.AllowUserToResizeColumns = False
        DataGridProdutos.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridProdutos.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        'tamanho das colunas
        DataGridProdutos.Columns(0).Width = 50
        DataGridProdutos.Columns(1).Width = 440
        DataGridProdutos.Columns(2).Width = 110

        'centraliza titulo e valores 
        With DataGridProdutos.Columns(0)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        Conexao = Nothing
    End Sub

    Private Sub Procurar(ByVal strsql As String)

        ' The column name is concatenated because a parameter cannot stand for an identifier. Only
        ' the search text is passed as the positional "?" value. Typing " parafuso " with
        ' Descrição chosen sends "%parafuso%", which matches any description containing that word.
        ValorPesquisaCombo("select estoque_codigo as Codigo, estoque_descrição as Descrição, estoque_referência as Referência, estoque_CodBarras as [Codigo Barras] from Produtos where " + OrdemCombo + " like ? order by " + OrdemCombo + "  asc ", "%" + Trim(txtProcurar.Text) + "%")

    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridProdutos.DoubleClick
        ' An empty grid has no current row to read a code from.
        If DataGridProdutos.RowCount = 0 Then
            Exit Sub
        End If
        Compras.txtCodProduto.Enabled = True
        Compras.txtCodProduto.Focus()
        Compras.txtCodProduto.Text = DataGridProdutos.CurrentRow.Cells(0).Value
        Compras.txtCodProduto.Focus()
        ' Queues an Enter key for the focused Compras field, as if the user had confirmed the code
        ' there.
        SendKeys.Send("{ENTER}")
        Me.Close()
    End Sub

    Private Sub txtPesquisa_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPesquisa.SelectedIndexChanged

        ' Maps each label to its column. "Preço de Venda" sorts by estoque_tabela, which is not
        ' among the displayed columns.
        Select Case txtPesquisa.SelectedItem.ToString
            Case "Código de Barras"
                OrdemCombo = "estoque_CodBarras"
            Case "Descrição"
                OrdemCombo = "estoque_descrição"
            Case "Preço de Venda"
                OrdemCombo = "estoque_tabela"
            Case "Referência"
                OrdemCombo = "estoque_referência"
        End Select


        ' Reloads every product without a filter, ignoring any text already typed.
        ValorPesquisaCombo("select estoque_codigo as Codigo, estoque_descrição as Descrição, estoque_referência as Referência, estoque_CodBarras as [Codigo Barras] from Produtos order by " + OrdemCombo + "  asc ")

        txtProcurar.Focus()
    End Sub

    ''' <summary>
    ''' Each keystroke runs a new database query.
    ''' </summary>
    Private Sub txtProcurar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProcurar.TextChanged
        Procurar(Sql)
    End Sub
End Class
