Public Class procuraprodutos2
    ''' <summary>
    ''' Runs the search when Pesquisar is clicked. It rebuilds ws_opção from the chosen column and
    ''' the typed text, fills a new DataSet and restyles the grid.
    ''' </summary>
    Private Sub Procurar()
        ''classificação tem o índice da combo box ,que traz o campo para classificação .ws_ordem tem o campoa classificar
        Dim sSQL As String
        ' The base condition is always present, so each branch only appends " and ... like ..."
        ' and then its own order by. The order by must stay last; any new condition has to go
        ' before it.
        ws_opção = " where estoque_codigo > '0' "
        If Trim(ComboClassificar.Text) <> "" Then
            ' These literals must match the items added to ComboClassificar in Load. The same
            ' three names are also tested in txtProcurarPor_TextChanged and
            ' ComboClassificar_SelectedIndexChanged. If the text matches none of them, no filter
            ' or ordering is added beyond the base condition.
            If ComboClassificar.Text = "Descrição" Then
                ''===monta a opção de filtragem 
                ws_opção = ws_opção + " and estoque_descrição  like '%" & Replace(Trim(txtProcurarPor.Text), "'", "''") & "%'"
                '==ordena os dados conforme o índice a classificar
                ws_opção = ws_opção + "  order by estoque_descrição "
            ElseIf ComboClassificar.Text = "Referência" Then

                ''===monta a opção de filtragem 
                ws_opção = ws_opção + " and estoque_referência  like '%" & Replace(Trim(txtProcurarPor.Text), "'", "''") & "%'"
                '==ordena os dados conforme o índice a classificar
                ws_opção = ws_opção + "  order by estoque_referência "
            ElseIf ComboClassificar.Text = "Local" Then
                ''===monta a opção de filtragem 
                ws_opção = ws_opção + " and estoque_local  like '%" & Replace(Trim(txtProcurarPor.Text), "'", "''") & "%'"
                '==ordena os dados conforme o índice a classificar
                ws_opção = ws_opção + "  order by estoque_local "
            End If
        End If
        ' The connection is opened by hand here. Fill leaves an already open connection open, so it
        ' is closed after the Fill.
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        ''====monta a consulta 
        MySql = "select estoque_codigo as [Código], estoque_Referência as [Referência],estoque_descrição as [Descrição],format(estoque_avista,'##0.00') as [A Vista],format(estoque_tabela,'##0.00') as [Tabela],format(estoque_promocao,'##0.00') as [Promoção] ,format(estoque_anterior+entradas-saídas,'##0') as [Estoque],estoque_minimo as[Mínimo], estoque_local as [Local] from produtos " & ws_opção
        ''=== monta  adptador
        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        ''cria tabela na memória
        ds = New DataSet
        ''===preenche a tabela 
        da.Fill(ds, "produtos")
        Conexao.Close()
        ''==joga para o grid
        DataGridViewProcuraProduto.DataSource = ds.Tables("produtos")
        ''carrega o grid controle
        With DataGridViewProcuraProduto.RowTemplate
            ''altura da linha
            .Height = 30
            ''altura mínima
            .MinimumHeight = 30
        End With
        ''=== cor das linhas
        DataGridViewProcuraProduto.GridColor = Color.Red
        ''estilo das células
        DataGridViewProcuraProduto.CellBorderStyle = DataGridViewCellBorderStyle.None
        ''==cor do fundo das células
        DataGridViewProcuraProduto.BackgroundColor = Color.LightGray
        ''==cor da células selecionadas
        DataGridViewProcuraProduto.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewProcuraProduto.DefaultCellStyle.SelectionForeColor = Color.Yellow
        ''==muda altura da linha 
        DataGridViewProcuraProduto.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        ''seleciona toda linha
        DataGridViewProcuraProduto.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ''não permite alterar o tamanho na coluna
        DataGridViewProcuraProduto.AllowUserToResizeColumns = False
        DataGridViewProcuraProduto.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewProcuraProduto.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Column indexes follow the select list: 0 Código, 1 Referência, 2 Descrição, 3 A Vista, 4
        ' Tabela, 5 Promoção, 6 Estoque, 7 Mínimo, 8 Local. Reordering the select shifts every
        ' width and alignment below.
        With DataGridViewProcuraProduto
            .Columns(0).Width = 50
            .Columns(1).Width = 100
            .Columns(2).Width = 400
            .Columns(3).Width = 70
            .Columns(4).Width = 70
            .Columns(5).Width = 70
            '====Alinha os itens cxusto e venda , casa 6 é quantidadesque é centralizada.
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Estoque is anterior plus entradas minus saídas, for example 10 + 5 - 3 shows as 12.
            ' Format returns text, so alignment is set here rather than taken from a numeric type.
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        ' Focus goes to the grid so Enter can pick a row straight away.
        DataGridViewProcuraProduto.Focus()
    End Sub

    ''' <summary>
    ''' At load the query uses whatever ws_opção already holds. In this class only Procurar and
    ''' txtProcurarPor_TextChanged assign it.
    ''' </summary>
    Private Sub procuraprodutos2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ''deve exibir produtos com estoque maior q zero
        ''===abre conexão 

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        dt = New DataTable
        ''====monta a consulta 
        MySql = "select estoque_codigo as [Código], estoque_Referência as [Referência],estoque_descrição as [Descrição],format(estoque_avista,'##0.00') as [A Vista],format(estoque_tabela,'##0.00') as [Tabela],format(estoque_promocao,'##0.00') as [Promoção] ,format(estoque_anterior+entradas-saídas,'##0') as [Estoque],estoque_minimo as[Mínimo], estoque_local as [Local] from produtos " & ws_opção
        ''=== monta  adptador
        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        da.Fill(dt)
        Conexao.Close()
        Dim filtro As String
        ' The filter names the alias Descrição, not the table field. With an empty text box it
        ' keeps every row with a non-null description.
        filtro = " descrição like '%" & txtProcurarPor.Text & "%'"
        ''aqui podia ter feito um select mas assim joga ela na memória
        Dim dvDataView As New DataView(dt, filtro, " Descrição ASC", DataViewRowState.OriginalRows)
        ''==joga para o grid
        DataGridViewProcuraProduto.DataSource = dvDataView
        ''carrega o grid controle
        With DataGridViewProcuraProduto.RowTemplate
            ''altura da linha
            .Height = 30
            ''altura mínima
            .MinimumHeight = 30
        End With
        ''=== cor das linhas
        DataGridViewProcuraProduto.GridColor = Color.Red
        ''estilo das células
        DataGridViewProcuraProduto.CellBorderStyle = DataGridViewCellBorderStyle.None
        ''==cor do fundo das células
        DataGridViewProcuraProduto.BackgroundColor = Color.LightGray
        ''==cor da células selecionadas
        DataGridViewProcuraProduto.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewProcuraProduto.DefaultCellStyle.SelectionForeColor = Color.Yellow
        ''==muda altura da linha 
        DataGridViewProcuraProduto.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        ''seleciona toda linha
        DataGridViewProcuraProduto.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ''não permite alterar o tamanho na coluna
        DataGridViewProcuraProduto.AllowUserToResizeColumns = False
        DataGridViewProcuraProduto.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewProcuraProduto.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        With DataGridViewProcuraProduto
            .Columns(0).Width = 50
            .Columns(1).Width = 100
            .Columns(2).Width = 400
            .Columns(3).Width = 70
            .Columns(4).Width = 70
            .Columns(5).Width = 70
            '====Alinha os itens cxusto e venda , casa 6 é quantidadesque é centralizada.
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        End With
        DataGridViewProcuraProduto.Focus()
        ' The combo is Sorted, so the items show alphabetically whatever the order added. Setting
        ' Text to a listed item selects it and raises SelectedIndexChanged.
        ComboClassificar.Items.Add("Descrição")
        ComboClassificar.Items.Add("Local")
        ComboClassificar.Items.Add("Referência")
        ComboClassificar.Text = "Descrição"
    End Sub
    Private Sub txtProcurarPor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtProcurarPor.KeyPress

    End Sub

    ''' <summary>
    ''' Re-runs the query on every keystroke with a new connection. An empty box gives like '%%',
    ''' which keeps every row whose chosen column is not null.
    ''' </summary>
    Private Sub txtProcurarPor_TextChanged(sender As Object, e As EventArgs) Handles txtProcurarPor.TextChanged
        ''deve exibir produtos com estoque maior q zero
        ws_opção = " where estoque_codigo > '0' "
        If Trim(ComboClassificar.Text) <> "" Then
            If ComboClassificar.Text = "Descrição" Then
                ''===monta a opção de filtragem 
                ws_opção = ws_opção + " and estoque_descrição  like '%" & Replace(Trim(txtProcurarPor.Text), "'", "''") & "%'"
                '==ordena os dados conforme o índice a classificar
                ws_opção = ws_opção + "  order by estoque_descrição "
            ElseIf ComboClassificar.Text = "Referência" Then

                ''===monta a opção de filtragem 
                ws_opção = ws_opção + " and estoque_referência  like '%" & Replace(Trim(txtProcurarPor.Text), "'", "''") & "%'"
                '==ordena os dados conforme o índice a classificar
                ws_opção = ws_opção + "  order by estoque_referência "
            ElseIf ComboClassificar.Text = "Local" Then
                ''===monta a opção de filtragem 
                ws_opção = ws_opção + " and estoque_local  like '%" & Replace(Trim(txtProcurarPor.Text), "'", "''") & "%'"
                '==ordena os dados conforme o índice a classificar
                ws_opção = ws_opção + "  order by estoque_local "
            End If
        End If
        ' This connection is never opened here. The data adapter opens it for Fill and closes it
        ' again afterwards.
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        ''====monta a consulta 
        MySql = "select estoque_codigo as [Código], estoque_Referência as [Referência],estoque_descrição as [Descrição],format(estoque_avista,'##0.00') as [AVista],format(estoque_tabela,'##0.00') as [Tabela] ,format(estoque_Promocao,'##0.00') as [Promoção],format(estoque_anterior+entradas-saídas,'##0') as [Estoque],format(estoque_minimo,'##0.00') as [Mínimo],estoque_local as [Local] from produtos " & ws_opção
        ''=== monta  adptador
        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        ''cria tabela na memória
        ds = New DataSet
        ''===preenche a tabela 
        da.Fill(ds, "produtos")
        ''==joga para o grid
        DataGridViewProcuraProduto.DataSource = ds.Tables("produtos")
        ''carrega o grid controle
        With DataGridViewProcuraProduto.RowTemplate
            ''altura da linha
            .Height = 30
            ''altura mínima
            .MinimumHeight = 30
        End With
        ''=== cor das linhas
        DataGridViewProcuraProduto.GridColor = Color.Red
        ''estilo das células
        DataGridViewProcuraProduto.CellBorderStyle = DataGridViewCellBorderStyle.None
        ''==cor do fundo das células
        DataGridViewProcuraProduto.BackgroundColor = Color.LightGray
        ''==cor da células selecionadas
        DataGridViewProcuraProduto.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewProcuraProduto.DefaultCellStyle.SelectionForeColor = Color.Yellow
        ''==muda altura da linha 
        DataGridViewProcuraProduto.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        ''seleciona toda linha
        DataGridViewProcuraProduto.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ''não permite alterar o tamanho na coluna
        DataGridViewProcuraProduto.AllowUserToResizeColumns = False
        DataGridViewProcuraProduto.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewProcuraProduto.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Widths here are set only up to index 6 (Estoque), and only columns 3 and 4 are
        ' right-aligned.
        With DataGridViewProcuraProduto
            .Columns(0).Width = 50
            .Columns(1).Width = 100
            .Columns(2).Width = 350
            .Columns(3).Width = 70
            .Columns(4).Width = 60
            .Columns(5).Width = 600
            .Columns(6).Visible = False
            '====Alinha os itens cxusto e venda , casa 6 é quantidadesque é centralizada.
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            '''''libera conexão
        End With
        Conexao = Nothing
        ' Focus returns to the text box so typing can go on after each re-query.
        txtProcurarPor.Focus()
    End Sub

    ''' <summary>
    ''' SelectedRows(0) needs at least one selected row. FullRowSelect, set when the grid is filled,
    ''' makes the clicked row count as selected.
    ''' </summary>
    Private Sub DataGridViewProcuraProduto_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellDoubleClick
        ' txtCodigo is enabled before its text is set and before it is given focus.
        CatalogoProdutos.txtCodigo.Enabled = True
        CatalogoProdutos.txtCodigo.Text = DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value
        ' The catalogue's own Enter loads the code, already in place.
        CatalogoProdutos.txtCodigo_KeyPress1(CatalogoProdutos.txtCodigo, New KeyPressEventArgs(ChrW(Keys.Enter)))
        CatalogoProdutos.txtCodigo.Select()
        Me.Close()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Procurar()
    End Sub

    ''' <summary>
    ''' Only ws_ordem is set here; the grid is not re-queried. The new column applies on the next
    ''' keystroke or Pesquisar click.
    ''' </summary>
    Private Sub ComboClassificar_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboClassificar.SelectedIndexChanged
        ''não é mais necessário porque tirei o índice
        If Trim(ComboClassificar.Text) <> "" Then
            If ComboClassificar.Text = "Descrição" Then
                ws_ordem = "descrição"
            ElseIf ComboClassificar.Text = "Referência" Then
                ws_ordem = "Referência"
            ElseIf ComboClassificar.Text = "Local" Then
                ws_ordem = "local"
            End If
        End If
    End Sub

    Private Sub DataGridViewProcuraProduto_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellContentClick

    End Sub

    ''' <summary>
    ''' Enter picks the current row just as a double click does. Both paths must stay in step.
    ''' </summary>
    Private Sub DataGridViewProcuraProduto_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridViewProcuraProduto.KeyDown
        If e.KeyCode = Keys.Enter Then
            CatalogoProdutos.txtCodigo.Enabled = True
            CatalogoProdutos.txtCodigo.Text = DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value
            CatalogoProdutos.txtCodigo_KeyPress1(CatalogoProdutos.txtCodigo, New KeyPressEventArgs(ChrW(Keys.Enter)))
            CatalogoProdutos.txtCodigo.Select()
            Me.Close()
        End If
    End Sub

End Class
