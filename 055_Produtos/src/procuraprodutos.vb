' Provides a product lookup form that builds a filtered query over the produtos table, shows the
' results in a grid, and hands a chosen product code to CatalogoProdutos. The form-level values
' Conexao, MySql, da, ds, cmd and the ws_ variables are shared with the rest of the program, so
' each handler overwrites them in turn. btProcurar_Click builds the WHERE clause in ws_opção and
' keeps the final query in sql, which relatorio_modelo later runs again to print a PDF. In service
' mode, moving through the grid reloads the services of the current product into
' DataGridViewServiços. Button2_Click applies manual stock corrections and records each one in the
' Ajuste table.
Imports System.Data.OleDb
Imports BarcodeLib
Imports Root.Reports

Public Class procuraprodutos
    ''' <summary>
    ''' Business-layer object; CellClick uses it to fetch the full product record by code.
    ''' </summary>
    Dim oProdutos As New Produtos.BLL.Produtos
    Dim Produtos As New Produtos.Model.Produtos
    ''' <summary>
    ''' Row index that VisualizarServiços moves through while it looks ahead to the neighbouring
    ''' row.
    ''' </summary>
    Dim linha As Integer
    ''' <summary>
    ''' Holds "38" (Keys.Up) or "40" (Keys.Down) only while the grid KeyDown handler runs;
    ''' VisualizarServiços reads it to decide which way to look ahead.
    ''' </summary>
    Dim opção As String
    ''' <summary>
    ''' Set by Limpar and cleared by the next search. While it is True, the form's shortcut keys and
    ''' the grid's Enter key do nothing.
    ''' </summary>
    Dim ws_limpar As Boolean
    ''' <summary>
    ''' New stock balance computed by Button2_Click and written back into the grid's Estoque cell.
    ''' </summary>
    Dim ws_saldo As Int32
    ''' <summary>
    ''' Stays True only when no line, sector or brand filter is set. Only in that case do the extra
    ''' OR alternatives join the text search.
    ''' </summary>
    Dim filtrar As Boolean
    Private TítuloRelatório As String
    Private Arquivo As String
    ''' <summary>
    ''' Last query that btProcurar_Click ran. Button3 refuses to print while it is blank, and
    ''' relatorio_modelo runs it again.
    ''' </summary>
    Dim sql As String


    ''' <summary>
    ''' Form-wide shortcuts: F2 opens the stock-by-store query, F5 clears, Esc closes, and F10 jumps
    ''' to stock correction. F2 and F10 act only when their config switch is "S".
    ''' </summary>
    Private Sub procuraprodutos_KeyDown(ByVal sender As Object, _
          ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' After Limpar, every shortcut, Esc included, is ignored until a search resets the flag.
        If ws_limpar = True Then Exit Sub
        If e.KeyCode = System.Windows.Forms.Keys.F2 Then
            If Fu_le_Meuini("Produtos", "AtualizarLojas", 3).Trim.ToUpper = "S" Then
                FrmConsultaEstoque.ShowDialog()
            End If
        End If
        If e.KeyCode = Keys.F5 Then
            btLimpar.PerformClick()
        End If
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
        If e.KeyCode = Keys.F10 Then
            ' txtEntrada is shown only in service mode, so F10 has a visible target only when both
            ' switches are on.
            If Fu_le_Meuini("produtos", "corrigirestoque", 3).Trim.ToUpper = "S" Then
                txtEntrada.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the three filter combos, then sizes and shows controls from config. With the "servico"
    ''' switch on, the services grid is laid out under the product grid. With it off, the services
    ''' grid is hidden and shrunk to nothing.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Fu_le_Meuini("Produtos", "AtualizarLojas", 3).Trim.ToUpper = "S" Then
            LabelEstoqueLojas.Visible = True
        End If
        'Incluindo Itens nas Combos
        EncheCombo(txtLinha, "select * from linha", "Linha_descricao")
        EncheCombo(txtSetor, "select * from setor", "setor_descricao")
        EncheCombo(txtmarca, "select * from marca", "marca")
        ' Se a empresa utiliza serviços
        If Trim(Fu_le_Meuini("Produtos", "servico", 3)).ToUpper = "S" Then
            ' A positive configured width replaces the built-in 1500 x 600 size. Any blank or
            ' non-numeric value makes Val return 0, which falls back to the defaults.
            If Val(Fu_le_Meuini("Produtos", "GridProdutosTamanho", 10)) > 0 Then
                DataGridViewProcuraProduto.Width = Fu_le_Meuini("Produtos", "GridProdutosTamanho", 10)
                DataGridViewProcuraProduto.Height = Fu_le_Meuini("Produtos", "GridProdutosAltura", 10)
            Else
                DataGridViewProcuraProduto.Width = 1500
                DataGridViewProcuraProduto.Height = 600
            End If

            If Val(Fu_le_Meuini("Produtos", "GridProdutosTamanho", 10)) > 0 Then
                DataGridViewServiços.Width = Fu_le_Meuini("Produtos", "GridServicosTamanho", 10)
                DataGridViewServiços.Height = Fu_le_Meuini("Produtos", "GridServicosAltura", 10)
            Else
                DataGridViewServiços.Location = New Point(245, 610)
                DataGridViewServiços.Width = 1000
                DataGridViewServiços.Height = 300
            End If
            ' The stock correction boxes and their apply button appear only when both the service
            ' switch and the corrigirestoque switch are "S".
            If Fu_le_Meuini("Produtos", "corrigirestoque", 3).Trim.ToUpper = "S" Then
                txtEntrada.Visible = True
                txtSaída.Visible = True
                Button2.Visible = True
                Label7.Visible = True
                Label8.Visible = True
            End If
            ' Service mode always turns on the reference/barcode search. The ProcurarReferencia
            ' key can also turn it on outside service mode.
            CheckProcurarREFCodBarras.Checked = True
        Else
            DataGridViewServiços.Visible = False
            DataGridViewServiços.Location = New Point(1, 1)
            DataGridViewServiços.Width = 0
            DataGridViewServiços.Height = 0

        End If
        If Fu_le_Meuini("produtos", "ProcurarComplemento", 3).Trim.ToUpper = "S" Then
            CheckProcurarComplemento.Checked = True
        End If
        If Fu_le_Meuini("produtos", "ProcurarReferencia", 3).Trim.ToUpper = "S" Then
            CheckProcurarREFCodBarras.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the WHERE clause from the combos, the search text and the check boxes, loads the
    ''' result into the product grid and styles it. The columns it creates (Código, Obs,
    ''' estoque_figura, Estoque) are the names that the other handlers look up by name.
    ''' </summary>
    Private Sub btProcurar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btProcurar.Click

        DataGridViewServiços.DataSource = Nothing
        ws_limpar = False
        ' The marker set by Limpar makes the next click only consume it and search nothing. This
        ' absorbs a click that arrives while the form is being cleared, for example through the
        ' combo handlers' queued Enter.
        If ws_opção = "limpar" Then
            ws_opção = ""
        Else


            filtrar = True
            ' Doubling single quotes keeps the user's text inside the SQL string literal used by
            ' every LIKE below.
            Dim textoProcurado As String = Trim(txtProcurarPor.Text).Replace("'", "''")
            ' The codigo > '0' clause gives a base condition, so that every later filter can
            ' simply append " and ...".
            ws_opção = " where estoque_codigo > '0' "
            If txtLinha.Text <> "" Then
                VerificarCombos("linha", txtLinha.Text, "linha_descricao", "linha_codigo")
                ws_codLinha = ws_codigocombo
                ' VerificarCombos turns the chosen description into its code through the shared
                ' ws_codigocombo, which is then placed in the SQL as a bare number.
                ws_opção = ws_opção & " and  estoque_linha=" & ws_codLinha & " "
                filtrar = False
            End If
            If txtSetor.Text <> "" Then
                VerificarCombos("setor", txtSetor.Text, "setor_descricao", "setor_codigo")
                ws_codSetor = ws_codigocombo
                ws_opção = ws_opção & " and estoque_setor=" & ws_codSetor & " "
                filtrar = False
            End If
            If txtmarca.Text <> "" Then
                VerificarCombos("marca", txtmarca.Text, "marca", "código")
                ws_CodMarca = ws_codigocombo
                ws_opção = ws_opção & " and estoque_marca=" & ws_CodMarca & " "
                filtrar = False
            End If

            ' Opens a parenthesis that the matching test below closes. The OR alternatives stay
            ' grouped inside it, so they cannot escape the AND filters. Example: text "abc" with
            ' the ref box on gives "and ( estoque_descrição like '%abc%' or estoque_codbarras like
            ' '%abc%' or estoque_referência like '%abc%' )".
            If Trim(txtProcurarPor.Text) <> "" Then
                ws_opção = ws_opção & " and ( estoque_descrição  like '%" & textoProcurado & "%' "
            End If

            ' With any combo filter set, the text is matched against the description only. The
            ' memo, complement and code alternatives are dropped.
            If filtrar = True Then
                If CheckProcurarOBS.Checked Then
                    ws_opção = ws_opção & "  or  estoque_memo like '%" & textoProcurado & "%' "
                End If

                If CheckProcurarComplemento.Checked Then
                    ws_opção = ws_opção & "  or  estoque_descrição2 like '%" & textoProcurado & "%' "
                End If

                If CheckProcurarREFCodBarras.Checked Then
                    ws_opção = ws_opção & "  or estoque_codbarras like '%" & textoProcurado & "%' or estoque_referência like '%" & textoProcurado & "%'  "
                End If

            End If
            If Trim(txtProcurarPor.Text) <> "" Then
                ws_opção = ws_opção & " ) "
            End If
            If Inativos.Checked Then
                ws_opção = ws_opção & "  and estoque_ativo = 1 "
            End If
            ' Stock is always computed as estoque_anterior+entradas-saídas. The three boxes add
            ' conditions for > 0, = 0 and < 0, which are joined by AND.
            If CheckNaoListarZero.Checked Then
                ws_opção = ws_opção & "  and estoque_anterior+entradas-saídas > 0 "
            End If
            If CheckListarZero.Checked Then
                ws_opção = ws_opção & "  and estoque_anterior+entradas-saídas = 0 "
            End If
            If CheckNegativos.Checked Then
                ws_opção = ws_opção & "  and estoque_anterior+entradas-saídas < 0 "
            End If
            ' No Open call is needed for this connection, because the data adapter's Fill opens
            ' and closes it by itself.
            Conexao = New OleDbConnection(ConnectionString)
            ' The two layouts order their columns differently. The service layout is sized by
            ' position below, so its column order and its widths must change together. Both
            ' layouts keep the aliases that relatorio_modelo reads by name.
            If Trim(Fu_le_Meuini("Produtos", "servico", 3)).ToUpper = "S" Then
                MySql = "select estoque_codigo as [Código], estoque_descrição as [Descrição],estoque_descrição2 as complemento,estoque_Referência as [Referência], format(estoque_anterior+entradas-saídas,'##0') as [Estoque],format(estoque_tabela,'##0.00') as [Preço],estoque_ultdata as Data,estoque_memo as[Obs],estoque_figura  from produtos " & ws_opção & " order by estoque_descrição "
            Else
                MySql = "select estoque_codigo as [Código], estoque_Referência as [Referência],estoque_descrição as [Descrição],format(estoque_tabela,'##0.00') as [Preço] ,format(estoque_anterior+entradas-saídas,'##0') as [Estoque],estoque_memo as[Obs],estoque_figura from produtos " & ws_opção & " order by estoque_descrição "

            End If
            ' Kept for the report, so the printed list repeats the exact filter shown on screen.
            sql = MySql


            da = New OleDbDataAdapter(MySql, Conexao)
            ds = New DataSet
            da.Fill(ds, "produtos")

            DataGridViewProcuraProduto.DataSource = ds.Tables("produtos")

            With DataGridViewProcuraProduto.RowTemplate
                .Height = 30
                .MinimumHeight = 30
            End With

            DataGridViewProcuraProduto.GridColor = Color.Red
            DataGridViewProcuraProduto.CellBorderStyle = DataGridViewCellBorderStyle.None
            DataGridViewProcuraProduto.BackgroundColor = Color.LightGray
            DataGridViewProcuraProduto.DefaultCellStyle.SelectionBackColor = Color.Green
            DataGridViewProcuraProduto.DefaultCellStyle.SelectionForeColor = Color.Yellow
            DataGridViewProcuraProduto.DefaultCellStyle.WrapMode = DataGridViewTriState.True

            DataGridViewProcuraProduto.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            DataGridViewProcuraProduto.AllowUserToResizeColumns = False
            DataGridViewProcuraProduto.RowsDefaultCellStyle.BackColor = Color.Bisque
            DataGridViewProcuraProduto.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige


            ' In service mode, indexes 0 to 5 are Código, Descrição, complemento, Referência,
            ' Estoque and Preço, in the select's order.
            If Trim(Fu_le_Meuini("Produtos", "servico", 3)).ToUpper = "S" Then
                DataGridViewProcuraProduto.Columns(0).Width = 50
                DataGridViewProcuraProduto.Columns(1).Width = 350
                DataGridViewProcuraProduto.Columns(2).Width = 350
                DataGridViewProcuraProduto.Columns(3).Width = 200
                DataGridViewProcuraProduto.Columns(4).Width = 100
                DataGridViewProcuraProduto.Columns(5).Width = 100
                DataGridViewProcuraProduto.Columns("Obs").Visible = False
                DataGridViewProcuraProduto.Columns("estoque_figura").Visible = False
            Else
                DataGridViewProcuraProduto.Columns("Código").Width = 50
                DataGridViewProcuraProduto.Columns("Referência").Width = 100
                DataGridViewProcuraProduto.Columns("Descrição").Width = 350
                DataGridViewProcuraProduto.Columns("Preço").Width = 70
                DataGridViewProcuraProduto.Columns("Estoque").Width = 60
                DataGridViewProcuraProduto.Columns("Obs").Width = 600
                DataGridViewProcuraProduto.Columns("estoque_figura").Visible = False

                DataGridViewProcuraProduto.Columns("Preço").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridViewProcuraProduto.Columns("Estoque").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            Conexao = Nothing

            ' Selecting the first row gives SelectedRows an entry, which the Enter, double-click
            ' and adjustment handlers read.
            If DataGridViewProcuraProduto.Rows.Count > 0 Then
                DataGridViewProcuraProduto.Rows(0).Selected = True
            End If
            DataGridViewProcuraProduto.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Enter in the search box starts a search. Marking the key handled keeps the carriage return
    ''' out of the text box.
    ''' </summary>
    Private Sub txtProcurarPor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProcurarPor.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            If e.KeyChar = Convert.ToChar(13) Then
                e.Handled = True

                btProcurar.PerformClick()

            End If
        End If
    End Sub

    Private Sub txtProcurarPor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProcurarPor.TextChanged

    End Sub

    ''' <summary>
    ''' Unbinds both grids, blanks the filters and arms the "limpar" marker. The next search click
    ''' is then swallowed, and the shortcut keys stay blocked until a real search runs.
    ''' </summary>
    Private Sub btLimpar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btLimpar.Click
        ws_limpar = True
        DataGridViewProcuraProduto.DataSource = Nothing
        DataGridViewServiços.DataSource = Nothing
        ws_limpar = True
        txtObs.Text = ""
        txtLinha.Text = ""
        txtSetor.Text = ""
        txtmarca.Text = ""

        ' btProcurar_Click checks for this value and resets it on its next call.
        ws_opção = "limpar"
        txtProcurarPor.Text = ""
        txtProcurarPor.Focus()

    End Sub
    ''' <summary>
    ''' Appends each value of NomeCampo from the query to the combo. Load calls it only once per
    ''' combo, so the lists are never duplicated.
    ''' </summary>
    Private Sub EncheCombo(ByVal NomeCombo As ComboBox, ByVal Sql As String, ByVal NomeCampo As String)
        ' The blank first entry lets the user pick "no filter", because btProcurar_Click skips any
        ' combo whose text is empty.
        NomeCombo.Items.Add("")
        Conexao = New OleDbConnection(ConnectionString)
        MySql = Sql
        cmd = New OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection's life to the reader. The Finally block closes
            ' the connection if it is still open after an error.
            MyDrCombo = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDrCombo.Read() Then
                NomeCombo.Items.Add(MyDrCombo(NomeCampo))
                While MyDrCombo.Read
                    NomeCombo.Items.Add(MyDrCombo(NomeCampo))
                End While
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela " & NomeCampo & ".", MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the code column (CódigoRetorno) of the row whose campo equals Chave and returns it
    ''' through the shared ws_codigocombo. Nome and campo are placed in the SQL as given. Only Chave
    ''' is quoted.
    ''' </summary>
    Private Sub VerificarCombos(ByVal Nome As String, ByVal Chave As String, ByVal campo As String, ByVal CódigoRetorno As String)

        Conexao = New OleDbConnection(ConnectionString)
        MySql = " select * from " & Nome & " where " & campo & "='" & Chave.Replace("'", "''") & "';"
        cmd = New OleDbCommand(MySql, Conexao)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' When no row matches, the returned code is one past the largest existing code, for
            ' example 8 when the maximum is 7, or 1 when the table is empty. That code matches no
            ' product yet.
            If MyDR.Read Then
                ws_codigocombo = MyDR.Item(CódigoRetorno)
            Else
                Conexao.Close()

                Conexao = New OleDbConnection(ConnectionString)
                MySql = " select max(" & CódigoRetorno & ") as [CodigoMax] from " & Nome
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read Then
                    If IsDBNull(MyDR.Item("CodigoMax")) Then
                        ws_codigocombo = 1
                    Else
                        ws_codigocombo = MyDR.Item("CodigoMax") + 1
                    End If
                End If

            End If
            Conexao.Close()
        Catch ex As Exception
            ' On a failure ws_codigocombo keeps whatever value it last had, and the caller still
            ' uses that value.
            MsgBox("Erro Durante Leitura da Tabela: " & Nome, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If

        End Try
    End Sub
    Private Sub Verificar_Obs()

    End Sub

    ''' <summary>
    ''' Shows the notes and picture of the selected row, then loads the services for ws_codigo into
    ''' the services grid, with its columns renamed Retifica, Mecanica and Balcao.
    ''' </summary>
    Private Sub VisualizarServiços()
        If IsDBNull(DataGridViewProcuraProduto.CurrentRow.Cells(0).Value) Then
            Exit Sub
        End If

        ' Called from KeyDown before the grid moves. The code briefly selects the row above, reads
        ' its code and then restores the row, so the services shown belong to the row the Up key
        ' is about to land on. At row 0 it returns without reloading.
        If opção = "38" Then
            linha = DataGridViewProcuraProduto.CurrentRow.Index

            linha -= 1
            If linha < 0 Then
                linha = 0
                Exit Sub
            End If

            DataGridViewProcuraProduto.CurrentCell = DataGridViewProcuraProduto.Rows(linha).Cells(0)
            DataGridViewProcuraProduto.Rows(linha).Selected = True
            ws_codigo = DataGridViewProcuraProduto.CurrentRow.Cells(0).Value
            linha = linha + 1
            DataGridViewProcuraProduto.CurrentCell = DataGridViewProcuraProduto.Rows(linha).Cells(0)
            DataGridViewProcuraProduto.Rows(linha).Selected = True

        ElseIf opção = "40" Then
            ' Same look-ahead for Down: it reads the code of the next row and then steps back. On
            ' the last row, index RowCount-1, it returns without reloading.
            linha = DataGridViewProcuraProduto.CurrentRow.Index
            linha = linha + 1
            If linha > DataGridViewProcuraProduto.RowCount - 1 Then
                linha = DataGridViewProcuraProduto.RowCount - 1
                Exit Sub
            End If
            DataGridViewProcuraProduto.CurrentCell = DataGridViewProcuraProduto.Rows(linha).Cells(0)
            DataGridViewProcuraProduto.Rows(linha).Selected = True
            ws_codigo = DataGridViewProcuraProduto.CurrentRow.Cells(0).Value
            linha = linha - 1
            DataGridViewProcuraProduto.CurrentCell = DataGridViewProcuraProduto.Rows(linha).Cells(0)
            DataGridViewProcuraProduto.Rows(linha).Selected = True

        End If

        ' Notes and picture come from the row selected right now. When called from KeyUp (opção
        ' cleared), this is the row that the grid has just moved to.
        If Not IsDBNull(DataGridViewProcuraProduto.SelectedRows(0).Cells("Obs").Value) Then
            txtObs.Text = DataGridViewProcuraProduto.SelectedRows(0).Cells("Obs").Value
        End If

        If Not IsDBNull(DataGridViewProcuraProduto.SelectedRows(0).Cells("estoque_figura")) Then
            PictureBox1.ImageLocation = App_Path() & "figuras\" & DataGridViewProcuraProduto.SelectedRows(0).Cells("estoque_figura").Value
        End If
        Conexao = New OleDbConnection(ConnectionString)
        Dim Campo1, campo2, campo3 As String

        Campo1 = "Retifica"
        campo2 = "Mecanica"
        campo3 = "Balcao"
        ' The single ? is filled by position. OleDb ignores the "@Codpro" name given to it below.
        MySql = "select codpro,Servico as Serviço,format(Valor1,'0.00') as " & Campo1 & " ,format(valor2,'0.00') as " & campo2 & ",format(valor3,'0.00') as " & campo3 & ",UltimaAlteração from servicos where codpro=?"

        da = New OleDbDataAdapter(MySql, Conexao)
        da.SelectCommand.Parameters.AddWithValue("@Codpro", CStr(ws_codigo))
        ds = New DataSet
        da.Fill(ds, "Serviço")

        DataGridViewServiços.DataSource = ds.Tables("Serviço")

        With DataGridViewProcuraProduto.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With

        DataGridViewServiços.GridColor = Color.Red
        DataGridViewServiços.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewServiços.BackgroundColor = Color.LightGray
        DataGridViewServiços.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewServiços.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewServiços.DefaultCellStyle.WrapMode = DataGridViewTriState.True

        DataGridViewServiços.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewServiços.AllowUserToResizeColumns = False
        DataGridViewServiços.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewServiços.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Column 0 is codpro, which is hidden because it only repeats the product code.
        DataGridViewServiços.Columns(0).Visible = False
        DataGridViewServiços.Columns(1).Width = 500
        DataGridViewServiços.Columns(2).Width = 100
        DataGridViewServiços.Columns(3).Width = 100
        DataGridViewServiços.Columns(4).Width = 100
        DataGridViewServiços.Columns("UltimaAlteração").Width = 100

        DataGridViewServiços.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewServiços.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewServiços.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Conexao = Nothing
        DataGridViewProcuraProduto.Focus()
    End Sub

    ''' <summary>
    ''' A click on the header row (index -1) is ignored. Otherwise the click relies on full-row
    ''' selection to make the clicked row SelectedRows(0).
    ''' </summary>
    Private Sub DataGridViewProcuraProduto_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellClick
        If e.RowIndex = -1 Then
            Exit Sub
        End If

        If IsDBNull(DataGridViewProcuraProduto.SelectedRows(0).Cells("Código").Value) Then
            Exit Sub
        End If

        If Not IsDBNull(DataGridViewProcuraProduto.SelectedRows(0).Cells("estoque_figura")) Then
            PictureBox1.ImageLocation = App_Path() & "figuras\" & DataGridViewProcuraProduto.SelectedRows(0).Cells("estoque_figura").Value
        End If


        ws_codigo = DataGridViewProcuraProduto.SelectedRows(0).Cells("Código").Value
        ' The notes are taken from the database record rather than the grid's Obs cell. A code
        ' that no longer exists stops here with a message.
        Produtos = oProdutos.ConsultarProdutoPorCódigo(ws_codigo)
        If Produtos Is Nothing Then
            MsgBox("Produto não localizado.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        txtObs.Text = Produtos.estoque_memo
        ' The service grid is refreshed only in service mode. Clicking does not set opção, so
        ' VisualizarServiços uses the ws_codigo just set from the clicked row.
        If UCase(Fu_le_Meuini("Produtos", "Servico", 3)) = "S" Then
            VisualizarServiços()
            DataGridViewProcuraProduto.Focus()
        End If
    End Sub


    Private Sub DataGridViewProcuraProduto_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellContentDoubleClick

    End Sub


    ''' <summary>
    ''' Choosing a line, sector or brand focuses the search button and queues Enter, so the
    ''' selection triggers a search. The next two combos do the same.
    ''' </summary>
    Private Sub txtLinha_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLinha.SelectedIndexChanged
        btProcurar.Focus()
        SendKeys.Send("{ENTER}")

    End Sub

    Private Sub txtSetor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSetor.SelectedIndexChanged
        btProcurar.Focus()
        SendKeys.Send("{ENTER}")
    End Sub

    Private Sub txtmarca_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmarca.SelectedIndexChanged
        btProcurar.Focus()
        SendKeys.Send("{ENTER}")
    End Sub

    Private Sub DataGridViewProcuraProduto_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellContentClick


    End Sub

    ''' <summary>
    ''' Sends the code to CatalogoProdutos, whose own Enter loads it. Hide
    ''' keeps this instance, so its filters and grid remain for the next time it is shown.
    ''' </summary>
    Private Sub DataGridViewProcuraProduto_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellDoubleClick
        CatalogoProdutos.txtCodigo.Enabled = True
        If Not IsDBNull(DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value) Then
            CatalogoProdutos.txtCodigo.Text = DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value
            CatalogoProdutos.txtCodigo_KeyPress1(CatalogoProdutos.txtCodigo, New KeyPressEventArgs(ChrW(Keys.Enter)))
            CatalogoProdutos.txtCodigo.Select()
            Me.Hide()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not IsDBNull(DataGridViewProcuraProduto.SelectedRows(0).Cells("estoque_figura").Value) Then
            Try
                Process.Start(App_Path() & "figuras\" & DataGridViewProcuraProduto.SelectedRows(0).Cells("estoque_figura").Value)
            Catch ex As Exception
                MsgBox(Err.Description, MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Enter sends the code on exactly as a double-click does. Up and Down pre-load the services of
    ''' the target row and clear opção afterwards.
    ''' </summary>
    Private Sub DataGridViewProcuraProduto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridViewProcuraProduto.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Blocked after Limpar, since the grid has no data source until the next search.
            If ws_limpar = True Then Exit Sub
            CatalogoProdutos.txtCodigo.Enabled = True
            If Not IsDBNull(DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value) Then
                CatalogoProdutos.txtCodigo.Text = DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value
                CatalogoProdutos.txtCodigo_KeyPress1(CatalogoProdutos.txtCodigo, New KeyPressEventArgs(ChrW(Keys.Enter)))
                CatalogoProdutos.txtCodigo.Select()
                Me.Hide()
            End If
        End If

        If e.KeyCode = Keys.Down Then
            opção = "40"
            If UCase(Fu_le_Meuini("Produtos", "Servico", 3)) = "S" Then
                VisualizarServiços() : DataGridViewProcuraProduto.Focus()
            End If
        End If

        If e.KeyCode = Keys.Up Then
            opção = "38"
            If UCase(Fu_le_Meuini("Produtos", "Servico", 3)) = "S" Then
                VisualizarServiços() : DataGridViewProcuraProduto.Focus()
            End If
        End If
        ' Clearing opção here means that any later call, such as the KeyUp one, takes no
        ' look-ahead branch.
        opção = ""
    End Sub

    Private Sub DataGridViewProcuraProduto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridViewProcuraProduto.KeyPress

    End Sub

    Private Sub DataGridViewProcuraProduto_GridColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridViewProcuraProduto.GridColorChanged

    End Sub

    Private Sub DataGridViewProcuraProduto_ColumnDataPropertyNameChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridViewProcuraProduto.ColumnDataPropertyNameChanged

    End Sub


    Private Sub DataGridViewProcuraProduto_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellValueChanged

    End Sub

    Private Sub DataGridViewProcuraProduto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridViewProcuraProduto.Click

    End Sub


    Private Sub DataGridViewProcuraProduto_CellStateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellStateChangedEventArgs) Handles DataGridViewProcuraProduto.CellStateChanged

    End Sub
    ''' <summary>
    ''' Runs after the grid has moved. F1 forces a refresh as well. It reuses ws_codigo from the
    ''' KeyDown look-ahead and updates the notes and picture from the new row.
    ''' </summary>
    Private Sub DataGridViewProcuraProduto_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridViewProcuraProduto.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.F1 Then
            If DataGridViewProcuraProduto.RowCount <= 0 Then Exit Sub
            VisualizarServiços()

        End If

    End Sub

    Private Sub txtLinha_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLinha.KeyDown

    End Sub

    Private Sub txtLinha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLinha.KeyPress

    End Sub


    ''' <summary>
    ''' Applies a manual stock correction to the selected product. Any quantity in txtSaída is added
    ''' to saídas, and any quantity in txtEntrada is added to entradas. Each change is logged and
    ''' recorded in Ajuste.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Blank boxes become 0, so the "> 0" tests below skip that direction.
        If txtSaída.Text.Trim = "" Then
            txtSaída.Text = 0
        End If

        If txtEntrada.Text.Trim = "" Then
            txtEntrada.Text = 0
        End If

        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        ' The code and the current balance come from the grid, so the row must be the one that the
        ' correction is meant for.
        ws_codigo = DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value
        ws_Estoque = DataGridViewProcuraProduto.SelectedRows(0).Cells("Estoque").Value
        ' Example: Estoque 10 and Saída 3 give ws_saldo 7. The Ajuste row then gets Anterior "10"
        ' and qte "-3".
        If txtSaída.Text > 0 Then
            ws_saldo = CInt(ws_Estoque - txtSaída.Text)
            Try
                MySql = "update produtos set saídas=saídas+? where estoque_codigo=?"
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("@Saidas", txtSaída.Text)
                cmd.Parameters.AddWithValue("@Codigo", ws_codigo)
                cmd.ExecuteNonQuery()

                ' The user name is padded to 20 characters, so log columns line up ("ANA" gets 17
                ' spaces). The log line is written only when the update succeeded.
                MeuLog.log(String.Format("{0}", Now & " - Saída estoque - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Produto. " & ws_codigo & " - " & MySql), App_Path() & "LOGWALLEG.dat")
            Catch
                MsgBox("erro: " & Err.Description)
            End Try

            Try
                ' Each ? is filled in the order of the AddWithValue calls. The parameter names are
                ' ignored by OleDb.
                MySql = "INSERT INTO Ajuste (Código, Data, Usuario, Anterior, qte, Obs)"
                MySql = MySql + " values (?, ?, ?, ?, ?, ?)"
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("@Codigo", ws_codigo)
                cmd.Parameters.AddWithValue("@Data", CStr(Today))
                cmd.Parameters.AddWithValue("@Usuario", CódigoDoUsuário)
                cmd.Parameters.AddWithValue("@Anterior", CStr(ws_Estoque))
                cmd.Parameters.AddWithValue("@Qte", CStr(Trim(txtSaída.Text) * -1))
                cmd.Parameters.AddWithValue("@Obs", txtObs.Text.Trim)
                cmd.ExecuteNonQuery()

            Catch
                MsgBox("erro: " & Err.Description)
            End Try
        End If

        ' Example: Estoque 10 and Entrada 5 give ws_saldo 15. The Ajuste row gets a positive qte
        ' of "5".
        If txtEntrada.Text > 0 Then
            ws_saldo = CInt(ws_Estoque + txtEntrada.Text)
            Try
                MySql = "update produtos set entradas=entradas+? where estoque_codigo=?"
                Conexao = New OleDbConnection(ConnectionString)
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("@Entradas", txtEntrada.Text)
                cmd.Parameters.AddWithValue("@Codigo", ws_codigo)
                cmd.ExecuteNonQuery()
                MeuLog.log(String.Format("{0}", Now & " - Entrada estoque - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Produto. " & ws_codigo & " - " & MySql), App_Path() & "LOGWALLEG.dat")

            Catch
                MsgBox("erro: " & Err.Description)
            End Try

            Try
                MySql = "INSERT INTO Ajuste (Código, Data, Usuario, Anterior, qte, Obs)"
                MySql = MySql + " values (?, ?, ?, ?, ?, ?)"
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("@Codigo", ws_codigo)
                cmd.Parameters.AddWithValue("@Data", CStr(Today))
                cmd.Parameters.AddWithValue("@Usuario", CódigoDoUsuário)
                cmd.Parameters.AddWithValue("@Anterior", CStr(ws_Estoque))
                cmd.Parameters.AddWithValue("@Qte", Trim(txtEntrada.Text))
                cmd.Parameters.AddWithValue("@Obs", txtObs.Text.Trim)
                cmd.ExecuteNonQuery()

            Catch
                MsgBox("erro: " & Err.Description)
            End Try
        End If

        ' The grid cell is updated locally, so the new balance shows without a new search.
        DataGridViewProcuraProduto.SelectedRows(0).Cells("Estoque").Value = ws_saldo
        txtEntrada.Text = ""
        txtSaída.Text = ""
        ws_saldo = 0
        DataGridViewProcuraProduto.Focus()

    End Sub

    Private Sub txtEntrada_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEntrada.TextChanged

    End Sub

    Private Sub txtEntrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEntrada.KeyPress

    End Sub

    ''' <summary>
    ''' Enter moves from Entrada to Saída. Enter in Saída then applies the correction.
    ''' </summary>
    Private Sub txtEntrada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEntrada.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtSaída.Focus()
        End If
    End Sub

    Private Sub txtSaída_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSaída.TextChanged

    End Sub

    Private Sub txtSaída_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSaída.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button2.PerformClick()
        End If
    End Sub

    Private Sub txtProcurarPor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProcurarPor.KeyDown
        If e.KeyCode = Keys.Enter Then
            btProcurar.PerformClick()
        End If
    End Sub


    Private Sub btLimpar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btLimpar.KeyDown

    End Sub

    ''' <summary>
    ''' Printing needs both rows on screen and the query of a previous search.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If DataGridViewProcuraProduto.Rows.Count = 0 Then Exit Sub

        If sql.Trim = "" Then Exit Sub

        relatorio_modelo()
    End Sub
    ''' <summary>
    ''' Runs the stored search query again and writes each product as a line in a PDF built with
    ''' Root.Reports. Positions are in millimetres, with row as the vertical cursor. The file is
    ''' saved and then opened with the system's default viewer.
    ''' </summary>
    Sub relatorio_modelo()

        Dim Connection As New OleDbConnection

        Connection.ConnectionString = ConnectionString
        Dim cmd As OleDbCommand = Connection.CreateCommand
        Connection.Open()

        cmd.CommandText = sql
        ' The reader is read to its end before the connection is closed after the loop.
        Dim rs As OleDbDataReader = cmd.ExecuteReader()
        Cursor = Cursors.WaitCursor


        Dim r As New Report(New PdfFormatter)
        Dim pag As New Page(r)


        Dim fd As New FontDef(r, "Arial")
        Dim fd1 As New FontDef(r, FontDef.StandardFont.TimesRoman)
        Dim fp As New FontPropMM(fd, 2.0)
        Dim fp1 As New FontPropMM(fd, 2.0, Color.Gray)
        Dim fp4 As New FontPropMM(fd, 4.0) : fp4.bBold = True
        Dim fp6 As New FontPropMM(fd, 2.0) : fp6.bBold = True
        Dim pp As New PenPropMM(r, 0.2, Color.Black)
        Dim pp1 As New PenPropMM(r, 0.4, Color.Black)
        Dim row, linha As Integer
        Dim ws_linhas As String
        ws_linhas = "------------------------------------------------------------------------------------------------------------------------------------------------------------------"
        Dim fp24 As FontProp = New FontPropMM(fd1, 1.4)
        Dim fp25 As FontProp = New FontPropMM(fd1, 2.5)
        Dim fp32 As FontProp = New FontPropMM(fd1, 3.2)
        Dim fd2 As New FontDef(r, "c39hrp36dltt")
        Dim fd7 As New FontDef(r, FontDef.StandardFont.Courier)
        Dim fpt As FontProp = New FontPropMM(fd7, 5.0)
        Dim lp As String
        lp = 10
        Dim bcode As Barcode = New Barcode()

        Dim imagem As Bitmap

        Dim imagem1 As Bitmap

        Dim bType As TYPE = TYPE.UNSPECIFIED
        Dim contador, pagina As Integer
        pagina = 0
        row = 41
        ' The logo is drawn only if the image file exists.
        If Dir(App_Path() & "\Imagens\Logo.jpg") <> "" Then
            Dim Logo As String
            Logo = App_Path() & "\Imagens\Logo.jpg"
            pag.AddCB_MM(30, 20, New RepImageMM(Logo, 50, 20))
        End If
        Empresas = Oempresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        'Cabeçalho do relatório
        row = 10
        Dim l, l1 As String
        pag.AddCB_MM(5, New RepString(fp4, Empresas.Empresa))
        l = Trim(Empresas.Endereço) & "," & Trim(Empresas.Numero) & " - " & Trim(Empresas.Bairro) & " - " & Trim(Empresas.Cidade) & " - " & Trim(Empresas.Estado) & " CEP:" & Trim(Empresas.Cep)
        pag.AddCB_MM(9, New RepString(fp, l))
        l1 = "Fone: " & Trim(Empresas.Fone)
        If Not IsDBNull(Empresas.EndEntrega) Then
            pag.AddCB_MM(12, New RepString(fp, " e-mail: " & Trim(Empresas.EndEntrega)))
        End If
        pag.AddLT_MM(190, row, New RepString(fp, TimeOfDay))
        pag.AddLT_MM(190, row + 5, New RepString(fp, Today))


        ' The header ends at row 27 (10+10+2+1+3+1). Each product line then uses 4 mm.
        row = (row + 10)
        pag.AddCB_MM(100, row, New RepString(fp25, "Filtro consulta de produtos " & TítuloRelatório))
        row = (row + 2)
        pag.AddLT_MM(5, row, New RepLineMM(pp, 200, 0))
        row = (row + 1)
        pag.AddLT_MM(5, row, New RepString(fp, "Código   Referência                          Descrição                                                                                                                                            Preço                 Estoque"))
        row = (row + 3)
        pag.AddLT_MM(5, row, New RepLineMM(pp, 200, 0))
        row = (row + 1)
        linha = 0
        While rs.Read

            ' Fields are read by the aliases that both search queries define. The reference is cut
            ' to its first 20 characters.
            pag.AddLT_MM(5, row, New RepString(fp, rs("código") & Space(5) & Mid(rs("referência"), 1, 20)))
            pag.AddLT_MM(60, row, New RepString(fp, rs("descrição")))
            pag.AddRT_MM(180, row, New RepString(fp, rs("preço")))
            pag.AddRT_MM(200, row, New RepString(fp, rs("estoque")))


            row = (row + 3)
            pag.AddLT_MM(5, row, New RepLineMM(pp, 200, 0))
            row = (row + 1)
            ' Page break once row passes 280. Starting at 27, the 64th product pushes row to 283,
            ' so page one holds 64 lines. Later pages restart at 16, which gives 67 lines each.
            If row > 280 Then
                pag.AddLT_MM(5, 289, New RepLineMM(pp, 200, 0))
                pagina = pagina + 1
                ' The page number is placed at row+9 mm. For example, 283 puts it at 292, where
                ' the final footer also goes.
                row = (row + 3)
                pag.AddCB_MM(197, row + 6, New RepString(fp, "Página. " & pagina))
                pag = New Page(r)

                row = 10
                pag.AddLT_MM(5, row, New RepString(fp, "Código   Referência                          Descrição                                                                                                                                            Preço                 Estoque"))
                row = (row + 3)
                pag.AddLT_MM(5, row, New RepLineMM(pp, 200, 0))
                row = (row + 3)
            End If

        End While

        row = (row + 3)
        pag.AddLT_MM(5, row, New RepLineMM(pp, 200, 0))
        row = (row + 3)
        contador = 25
        If Connection.State = ConnectionState.Open Then Connection.Close()



        ' If the closing line would run past 280, it starts a new page first, with row reset to 6.
        If row > 280 Then
            pag.AddLT_MM(5, 289, New RepLineMM(pp, 200, 0))
            pagina = pagina + 1
            pag.AddCB_MM(197, row + 6, New RepString(fp, "Página. " & pagina))

            pag = New Page(r)
            row = 6
        End If
        pag.AddLT_MM(5, row + 5, New RepLineMM(pp, 200, 0))
        pagina = pagina + 1
        pag.AddCB_MM(197, 292, New RepString(fp, "Página. " & pagina))
        pag.AddCB_MM(18, 292, New RepString(fp, "Pedido: ABA"))
        Try
            ' The file name is the Arquivo field plus ".pdf". Any save or open failure is shown in
            ' a message and does not stop the method.
            r.Save(Arquivo & ".pdf")
            System.Diagnostics.Process.Start(Arquivo & ".pdf")
        Catch
            MsgBox("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try

        Cursor = Cursors.Default
    End Sub


    Private Sub DataGridViewServiços_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewServiços.CellContentClick

    End Sub

    Private Sub DataGridViewServiços_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewServiços.CellDoubleClick

    End Sub


    ''' <summary>
    ''' Checking this box while "list zero" is on undoes the new check, so the first box checked
    ''' wins and the two never combine into an empty result.
    ''' </summary>
    Private Sub CheckNaoListarZero_CheckedChanged(sender As Object, e As EventArgs) Handles CheckNaoListarZero.CheckedChanged
        If CheckListarZero.Checked = True Then
            CheckNaoListarZero.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Mirror of the handler above: this box stays unchecked while "don't list zero" is on.
    ''' </summary>
    Private Sub CheckListarZero_CheckedChanged(sender As Object, e As EventArgs) Handles CheckListarZero.CheckedChanged
        If CheckNaoListarZero.Checked = True Then
            CheckListarZero.Checked = False
        End If

    End Sub


End Class
