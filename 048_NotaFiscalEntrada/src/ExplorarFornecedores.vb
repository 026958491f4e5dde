Imports System.Data.OleDb
Public Class ExplorarFornecedores

    Private Sub ExplorarFornecedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Cursor = Cursors.WaitCursor
        'Chamada do Método que preenche o datagridview com todos os registros 
        CarregaGrid()
        'Preenche a Cbomobox com os itens para procura
        txtPesquisa.Items.Add("Razão Social")
        ' These captions are the keys of the Select Case in txtPesquisa_SelectedIndexChanged, so a
        ' caption can only be renamed in both places at once.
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
        'caso não escolha nada na Combo
        txtPesquisa.Text = "Razão Social"
        'define o Foco na caixa de Texto
        txtProcurar.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    'Método que preenche o grid com os registros
    '-------------------------------
    'Método que percorre a tabela ao iniciar o programa
    'e alimenta o grid
    '-------------------------------
    Private Sub CarregaGrid()
        ' The first load is sorted by Razão Social, the same column the combo starts on. Bracketed
        ' aliases allow column headers with spaces and accents.
        MySql = "select Forn_Codigo as Código, Forn_Razao as [Razão Social], Forn_Fantasia as Fantasia, Forn_CGC as CNPJ, Forn_Inscr as [Inscrição Estadual], Forn_Contato as Contato, Forn_Tel as Telefone, Forn_Email as Email, Forn_Endereço as Endereço, Forn_Bairro as Bairro, Forn_Cidade as Cidade, Forn_Estado as Estado, Forn_CEP as CEP from Fornecedores order by Forn_Razao"
        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        'Popula o DataSet
        ds = New DataSet
        ' da and ds are replaced on every load, so the grid always shows only the latest query.
        da.Fill(ds, "Fornecedores")
        'Changes the default height of all rows in a DataGridView control, and the minimum height to which a row can be resized to the user.
        With Me.DataGridView1.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        DataGridView1.DataSource = ds.Tables("Fornecedores")
        'Formatação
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
        'Tamanho do Datagridview
        DataGridView1.Columns(0).Width = 50
        ' Widths are set by column position and follow the column order of the SELECT: index 0 is
        ' Código and index 12 is CEP. Adding or reordering a selected column shifts every width.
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
        'Alinhamento de colunas
        With DataGridView1.Columns(0)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With DataGridView1.Columns(1)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With
    End Sub

    Private Sub txtPesquisa_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPesquisa.SelectedIndexChanged

        ' Each label must match an Items.Add string exactly. An unmatched label leaves OrdemCombo
        ' at its previous value, so both the sort and the search keep using the old column.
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
        End Select
        'Chama o método que preenche o datagrid com o escolhido na combo
        ValorPesquisaCombo("select Forn_Codigo as Código, Forn_Razao as [Razão Social], Forn_Fantasia as Fantasia, Forn_CGC as CNPJ, Forn_Inscr as [Inscrição Estadual], Forn_Contato as Contato, Forn_Tel as Telefone, Forn_Email as Email, Forn_Endereço as Endereço, Forn_Bairro as Bairro, Forn_Cidade as Cidade, Forn_Estado as Estado, Forn_CEP as CEP from Fornecedores order by " & OrdemCombo & "  asc ")
        'foco na caixa de Texto
        txtProcurar.Focus()

    End Sub


    'Preenche o grid com o que foi escolhido na combo
    Private Sub ValorPesquisaCombo(ByVal strsql As String, Optional ByVal valor As String = Nothing)

        MySql = strsql
        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        ' OLE DB binds parameters by position, not by name, so "?" is only a label. With no value
        ' passed, the query must contain no placeholder.
        If valor IsNot Nothing Then
            da.SelectCommand.Parameters.AddWithValue("?", valor)
        End If
        'Popula o DataSet
        ds = New DataSet
        da.Fill(ds, "Fornecedores")
        'Restante do código irá preencher via tabela
        DataGridView1.DataSource = ds.Tables("Fornecedores")
        'Formatação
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
        'Tamanho do Datagrid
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

    End Sub

    Private Sub txtProcurar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProcurar.TextChanged
        ' Runs a new database query on every keystroke, using the field last chosen in the combo.
        Procurar(Sql)
    End Sub

    Private Sub Procurar(ByVal strsql As String)
        ' The typed text is trimmed, wrapped in % and bound to the single ? placeholder, so it
        ' matches anywhere in the field. Empty text gives "%%", which lists every row whose field
        ' is not null. OrdemCombo is joined into the SQL text, so it must hold one of the column
        ' names set in the combo handler.
        ValorPesquisaCombo("select Forn_Codigo as [Código], Forn_Razao as [Razão Social], Forn_Fantasia as [Fantasia], Forn_CGC as [CNPJ], Forn_Inscr as [Inscrição Estadual], Forn_Contato as [Contato], Forn_Tel as [Telefone], Forn_Email as [Email], Forn_Endereço as [Endereço], Forn_Bairro as [Bairro], Forn_Cidade as [Cidade], Forn_Estado as [Estado], Forn_CEP as [CEP] from Fornecedores where " & OrdemCombo & " like ? order by " & OrdemCombo & "  asc ", "%" & Trim(txtProcurar.Text) & "%")
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        '================================================================
        ' Verifica Se a Conexão está aberta, se não estiver, abre.
        '================================================================
        If DataGridView1.CurrentRow Is Nothing Then
            Exit Sub
        End If
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        'Pesquisa Direta 
        MySql = "select * from Fornecedores where Forn_Codigo = ?"
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        ' The key is read from column 0 (Código) of the selected row and re-checked against the
        ' table before anything is sent back.
        cmd.Parameters.AddWithValue("?", DataGridView1.CurrentRow.Cells(0).Value)
        ' CloseConnection ties the connection to the reader, so closing MyDR also closes Conexao.
        Try
            'Cria um DataReader para Ler os Registros Encontrados
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            'Se Existir o Registro
            If MyDR.Read() Then
                ' ws_tela chooses which screen receives the supplier. Any value other than
                ' "Explorar" or "Relatórios" sends it to the invoice screen.
                If ws_tela = "Explorar" Then 'apenas coloca os valores nas caixas caso seja de onde eu pedi
                    'Ele vai preenchendo os campos
                    ExplorarNotas.CodFor.Text = DataGridView1.CurrentRow.Cells(0).Value
                    ' The code and name come from the grid row, not from MyDR. The code field gets
                    ' focus before SendKeys, because ENTER goes to whichever control has focus at
                    ' that moment.
                    ExplorarNotas.NomeFor.Text = DataGridView1.CurrentRow.Cells(1).Value
                    'Imediatamente após, o foco passa para o campo Código que foi carregado
                    ExplorarNotas.CodFor.Focus()
                    'Envia um ENTER para o campo Código
                    System.Windows.Forms.SendKeys.Send("{ENTER}")

                    'Fecha o Formulário de Visualização
                    Me.Close()

                ElseIf ws_tela = "Relatórios" Then
                    'coloca no formulario relatórios 
                    FrmMenu.txtCodFor.Text = DataGridView1.CurrentRow.Cells(0).Value
                    FrmMenu.txtNomeFor.Text = DataGridView1.CurrentRow.Cells(1).Value
                    ' This branch sends no ENTER. It only fills and focuses the report fields.
                    FrmMenu.txtCodFor.Focus()
                    Me.Close()
                Else
                    'Ele vai preenchendo os campos
                    NotaFiscalEntrada.CodFor.Text = DataGridView1.CurrentRow.Cells(0).Value
                    NotaFiscalEntrada.NomeFor.Text = DataGridView1.CurrentRow.Cells(1).Value
                    'Imediatamente após, o foco passa para o campo Código que foi carregado
                    NotaFiscalEntrada.CodFor.Focus()
                    'Envia um ENTER para o campo Código
                    System.Windows.Forms.SendKeys.Send("{ENTER}")
                    'Fecha o Formulário de Visualização
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Fornecedores: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If MyDR IsNot Nothing AndAlso Not MyDR.IsClosed Then
                MyDR.Close()
            End If
        End Try

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

End Class
