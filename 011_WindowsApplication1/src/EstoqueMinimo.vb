' Lists products that need restocking and turns the selected ones into a purchase order. On load,
' the three filter combos are filled from the linha, setor and marca tables. The search button
' builds a parameterized query from the combos, the radio buttons and the negative-stock check,
' then fills a six-column grid. Generating an order first takes the next number from the status
' table, then writes one compras header and one compras2 row per selected grid row. The methods
' share Conexao, cmd and MySql, so the number step must run before the inserts.
Imports System.Data.Oledb

Public Class EstoqueMinimo


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the filters before any search can run, and starts in minimum-stock mode with products
    ''' of negative stock included.
    ''' </summary>
    Private Sub EstoqueMinimo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EncheCombosEstoqueMinimo()
        RadioMinimo.Checked = True
        CheckNegativo.Checked = False
    End Sub

    ''' <summary>
    ''' Each combo displays a description column and keeps the table's key as its value, and that
    ''' value is what the search passes as its filter parameter.
    ''' </summary>
    Private Sub EncheCombosEstoqueMinimo()
        EncheCombo(cbLinha, "select * from linha", "Linha_descricao", "linha_codigo")
        EncheCombo(cbSetor, "select * from setor", "setor_descricao", "setor_codigo")
        EncheCombo(cbMarca, "select * from marca", "marca", "código")
    End Sub

    ''' <summary>
    ''' Binds a combo to the rows returned by Sql. If the query fails, a message is shown and no new
    ''' rows are bound. In both cases the selection is cleared afterwards.
    ''' </summary>
    Private Sub EncheCombo(ByVal NomeCombo As System.Windows.Forms.ComboBox, _
    ByVal Sql As String, ByVal NomeCampo As String, ByVal Indice As String)

        Conexao = New OleDbConnection(ConnectionString)
        Try
            cmd = New OleDbCommand(Sql, Conexao) ' cria o Objeto command

            'Uma Nova Instancia do Data Adapter
            Dim da As New OleDbDataAdapter(Sql, Conexao)

            'Cria o Objeto DataTable
            Dim dt As New DataTable
            da.Fill(dt) 'executa a Instrução Sql para preenchimento da tabela

            ' Dropping the old source first lets DisplayMember and ValueMember be set afresh when
            ' a combo is refilled.
            NomeCombo.DataSource = Nothing
            NomeCombo.DataSource = dt
            NomeCombo.DisplayMember = NomeCampo 'Campo a ser Mostrado no Combo
            NomeCombo.ValueMember = Indice ' o Campo que será o Indice do Combo
        Catch Errex As Exception
            MsgBox("Erro na Busca de FormaPagto(Combo).", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ERRO")
        End Try
        ' Index -1 means "no filter": the search adds a condition only for a combo whose
        ' SelectedIndex is not -1.
        NomeCombo.SelectedIndex = -1 'Controla a exibição do combo

    End Sub

    ''' <summary>
    ''' Fills a four-column grid with at most one product, the lowest code, because of top 1.
    ''' Headers use bold Verdana on beige.
    ''' </summary>
    Private Sub CarregaGridProdutos()
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        MySql = "select top 1 estoque_codigo as Código, estoque_minimo as QTDE, estoque_descrição as Descrição, estoque_unidade as UN from Produtos order by estoque_codigo"
        Dim cmd As OleDbCommand = New OleDbCommand(MySql, Conexao)
        Dim dr As OleDbDataReader = cmd.ExecuteReader()
        ' Preparamos o grid para receber NOVOS dados.
        DataGridEstoqueMinimo.ColumnCount = 4
        DataGridEstoqueMinimo.ColumnHeadersVisible = True
        Dim CELSTYLE As DataGridViewCellStyle = New DataGridViewCellStyle()
        CELSTYLE.BackColor = System.Drawing.Color.Beige
        CELSTYLE.Font = New System.Drawing.Font("Verdana", 10, Drawing.FontStyle.Bold)
        DataGridEstoqueMinimo.ColumnHeadersDefaultCellStyle = CELSTYLE
        DataGridEstoqueMinimo.Columns(0).Name = "Código"
        DataGridEstoqueMinimo.Columns(0).Width = 70
        DataGridEstoqueMinimo.Columns(1).Name = "Descrição"
        DataGridEstoqueMinimo.Columns(1).Width = 450
        DataGridEstoqueMinimo.Columns(2).Name = "UN"
        DataGridEstoqueMinimo.Columns(2).Width = 40
        DataGridEstoqueMinimo.Columns(3).Name = "QTde"
        DataGridEstoqueMinimo.Columns(3).Width = 80
        Do While dr.Read() 'faz a leitura dos dados no banco de dados
            ' Fields are read by the aliases given in the query, so the aliases and these names
            ' must change together.
            DataGridEstoqueMinimo.Rows.Add(dr("Código"), dr("descrição"), dr("UN"), dr("QTDE"))
        Loop
    End Sub

    Private Sub btLocalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ws_Filtro = "where "

        If cbLinha.Text <> "" Then
            Ws_Filtro = Ws_Filtro & "linha "
        End If

        MySql = "select estoque_codigo as Código, estoque_minimo as QTDE, estoque_descrição as Descrição, estoque_unidade as UN from Produtos order by estoque_codigo"
    End Sub

    Private Sub btLocalizar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        
    End Sub

    Private Sub btLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        
    End Sub

    ''' <summary>
    ''' btGerarPedido orders only selected rows, so checking this box orders every product in the
    ''' grid and unchecking it orders none.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked Then

            ' Selecionar todos os itens 
            For Each row As DataGridViewRow In DataGridEstoqueMinimo.Rows
                row.Selected = True
            Next

        Else

            DataGridEstoqueMinimo.ClearSelection()

        End If
    End Sub

    Private Sub btGerarPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGerarPedido.Click

        ' Without a selection no order number is consumed and nothing is written.
        If DataGridEstoqueMinimo.SelectedRows.Count = 0 Then

            MsgBox("Selecionar Item para compra.", MsgBoxStyle.Critical)
            Exit Sub

        End If
        Try
        ' Must come first: it sets txtNumeroPed and creates the Conexao that InserirItemCompra
        ' reuses. If it throws, the catch below ends the click with nothing inserted.
        VerificarNúmeroCompra()

        '1a PARTE, CRIAR DADOS DO PEDIDO E GRAVAR ESTES  ITENS NO BANCO.
        MySql = " insert into compras ( Número,datapedido,codfor,condições,obs,contato,situação,comprador,dataprevista,horaprevista,datarecebida) "
        ' Only Número and datapedido are bound. The supplier code is 0 and every other column gets
        ' a single space.
        MySql += " values (?,?,0,' ',' ',' ',' ',' ',' ',' ',' ') "
        ' The arguments follow the order of the ? marks. Today is passed as text in the current
        ' culture's date format.
        InserirItemCompra(MySql, Me.txtNumeroPed.Text.Trim, CStr(Today))

        '2a PARTE, INSERIR O ITENS NO BANCO DE DADOS
        For Each row As DataGridViewRow In DataGridEstoqueMinimo.Rows

            ' If the header insert failed, the exception skips this loop. If an item insert fails,
            ' the header and earlier items stay in the database.
            If row.Selected = True Then
                MySql = " insert into compras2 ( Número,Codproduto,Descrição,DataEntrega,Quantidade,Un,Valor,Valipi) "
                MySql += " values (?,?,?,'',?,?,'0','0')"
                ' Cells are read by the column names set up in btLocalizar_Click_2; the Comprar
                ' column becomes Quantidade. Concatenating with a string turns each cell value
                ' into text.
                InserirItemCompra(MySql, Me.txtNumeroPed.Text.Trim, row.Cells("código").Value & "", row.Cells("descrição").Value & "", row.Cells("comprar").Value & " ", row.Cells("un").Value & "")
            End If

        Next

        MsgBox("Pedido: " & txtNumeroPed.Text & ", Criado com Sucesso.", MsgBoxStyle.Information)
        Catch Errex As Exception
            ' The failing step has already shown its message.
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' Runs one insert or update on Conexao, binding each value to the next ? in order. The caller
    ''' must have created Conexao beforehand.
    ''' </summary>
    Private Sub InserirItemCompra(ByVal sql As String, ByVal ParamArray valores() As Object)

        cmd = New OleDbCommand(sql, Conexao)
        For Each valor As Object In valores
            ' OleDb binds parameters by position, not by name. valores must therefore list values
            ' in the order the ? marks appear in sql.
            cmd.Parameters.AddWithValue("?", valor)
        Next

        Try

            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd.ExecuteNonQuery()

        Catch Errex As Exception
            Me.Cursor = Cursors.Default
            MsgBox("Erro ao atualizar status: " & sql & " " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            ' Rethrown after the message so the caller's catch stops the remaining inserts.
            Throw
        Finally
            ' Closed after every statement, so each call opens the connection again.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads the last purchase number from the first status row, puts that number plus one in
    ''' txtNumeroPed, and stores it back. If status has no row, the text box keeps its current
    ''' value.
    ''' </summary>
    Private Sub VerificarNúmeroCompra()
        Conexao = New OleDbConnection(ConnectionString)
        MySql2 = " select * from status"
        cmd = New OleDbCommand(MySql2, Conexao)

        Try
            cmd.Connection.Open()  ' abre a conexão 
            ' CloseConnection closes Conexao when the reader is closed, which is why the update
            ' below reopens it.
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read() Then
                ' Val reads the leading number of the field and gives 0 for non-numeric text. For
                ' example, 41 becomes 42, and a blank value becomes 1.
                txtNumeroPed.Text = Val(MyDR2("pedidocompra")) + 1
            End If
            MyDR2.Close()
        Catch Errex As Exception
            MsgBox("Erro Durante Leitura da Tabela Condições: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
            Throw
        End Try

        ''rotina de atualização para o próximo pedido
        cmd = New OleDbCommand("update status set pedidocompra=?", Conexao)
        ' Writing the new number back means the next order gets the following one.
        cmd.Parameters.AddWithValue("?", txtNumeroPed.Text)

        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            ' A failure here is shown but not rethrown, so btGerarPedido still creates the order
            ' with the number already in the text box.
            cmd.ExecuteNonQuery()

        Catch Errex As Exception
            Me.Cursor = Cursors.Default  ' restaura o cursor padrão
            MsgBox("Erro ao atualizar status " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Builds one query from all filters, runs it and fills the grid. Stock is computed as
    ''' estoque_anterior+entradas-saídas in every condition.
    ''' </summary>
    Private Sub btLocalizar_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLocalizar.Click

        'Limpar Grid, para efetuar a localização dos dados.
        If DataGridEstoqueMinimo.Rows.Count > 0 Then
            DataGridEstoqueMinimo.Rows.Clear()
        End If

        Cursor = Cursors.WaitCursor ' Muda o cursor do mouse

        Dim Sql As String
        Dim Parametros As New List(Of Object)

        ' Comprar is the shortfall: minimum minus current stock, where current stock is
        ' estoque_anterior+entradas-saídas. For example, minimum 10 with 4+3-2 gives stock 5 and
        ' Comprar 5. In the notes modes, the stored comprar column is shown instead.
        Sql = "select estoque_codigo as Código,  estoque_descrição as Descrição, estoque_unidade as UN , (estoque_anterior+entradas-saídas)  as estoque , estoque_minimo as Minimo "
        ' The notes modes show the stored comprar value. Other modes compute the shortfall in SQL.
        If RadioAnotações.Checked = True OrElse RadioAnotaçõesDescrição.Checked = True Then
            Sql += " ,  comprar   from produtos  "
        Else
            Sql += ", estoque_minimo -(estoque_anterior+entradas-saídas)   as Comprar from Produtos "
        End If

        If cbLinha.SelectedIndex <> -1 Then
            ' A "where" is added by the first active condition and "and" by each later one. With
            ' linha and marca chosen, the query gets " where estoque_linha=? and estoque_marca=?".
            If Not Sql.Contains("where") Then
                Sql += " where  estoque_linha=?"
            Else
                Sql += "  and estoque_linha=?"
            End If
            ' Values are added in the same order their ? marks are appended (linha, setor, marca,
            ' then the description), which OleDb's positional binding requires.
            Parametros.Add(cbLinha.SelectedValue)
        End If
        If cbSetor.SelectedIndex <> -1 Then
            If Not Sql.Contains("where") Then
                Sql += " where estoque_setor=?"
            Else
                Sql += "  and estoque_setor=?"
            End If
            Parametros.Add(cbSetor.SelectedValue)
        End If
        If cbMarca.SelectedIndex <> -1 Then
            If Not Sql.Contains("where") Then
                Sql += " where estoque_marca=?"
            Else
                Sql += "  and estoque_marca=?"
            End If
            Parametros.Add(cbMarca.SelectedValue)
        End If

        If CheckNegativo.Checked = True Then
            If Not Sql.Contains("where") Then
                ' Checking CheckNegativo keeps only products whose stock is zero or more.
                Sql += " where ( estoque_anterior+entradas-saídas ) >= 0 "
            Else
                Sql += " and ( estoque_anterior+entradas-saídas ) >= 0 "
            End If
        End If

        If RadioMinimo.Checked = True Then
            If Not Sql.Contains("where") Then
                ' Minimum mode lists only products that have a minimum and are below it. For
                ' example, minimum 10 and stock 10 is not listed.
                Sql += " where estoque_minimo >0 and ( estoque_anterior+entradas-saídas ) < estoque_minimo"
            Else
                Sql += " and estoque_minimo >0 and   ( estoque_anterior+entradas-saídas ) < estoque_minimo   "
            End If
        End If

        If RadioAnotações.Checked Then
            If Not Sql.Contains("where") Then
                Sql += " where comprar  > 0 "
            Else
                Sql += " and comprar > 0   "
            End If
        End If

        If RadioAnotaçõesDescrição.Checked Then
            If Not Sql.Contains("where") Then
                Sql += " where comprar  > 0 and estoque_descrição like ?"
            Else
                Sql += " and comprar > 0  and estoque_descrição like ?"
            End If
            ' The trimmed text is wrapped in % on both sides, so it matches anywhere in the
            ' description. An empty box matches every description.
            Parametros.Add("%" & txtdescrição.Text.Trim & "%")
        End If
        Sql += " order by estoque_codigo "

        'Efetue a conexao com o banco de dados

        Conexao = New OleDbConnection(ConnectionString)
        Dim dr As OleDbDataReader = Nothing
        Try
        ' There is no catch here: an exception propagates after the Finally, and the count label
        ' and message are skipped.
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        Dim cmd As OleDbCommand = New OleDbCommand(Sql, Conexao)
        For Each Parametro As Object In Parametros
            cmd.Parameters.AddWithValue("?", Parametro)
        Next

        dr = cmd.ExecuteReader()

        ' Setting six unbound columns replaces any earlier layout, including the four-column one
        ' from CarregaGridProdutos.
        DataGridEstoqueMinimo.ColumnCount = 6

        ' Preparamos o grid para receber NOVOS dados.
        DataGridEstoqueMinimo.ColumnHeadersVisible = True
        DataGridEstoqueMinimo.RowHeadersVisible = False
        Dim CELSTYLE As DataGridViewCellStyle = New DataGridViewCellStyle()


        DataGridEstoqueMinimo.GridColor = Color.Red
        DataGridEstoqueMinimo.CellBorderStyle = DataGridViewCellBorderStyle.None


        DataGridEstoqueMinimo.BackgroundColor = Color.LightGray
        DataGridEstoqueMinimo.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridEstoqueMinimo.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridEstoqueMinimo.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        ' Whole-row selection is what fills SelectedRows, which btGerarPedido checks and CheckBox2
        ' fills.
        DataGridEstoqueMinimo.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridEstoqueMinimo.AllowUserToResizeColumns = False
        DataGridEstoqueMinimo.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridEstoqueMinimo.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        CELSTYLE.Font = New System.Drawing.Font("Arial", 10, Drawing.FontStyle.Regular)
        DataGridEstoqueMinimo.ColumnHeadersDefaultCellStyle = CELSTYLE
        DataGridEstoqueMinimo.Columns(0).Name = "Código"
        DataGridEstoqueMinimo.Columns(0).Width = 70
        DataGridEstoqueMinimo.Columns(1).Name = "Descrição"
        DataGridEstoqueMinimo.Columns(1).Width = 450
        DataGridEstoqueMinimo.Columns(2).Name = "UN"
        DataGridEstoqueMinimo.Columns(2).Width = 40
        DataGridEstoqueMinimo.Columns(3).Name = "Estoque"
        DataGridEstoqueMinimo.Columns(3).Width = 80
        DataGridEstoqueMinimo.Columns(4).Name = "Mínimo"
        DataGridEstoqueMinimo.Columns(4).Width = 80
        ' btGerarPedido reads these columns by name, so renaming any of them breaks order
        ' generation.
        DataGridEstoqueMinimo.Columns(5).Name = "Comprar"
        DataGridEstoqueMinimo.Columns(5).Width = 80

        Contador = 0 'limpa o contador para a nova pesquisa
        Do While dr.Read() 'faz a leitura dos dados no banco de dados
            Contador = Contador + 1 'incrementa o contador a cada ciclo do loop
            ' The Comprar field resolves to either the computed alias or the stored comprar
            ' column, depending on the mode chosen above.
            DataGridEstoqueMinimo.Rows.Add(dr("Código"), dr("descrição"), dr("UN"), dr("Estoque"), dr("Minimo"), dr("Comprar"))
        Loop
        Finally
            ' The reader is closed before the connection, and the cursor is restored even if the
            ' query fails.
            If dr IsNot Nothing Then dr.Close()
            Conexao.Close()
            Cursor = Cursors.Default ' restaura o cursor padrão
        End Try
        ' Contador holds the number of rows just added; for an empty result this reads 0.
        Label11.Text = "Foram Encontrados " & Contador & " Registro(s)."
        MsgBox("Operação Concluída.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Clears the grid and every filter so the next search has no combo or description conditions.
    ''' The radio buttons and CheckNegativo are left unchanged.
    ''' </summary>
    Private Sub btLimpar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimpar.Click
        'limpar todos os objetos do formulário
        If DataGridEstoqueMinimo.Rows.Count > 0 Then
            DataGridEstoqueMinimo.Rows.Clear()
        End If
        cbLinha.SelectedIndex = -1
        cbSetor.SelectedIndex = -1
        cbMarca.SelectedIndex = -1
        txtdescrição.Text = ""
    End Sub

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub
End Class
