' Product search window: on load it fills three filter dropdowns from lookup tables, and on search
' it builds a WHERE clause from those dropdowns, the search text and the check boxes, then shows
' matching stock rows in a grid. Dropdown text is turned into a numeric code by VerificarCombos,
' which returns it through the shared ws_CodigoCombo before each filter clause is appended.
' Free-text filters use positional OleDb parameters, collected in a list in the same order as
' their placeholders. Picking a row writes its code into a text box on the form chosen by Tela,
' sends Enter keystrokes and closes this window. The connection, command, reader and query-text
' variables are shared and declared outside this class.
Imports System.Data.OleDb
Public Class procuraprodutos
    ''' <summary>
    ''' When the form receives F5, it acts like the clear button.
    ''' </summary>
    Private Sub procuraprodutos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then btLimpar.PerformClick()
    End Sub

    ''' <summary>
    ''' Fills each filter dropdown with one column of its lookup table; the column name passed must
    ''' be a field returned by that select.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EncheCombo(txtLinha, "select * from linha", "Linha_descricao")
        EncheCombo(txtSetor, "select * from setor", "setor_descricao")
        EncheCombo(txtmarca, "select * from marca", "marca")
    End Sub


    ''' <summary>
    ''' WS_Opção is rebuilt from scratch on each click, so filters from an earlier search never
    ''' carry over.
    ''' </summary>
    Private Sub btProcurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProcurar.Click
        Dim Parametros As New List(Of String)

        ' This base condition is always present, so every later piece can start with "and". The
        ' comparison is against the text literal '0'.
        WS_Opção = " where estoque_codigo > '0' "

        If txtLinha.Text <> "" Then
            ' Turns the chosen description into its code through ws_CodigoCombo. The code is
            ' concatenated unquoted, so it is compared as a number.
            VerificarCombos("linha", txtLinha.Text, "linha_descricao", "linha_codigo")
            ws_codlinha = ws_CodigoCombo
            WS_Opção = WS_Opção & " and  estoque_linha=" & ws_codlinha & " "
        End If

        If txtSetor.Text <> "" Then
            VerificarCombos("setor", txtSetor.Text, "setor_descricao", "setor_codigo")
            ws_codsetor = ws_CodigoCombo
            WS_Opção = WS_Opção & " and estoque_setor=" & ws_codsetor & " "
        End If

        If txtmarca.Text <> "" Then
            ' The marca table uses the columns "marca" and "código" for description and code,
            ' unlike the linha and setor lookups.
            VerificarCombos("marca", txtmarca.Text, "marca", "código")
            ws_codmarca = ws_CodigoCombo
            WS_Opção = WS_Opção & " and estoque_marca=" & ws_codmarca & " "
        End If

        ' The plain description search applies only when barcode/reference mode is off. VB's And
        ' evaluates both sides, which does no harm here.
        If Trim(txtProcurarPor.Text) <> "" And Not CheckProcurarREFCodBarras.Checked Then
            WS_Opção = WS_Opção & " and estoque_descrição  like ? "
            Parametros.Add("%" & Trim(txtProcurarPor.Text) & "%")
        End If

        ' Adds its own description match plus a balance test. The balance is formatted with '##0',
        ' so a balance of 0.4 prints as "0" and the row is left out. With an empty search box the
        ' pattern is "%%", which matches any description.
        If CheckNaoListarZero.Checked = True Then
            WS_Opção = WS_Opção & " and estoque_descrição  like ? and format(estoque_anterior+entradas-saídas,'##0') <> '0' "
            Parametros.Add("%" & Trim(txtProcurarPor.Text) & "%")
        End If

        ' The memo search reuses the same search text as the other filters.
        If CheckProcurarOBS.Checked = True Then
            WS_Opção = WS_Opção & "  and  estoque_memo like ? "
            Parametros.Add("%" & Trim(txtProcurarPor.Text) & "%")
        End If

        ' This clause has two placeholders, so the same pattern is added twice, one value for each
        ' ?. For example, "abc" adds "%abc%" twice.
        If CheckProcurarREFCodBarras.Checked = True Then
            WS_Opção = WS_Opção & "  and (estoque_codbarras like ? or estoque_referência like ?)"
            Parametros.Add("%" & Trim(txtProcurarPor.Text) & "%")
            Parametros.Add("%" & Trim(txtProcurarPor.Text) & "%")
        End If


        Conexao = New OleDbConnection(ConnectionString)
        ' The column order fixes the indexes 0 to 9 used for the widths below, and it makes
        ' Cells(0) the product code read by the selection handlers. Estoque is computed as
        ' estoque_anterior + entradas - saídas.
        MySql = "SELECT estoque_codigo As [Código], estoque_descrição As [Descrição],format(estoque_tabela,'##0.00') As [Valor] ,estoque_anterior+entradas-saídas As [Estoque], estoque_referência As[Referência], estoque_local As [Local], estoque_linha As [Linha], estoque_setor As [Setor], estoque_marca As [Marca], estoque_memo as [Obs] FROM produtos " & WS_Opção
        da = New OleDbDataAdapter(MySql, Conexao)
        ' OleDb matches ? by position, not by name, so the values must be in the same order as the
        ' clauses that were appended.
        For Each Valor As String In Parametros
            da.SelectCommand.Parameters.AddWithValue("?", Valor)
        Next
        ds = New DataSet()
        ' Fill opens and closes the connection itself, so no explicit Open is needed. Each search
        ' binds a new DataSet.
        da.Fill(ds, "produtos")
        DataGridViewProcuraProduto.DataSource = ds.Tables("produtos")

        With DataGridViewProcuraProduto.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With

        DataGridViewProcuraProduto.GridColor = Color.Red
        DataGridViewProcuraProduto.CellBorderStyle = DataGridViewCellBorderStyle.None

        DataGridViewProcuraProduto.BackgroundColor = Color.LightGray 'color
        DataGridViewProcuraProduto.DefaultCellStyle.SelectionBackColor = Color.Green 'Cor da linha que foi selecionada
        DataGridViewProcuraProduto.DefaultCellStyle.SelectionForeColor = Color.Yellow 'Cor da letra da linha que foi selecionada
        DataGridViewProcuraProduto.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewProcuraProduto.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewProcuraProduto.AllowUserToResizeColumns = False
        DataGridViewProcuraProduto.RowsDefaultCellStyle.BackColor = Color.Bisque 'Cor de fundo das linhas normais
        DataGridViewProcuraProduto.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige 'Cor de fundo das linhas alternativas

        ' Widths and alignments are set by position, so they must follow the SELECT list above.
        DataGridViewProcuraProduto.Columns(0).Width = 50
        DataGridViewProcuraProduto.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewProcuraProduto.Columns(1).Width = 348
        DataGridViewProcuraProduto.Columns(2).Width = 50
        DataGridViewProcuraProduto.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewProcuraProduto.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewProcuraProduto.Columns(3).Width = 60
        DataGridViewProcuraProduto.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewProcuraProduto.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewProcuraProduto.Columns(4).Width = 70
        DataGridViewProcuraProduto.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewProcuraProduto.Columns(5).Width = 50
        DataGridViewProcuraProduto.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewProcuraProduto.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewProcuraProduto.Columns(6).Width = 50
        DataGridViewProcuraProduto.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewProcuraProduto.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewProcuraProduto.Columns(7).Width = 50
        DataGridViewProcuraProduto.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewProcuraProduto.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewProcuraProduto.Columns(8).Width = 60
        DataGridViewProcuraProduto.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewProcuraProduto.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewProcuraProduto.Columns(9).Width = 90
        DataGridViewProcuraProduto.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewProcuraProduto.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter


        ' Only the reference is dropped here, because the adapter already closed the connection
        ' after Fill.
        Conexao = Nothing
        DataGridViewProcuraProduto.Focus()

    End Sub

    ''' <summary>
    ''' Enter in the search box is marked handled and runs the search. The inner check repeats the
    ''' outer one.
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

    ''' <summary>
    ''' Clears the grid, the three dropdowns and the search text. The check boxes keep their state.
    ''' </summary>
    Private Sub btLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimpar.Click
        DataGridViewProcuraProduto.DataSource = Nothing
        txtLinha.Text = ""
        txtSetor.Text = ""
        txtmarca.Text = ""
        txtProcurarPor.Text = ""
        txtProcurarPor.Focus()

    End Sub

    ''' <summary>
    ''' Adds an empty entry first so the user can leave a filter blank, which the search treats as
    ''' no filter. Items are appended, so calling this twice on the same combo would list every
    ''' value twice.
    ''' </summary>
    Private Sub EncheCombo(ByVal NomeCombo As ComboBox, ByVal Sql As String, ByVal NomeCampo As String)
        NomeCombo.Items.Add("")
        Conexao = New OleDbConnection(ConnectionString)
        MySql = Sql
        Cmd = New OleDbCommand(MySql, Conexao)
        Try
            Cmd.Connection.Open()
            mydrcombo = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Reading the first row and then looping reads every row. An empty table leaves only
            ' the blank entry.
            If mydrcombo.Read() Then
                NomeCombo.Items.Add(mydrcombo(NomeCampo))
                Do While mydrcombo.Read() = True
                    NomeCombo.Items.Add(mydrcombo(NomeCampo))
                Loop
            End If
        Catch ex As Exception
            ' On failure the combo keeps any rows added before the error, and Finally still closes
            ' the connection.
            MsgBox("Erro Durante Leitura da Tabela " & NomeCampo & ".", MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up Chave in column campo of table Nome and returns column CódigoRetorno through
    ''' ws_CodigoCombo. The table and column names are concatenated into the SQL, while the key is
    ''' passed as a parameter.
    ''' </summary>
    Private Sub VerificarCombos(ByVal Nome As String, ByVal Chave As String, ByVal campo As String, ByVal CódigoRetorno As String)

        Conexao = New OleDbConnection(ConnectionString)
        MySql = " select * from " & Nome & " where " & campo & "=?;"
        Cmd = New OleDbCommand(MySql, Conexao)
        Cmd.Parameters.AddWithValue("?", Chave)
        Try
            Cmd.Connection.Open()
            MyDR = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read() Then
                ws_CodigoCombo = MyDR(CódigoRetorno)
            Else
                ' When no row matches the typed text, it falls back to the highest existing code
                ' plus one. For example, a max of 12 gives ws_CodigoCombo = 13. The first
                ' connection is closed before a new one is opened.
                Conexao.Close()
                Conexao = New OleDbConnection(ConnectionString)
                MySql = " select max(" & CódigoRetorno & ") as [CodigoMax] from " & Nome
                Cmd = New OleDbCommand(MySql, Conexao)
                Cmd.Connection.Open()
                MyDR = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read() Then
                    ws_CodigoCombo = MyDR("CodigoMax") + 1
                End If
            End If
            Conexao.Close()
        Catch ex As Exception
            ' On any error this message is shown and ws_CodigoCombo keeps its previous value,
            ' which the caller still appends to the filter.
            MsgBox("Erro Durante Leitura da Tabela: " & Nome, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Sub


    ''' <summary>
    ''' Tela picks the form that receives the code. This handler reads the selected row and sends
    ''' Enter twice; any other Tela value just closes the window.
    ''' </summary>
    Private Sub DataGridViewProcuraProduto_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellContentDoubleClick
        Select Case Tela
            Case "Principal"
                FrmAjuste.txtCodigo.Enabled = True
                FrmAjuste.txtCodigo.Text = DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value
                SendKeys.Send("{ENTER}")
                SendKeys.Send("{ENTER}")
                FrmAjuste.txtCodigo.Select()

            Case "Período"
                periodo.txtcodigoperiodo.Enabled = True
                periodo.txtcodigoperiodo.Text = DataGridViewProcuraProduto.CurrentRow.Cells(0).Value
                SendKeys.Send("{ENTER}")
                SendKeys.Send("{ENTER}")
                periodo.txtcodigoperiodo.Select()
            Case Else
        End Select
        Me.Close()
    End Sub

    Private Sub txtLinha_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLinha.SelectedIndexChanged

    End Sub

    Private Sub txtSetor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSetor.SelectedIndexChanged

    End Sub

    Private Sub txtmarca_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmarca.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Does nothing on an empty grid. Otherwise it reads CurrentRow, focuses the target box before
    ''' and after setting its text, and sends a single Enter.
    ''' </summary>
    Private Sub DataGridViewProcuraProduto_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridViewProcuraProduto.DoubleClick
        If Me.DataGridViewProcuraProduto.RowCount = 0 Then
            Exit Sub
        End If

        Select Case Tela
            Case "Principal"
                FrmAjuste.txtCodigo.Enabled = True
                FrmAjuste.txtCodigo.Focus()
                FrmAjuste.txtCodigo.Text = DataGridViewProcuraProduto.CurrentRow.Cells(0).Value
                FrmAjuste.txtCodigo.Focus()
                SendKeys.Send("{ENTER}")

            Case "Período"
                periodo.txtcodigoperiodo.Enabled = True
                periodo.txtcodigoperiodo.Focus()
                periodo.txtcodigoperiodo.Text = DataGridViewProcuraProduto.CurrentRow.Cells(0).Value
                periodo.txtcodigoperiodo.Focus()
                SendKeys.Send("{ENTER}")
            Case Else
        End Select
        Me.Close()

    End Sub


    ''' <summary>
    ''' Any character key, not only Enter, passes the current row's code to the calling form and
    ''' closes the window.
    ''' </summary>
    Private Sub DataGridViewProcuraProduto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridViewProcuraProduto.KeyPress

        If Me.DataGridViewProcuraProduto.RowCount = 0 Then
            Exit Sub
        End If

        Select Case Tela
            Case "Principal"
                FrmAjuste.txtCodigo.Enabled = True
                FrmAjuste.txtCodigo.Focus()
                FrmAjuste.txtCodigo.Text = DataGridViewProcuraProduto.CurrentRow.Cells(0).Value
                FrmAjuste.txtCodigo.Focus()
                SendKeys.Send("{ENTER}")

            Case "Período"
                periodo.txtcodigoperiodo.Enabled = True
                periodo.txtcodigoperiodo.Focus()
                periodo.txtcodigoperiodo.Text = DataGridViewProcuraProduto.CurrentRow.Cells(0).Value
                periodo.txtcodigoperiodo.Focus()
                SendKeys.Send("{ENTER}")
            Case Else

        End Select
        Me.Close()
    End Sub
End Class
