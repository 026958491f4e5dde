' Filters the produtos table into DataGridView1, exports the result to Excel, and reopens the last
' workbook saved. Button1 builds a WHERE clause in ws_filtro from a required code or reference
' range plus optional conditions, runs it, and only at the end copies the clause into
' ws_filtrados. Button4 reuses ws_filtrados, so it reflects the last filter that completed, not
' what the controls show now. Button3 and Button4 both go through ExportarPlanilha, which records
' the saved path that Button5 opens. Button2 resets the controls and clears the grid.
Imports System.Data.OleDb

Partial Public Class AlteracaoProdutos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every optional condition is appended with a leading " and ", so the range clause must come
    ''' first to supply the WHERE. The column list then depends on TipoBcoDados, but the aliases
    ''' match in both versions, because the grid formatting below looks columns up by alias.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The code range is used whenever CheckPorCódigo is checked, otherwise the reference
        ' range, and both bounds are required. Single quotes are doubled so typed text stays
        ' inside the literal. For example, codes 10 and 20 give " where estoque_codigo between
        ' '10' and '20'".
        If CheckPorCódigo.Checked Then
            If Trim(txtCodigo1.Text) = "" Or Trim(txtCodigo2.Text) = "" Then
                MsgBox("Favor Selecionar Código Inicial e Final dos Produtos.", MsgBoxStyle.Critical, "Garmevio")
                Exit Sub
            End If
            ws_filtro = " where estoque_codigo between '" & txtCodigo1.Text.Replace("'", "''") & "' and '" & txtCodigo2.Text.Replace("'", "''") & "'"
        Else
            If Trim(txtReferencia1.Text) = "" Or Trim(txtReferencia2.Text) = "" Then
                MsgBox("Favor Selecionar Referência Inicial e Final dos Produtos.", MsgBoxStyle.Critical, "Garmevio")
                Exit Sub
            End If
            ws_filtro = " where estoque_referência between '" & txtReferencia1.Text.Replace("'", "''") & "' and '" & txtReferencia2.Text.Replace("'", "''") & "'"
        End If

        ' Wrapping the text in % makes a substring match: "CAB" becomes like '%CAB%'. The
        ' exclusion filter below works the same way with not like.
        If TxtFiltroDescrição.Text.Trim <> "" Then ws_filtro = ws_filtro & " and estoque_descrição like '%" & TxtFiltroDescrição.Text.Trim.Replace("'", "''") & "%' "

        If TxtFiltroNãoDescrição.Text.Trim <> "" Then ws_filtro = ws_filtro & " and estoque_descrição not like '%" & TxtFiltroNãoDescrição.Text.Trim.Replace("'", "''") & "%' "

        ' ws_codigocombo is read right after VerificarCombos with the table, typed text,
        ' description column and code column, so the value appended is whatever that call leaves
        ' there. It is appended unquoted.
        If txtLinha.Text <> "" Then
            VerificarCombos("linha", txtLinha.Text, "linha_descricao", "linha_codigo")
            ws_filtro = ws_filtro & " and estoque_linha=" & ws_codigocombo
        End If
        If txtSetor.Text <> "" Then
            VerificarCombos("setor", txtSetor.Text, "setor_descricao", "setor_codigo")
            ws_filtro = ws_filtro & " and estoque_setor=" & ws_codigocombo
        End If
        If txtMarca.Text <> "" Then
            VerificarCombos("marca", txtMarca.Text, "marca", "código")
            ws_filtro = ws_filtro & " and estoque_marca=" & ws_codigocombo
        End If


        ' At most one extra field condition is added, chosen by the text of ComboCampos.
        ' ComboSinal.Text is pasted in as the SQL operator exactly as it stands, so it must hold a
        ' comparison such as "=" or ">". "Ativo" ignores both the sign and TxtCampo, and
        ' "Unidade", "Código Barras" and "CST Pis/Cofins" always compare with "=".
        If ComboCampos.SelectedIndex <> -1 Then
            Select Case ComboCampos.Text.Trim
                Case "Ativo" : ws_filtro = ws_filtro & " and  estoque_ativo=1 "
                Case "CEST" : ws_filtro = ws_filtro & " and  cest" & ComboSinal.Text & "'" & TxtCampo.Text.Trim.Replace("'", "''") & "' "
                Case "CST" : ws_filtro = ws_filtro & " and  sittributária" & ComboSinal.Text & "'" & TxtCampo.Text.Trim.Replace("'", "''") & "' "
                Case "ECF" : ws_filtro = ws_filtro & " and  cfop " & ComboSinal.Text & "'" & TxtCampo.Text.Trim.Replace("'", "''") & "' "
                ' Val reads only the leading number: "5 un" gives 5 and "abc" gives 0, so bad
                ' input silently becomes a comparison with 0.
                Case "Estoque Mínimo" : ws_filtro = ws_filtro & "  and  estoque_minimo" & ComboSinal.Text & Val(TxtCampo.Text.Trim) & " "
                Case "NCM" : ws_filtro = ws_filtro & " and  NCM" & ComboSinal.Text & "'" & TxtCampo.Text.Trim.Replace("'", "''") & "' "
                ' The opening parenthesis lets rows with a null pacote pass as well. For example,
                ' "=" and "3" give " and (pacote=3 or pacote is null)".
                Case "Pacote" : ws_filtro = ws_filtro & " and  (pacote" & ComboSinal.Text & Val(TxtCampo.Text.Trim) & " " : ws_filtro = ws_filtro & " or  pacote is null) "
                ' An empty box is written back as 0, so the user sees the value that was used. The
                ' comma becomes a dot because Val only reads a dot as the decimal point. Str then
                ' gives dot-formatted text with a leading space, for example "12,50" becomes
                ' "12.50", then 12.5, then " 12.5".
                Case "Preço a Vista"
                    If TxtCampo.Text.Trim = "" Then
                        TxtCampo.Text = 0
                    End If
                    ws_filtro = ws_filtro & " and  estoque_avista" & ComboSinal.Text & Str(Val(TxtCampo.Text.Trim.Replace(",", "."))) & " "
                Case "Preço Tabela"
                    If TxtCampo.Text.Trim = "" Then
                        TxtCampo.Text = 0
                    End If
                    ws_filtro = ws_filtro & " and  estoque_tabela" & ComboSinal.Text & Str(Val(TxtCampo.Text.Trim.Replace(",", "."))) & " "
                Case "Preço Promoção"
                    If TxtCampo.Text.Trim = "" Then
                        TxtCampo.Text = 0
                    End If
                    ws_filtro = ws_filtro & " and  estoque_promocao" & ComboSinal.Text & Str(Val(TxtCampo.Text.Trim.Replace(",", "."))) & " "
                Case "Preço Atacado"
                    If TxtCampo.Text.Trim = "" Then
                        TxtCampo.Text = 0
                    End If
                    ws_filtro = ws_filtro & " and  estoque_desconto" & ComboSinal.Text & Str(Val(TxtCampo.Text.Trim.Replace(",", "."))) & " "
                Case "Preço Site"
                    If TxtCampo.Text.Trim = "" Then
                        TxtCampo.Text = 0
                    End If
                    ws_filtro = ws_filtro & " and  preçosite" & ComboSinal.Text & Str(Val(TxtCampo.Text.Trim.Replace(",", "."))) & " "
                Case "Qtde Atacado"
                    If TxtCampo.Text.Trim = "" Then
                        TxtCampo.Text = 0
                    End If
                    ' The quantity passes through Val but is still quoted in the SQL, unlike the
                    ' price cases.
                    ws_filtro = ws_filtro & " and  estoque_ultqte" & ComboSinal.Text & "'" & Val(TxtCampo.Text.Trim) & "' "
                Case "Unidade" : ws_filtro = ws_filtro & " and  estoque_unidade='" & TxtCampo.Text.Trim.Replace("'", "''") & "' "
                Case "Código Barras" : ws_filtro = ws_filtro & " and  estoque_codbarras='" & TxtCampo.Text.Trim.Replace("'", "''") & "' "
                Case "CST Pis/Cofins" : ws_filtro = ws_filtro & " and  cstPis ='" & TxtCampo.Text.Trim.Replace("'", "''") & "' "
                ' The condition is added only when IsDate accepts the text. An unreadable date
                ' adds nothing, and the filter runs without it.
                Case "Data Alteração" : If IsDate(TxtCampo.Text.Trim) Then ws_filtro = ws_filtro & " and  estoque_cadastro " & ComboSinal.Text & "'" & ConverteDataSQL(TxtCampo.Text.Trim) & "' "
                Case "Ultimo Custo"
                    If TxtCampo.Text.Trim = "" Then
                        TxtCampo.Text = 0
                    End If
                    ' The cost is not passed through Val: the text keeps whatever it holds apart
                    ' from the comma-to-dot change, and it is quoted. For example, "3,75" becomes
                    ' '3.75'.
                    ws_filtro = ws_filtro & " and  estoque_ultcusto" & ComboSinal.Text & "'" & TxtCampo.Text.Trim.Replace(",", ".").Replace("'", "''") & "' "
            End Select
        End If

        Cursor = Cursors.WaitCursor

        ' A new connection is made on each run; Fill opens it for the query and closes it again.
        Conexao = New OleDbConnection(ConnectionString)

        ' The SQL branch converts prices and taxes to decimal(10,2) so the grid shows two
        ' decimals. The other branch selects the raw values under the same aliases.
        If TipoBcoDados = "SQL" Then
            MySql = " select estoque_codigo as Código,estoque_referência as Referência,estoque_descrição as Descrição,estoque_unidade as UN, "
            MySql = MySql & " sittributária as CST,NCM,estoque_minimo as Minimo,estoque_icms as ICMS,cfop as ECF,Pacote,estoque_ativo as Ativo,estoque_linha as linha,"
            MySql = MySql & " estoque_setor as setor,estoque_marca as marca,estoque_local as Localização,convert(decimal(10,2),estoque_avista) as Avista, convert(decimal(10,2),estoque_tabela) as Tabela,"
            MySql = MySql & " convert(decimal(10,2),estoque_promocao) as Promocao,estoque_pesoliq as Peso,CSTPis,CSTCofins,CEST,estoque_codbarras,convert(decimal(10,2),Tributo) as Tributo,convert(decimal(10,2),TributoST) as TributoST,convert(decimal(10,2),PreçoSite) as PreçoSite "
            MySql = MySql & " ,estoque_margem,estoque_margem2,estoque_margem3 "
            ' estoque_ultcusto is selected only when this setting is "S". The same test guards its
            ' column alignment further down, since the column is absent otherwise.
            If Fu_le_Meuini("Produtos", "AtualizarCusto", 3).Trim.ToUpper = "S" Then
                MySql = MySql & " ,estoque_ultcusto "
            End If
            MySql = MySql & "From produtos " & ws_filtro
        Else
            MySql = " Select estoque_codigo As Código,estoque_referência As Referência,estoque_descrição As Descrição,estoque_unidade As UN, "
            MySql = MySql & " sittributária As CST,NCM As NCM,estoque_minimo As Minimo,estoque_icms As ICMS,cfop As ECF,Pacote As Pacote,estoque_ativo As Ativo,estoque_linha As linha,"
            MySql = MySql & " estoque_setor As setor,estoque_marca As marca,estoque_local As Localização,estoque_avista As Avista, estoque_tabela As Tabela,"
            MySql = MySql & " estoque_promocao As Promocao,estoque_pesoliq As Peso,CSTPis,CSTCofins,CEST,estoque_codbarras As estoque_codBarras,Tributo As Tributo,TributoST As TributoST,PreçoSite "
            MySql = MySql & " ,estoque_margem,estoque_margem2,estoque_margem3 "
            If Fu_le_Meuini("Produtos", "AtualizarCusto", 3).Trim.ToUpper = "S" Then
                MySql = MySql & " ,estoque_ultcusto "
            End If
            MySql = MySql & "From produtos " & ws_filtro
        End If
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        da.Fill(ds, "produtos")
        DataGridView1.DataSource = ds.Tables("produtos")

        Dim row As DataGridViewRow = DataGridView1.RowTemplate
        row.Height = 30
        row.MinimumHeight = 30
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

        ' Columns are found by the SQL aliases. Renaming an alias in either query leaves these
        ' lookups returning Nothing, and the width or alignment call fails.
        DataGridView1.Columns("Código").Width = 50
        DataGridView1.Columns("Referência").Width = 100
        DataGridView1.Columns("Descrição").Width = 350
        DataGridView1.Columns("UN").Width = 30
        DataGridView1.Columns("CST").Width = 30
        DataGridView1.Columns("NCM").Width = 60
        DataGridView1.Columns("Minimo").Width = 50
        DataGridView1.Columns("ICMS").Width = 50
        DataGridView1.Columns("ECF").Width = 50
        DataGridView1.Columns("Pacote").Width = 50
        DataGridView1.Columns("Ativo").Width = 50

        DataGridView1.Columns("ICMS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("Minimo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("ICMS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("Tributo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        DataGridView1.Columns("TributoST").DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        DataGridView1.Columns("Avista").DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        DataGridView1.Columns("Tabela").DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        DataGridView1.Columns("Promocao").DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        DataGridView1.Columns("PreçoSite").DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        DataGridView1.Columns("estoque_margem").DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        DataGridView1.Columns("estoque_margem2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        DataGridView1.Columns("estoque_margem3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        If Fu_le_Meuini("Produtos", "AtualizarCusto", 3).Trim.ToUpper = "S" Then
            DataGridView1.Columns("estoque_ultcusto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        End If

        Conexao = Nothing
        Label1.Text = DataGridView1.Rows.Count & " Registros Filtrados."

        ' btProcessar is enabled only while the filter returned rows.
        If DataGridView1.Rows.Count > 0 Then
            btProcessar.Enabled = True
        Else
            btProcessar.Enabled = False
        End If

        Cursor = Cursors.Default
        ' ws_filtrados is updated only here, after Fill succeeded. If the query throws, Button4
        ' keeps using the previous filter.
        ws_filtrados = ws_filtro

        DataGridView1.Focus()

    End Sub


    ''' <summary>
    ''' btLimpar is clicked first, then the filter controls are emptied and the grid unbound.
    ''' ComboSinal goes back to "=", so the next field condition defaults to equality.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        btLimpar.PerformClick()
        TxtFiltroDescrição.Text = ""

        txtCodigo1.Text = ""
        txtCodigo2.Text = ""

        txtReferencia1.Text = ""
        txtReferencia2.Text = ""

        txtLinha.SelectedIndex = -1
        txtSetor.SelectedIndex = -1
        txtMarca.SelectedIndex = -1

        ComboCampos.SelectedIndex = -1
        TxtCampo.Text = ""
        DataGridView1.DataSource = Nothing
        txtLinha.SelectedIndex = -1
        txtSetor.SelectedIndex = -1
        txtMarca.SelectedIndex = -1
        txtPeso.Text = ""
        CheckPeso.Checked = False

        ComboSinal.Text = "="


        CheckCSTPIS.Checked = False
        CheckCSTCOFINS.Checked = False
        CheckCSTIPI.Checked = False

        CheckPorReferencia.Checked = True
        CheckPorCódigo.Checked = True


    End Sub

    ' The workbook last written by Button3 or Button4, which Button5 opens.
    Private PlanilhaExportada As String

    ''' <summary>
    ''' The products the filter put in DataGridView1, with the grid's columns.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        ExportarPlanilha(CType(DataGridView1.DataSource, DataTable), "Produtos")
    End Sub

    ''' <summary>
    ''' The same products (ws_filtrados, the filter Button1 last ran) with their stock, computed as
    ''' VerificarEstoqueMinimo does.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        ' A fresh table is filled rather than the grid's, because the stock expression is not
        ' among the grid's columns. The grid check only ensures a filter has produced rows at some
        ' point.
        Dim tabela As New DataTable()
        ' Stock is computed per row; for example, anterior 10, entradas 5 and saídas 3 give 12. A
        ' null in any of the three makes the result null under SQL arithmetic.
        MySql = " select estoque_codigo as Código,estoque_referência as Referência,estoque_descrição as Descrição,estoque_unidade as UN,estoque_anterior+entradas-saídas as Estoque from produtos " & ws_filtrados
        da = New OleDbDataAdapter(MySql, New OleDbConnection(ConnectionString))
        da.Fill(tabela)
        ExportarPlanilha(tabela, "Estoque")
    End Sub

    ''' <summary>
    ''' Writes the table through Excel (late bound, as 056's FichaFinanceira exports its grid): the
    ''' column names in row 1, then one row a product, saved in arquivos as nome-date-time.xlsx.
    ''' </summary>
    Private Sub ExportarPlanilha(tabela As DataTable, nome As String)
        Cursor = Cursors.WaitCursor
        ' Excel is reached through CreateObject, so the calls are resolved at run time and need
        ' Excel installed on the machine.
        Dim ExcelApp = CreateObject("Excel.Application")
        ExcelApp.Workbooks.Add()
        Dim ws = ExcelApp.ActiveWorkbook.ActiveSheet
        ' Column c goes to sheet column c + 1, and its header fills row 1. Data row l goes to
        ' sheet row l + 2, right below the header. Cells are written one at a time, column by
        ' column.
        For c As Integer = 0 To tabela.Columns.Count - 1
            ws.Cells(1, c + 1).Value = tabela.Columns(c).ColumnName
            For l As Integer = 0 To tabela.Rows.Count - 1
                ws.Cells(l + 2, c + 1).Value = tabela.Rows(l)(c)
            Next
        Next
        If Not IO.Directory.Exists(App_Path() & "\arquivos") Then
            IO.Directory.CreateDirectory(App_Path() & "\arquivos")
        End If
        ' Slashes are replaced in the date and colons removed from the time because neither can
        ' appear in a file name. The date and time also keep exports from overwriting each other.
        Dim Arquivo As String = App_Path() & "\arquivos\" & nome & "-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"
        Try
            ws.Columns.AutoFit()
            ws.SaveAs(Arquivo)
            ExcelApp.ActiveWorkbook.Close()
            ' PlanilhaExportada is set only after SaveAs and Close succeed, so a failed export
            ' leaves Button5 pointing at the previous workbook.
            PlanilhaExportada = Arquivo
            MsgBox("Operação concluída.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the workbook last exported with the program the system links to it.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Before any export the path is Nothing, and File.Exists returns False, so the message is
        ' shown. Process.Start with a file path opens it in the program associated with .xlsx.
        If IO.File.Exists(PlanilhaExportada) Then
            Process.Start(PlanilhaExportada)
        Else
            MsgBox("Planilha não encontrada.", MsgBoxStyle.Information)
        End If
    End Sub

End Class
