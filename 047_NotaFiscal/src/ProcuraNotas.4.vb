' Searches invoices (fatura joined to clientes) for display in a grid, and sends the rows the user
' selects off for processing. The search handler builds one SQL string in either of two dialects
' chosen by TipoBcoDados. It then adds, in order, a number range, a model filter, a status filter
' and a search criterion, fills a DataSet and styles the grid. Grid columns are sized partly by
' position, so the SELECT column order matters. The send handler processes each selected note,
' writes the results into its row and then re-runs the search through btProcurar.PerformClick.
' State is shared through form-level variables such as MySql, ws_nota and fatura.
Imports System.Data.OleDb   'para usar funções OleDb
Imports NotaFiscal.Model
Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pieces are appended to MySql in a fixed order: SELECT/FROM/WHERE, number range, model,
    ''' status, then the criterion with its ORDER BY. Every later piece starts with "and", so it
    ''' relies on the WHERE clause opened here.
    ''' </summary>
    Private Sub btProcurar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btProcurar.Click
        Dim filtroParametro As Object = Nothing
        Cursor = Cursors.WaitCursor
        ' The "SQL" branch formats the date with convert(char,Emissão,103) and compares dates as
        ' quoted strings. The other branch uses format() and #...# date literals.
        If TipoBcoDados = "SQL" Then
            If Filtrar.Text = "Inutilizadas" Then
                MySql = "select   Número, convert(char,Emissão,103) as Emissão   ,natureza,chave,format(Totalnota,'0.00') as [Total Nota] from fatura where  natureza ='INUTIL.' "
            Else
                MySql = "select   Número, " _
                        & " convert(char,Emissão,103) as Emissão ," _
                        & "clientes.codigocliente as Cliente, " _
                        & "Clientes.razaosocial as [Nome] ,Estado as UF,"
                ' Model 55 adds the Natureza description column and its join, shifting later
                ' columns by one. With 55, column 5 is descrição and Total Nota is 6; for any
                ' other model, Total Nota is column 5.
                If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
                    MySql = MySql & " Natureza.descrição, "
                End If
                MySql = MySql & " Format(Totalnota,'0.00') as [Total Nota],"

                MySql = MySql & " flag as [Situação], Pedido,chave,Recibo,status,Motivo,Protocolo, Vendedor, Tipo,Transportadora, clientes.cgccpf as [CNPJ/CPF] ,GNRE,Obs "
                MySql = MySql & " From fatura, clientes "
                If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
                    MySql = MySql & ",Natureza "
                End If
                ' Comma join plus this equality acts as an inner join, so invoices whose cliente
                ' has no matching client row are not returned.
                MySql = MySql & " Where fatura.cliente = clientes.codigocliente   "
                If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
                    MySql = MySql & " And fatura.Natureza = Natureza.código "

                End If
            End If
        ElseIf Filtrar.Text = "Inutilizadas" Then
            MySql = "Select   Número, format(Emissão,'dd/MM/yyyy') as [Emissão] ,natureza,chave,format(Totalnota,'0.00') as [Total Nota] from fatura where  natureza ='INUTIL.' "
        Else
            MySql = "select   Número, format(Emissão,'dd/MM/yyyy') as [Emissão]," _
                        & "clientes.codigocliente as Cliente, " _
                        & "Clientes.razaosocial as [Nome] ,Estado as UF, "
            If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
                MySql = MySql & " Natureza.descrição, "
            End If
            MySql = MySql & " format(Totalnota,'0.00') as [Total Nota],"

            MySql = MySql & " flag as [Situação], Pedido,chave,Recibo,status,Motivo,Protocolo, Vendedor, Tipo,Transportadora, clientes.cgccpf as [CNPJ/CPF],GNRE ,Obs "
            MySql = MySql & " From fatura, clientes "
            If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
                MySql = MySql & ",Natureza "
            End If
            MySql = MySql & " Where fatura.cliente = clientes.codigocliente   "
            If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
                MySql = MySql & " And fatura.Natureza = Natureza.código "

            End If
        End If
        ' The typed number is converted through ws_NúmeroDaNota and written back padded to eight
        ' digits, e.g. 123 becomes 00000123. The comparison is between quoted strings, so the
        ' padding keeps text order equal to numeric order.
        If Trim(NotaInicial.Text) <> "" Then
            ws_NúmeroDaNota = NotaInicial.Text
            NotaInicial.Text = ws_NúmeroDaNota.ToString("00000000")
            MySql = MySql & " And número>='" & NotaInicial.Text & "' "
        End If
        If Trim(NotaFinal.Text) <> "" Then
            ws_NúmeroDaNota = NotaFinal.Text
            NotaFinal.Text = ws_NúmeroDaNota.ToString("00000000")
            MySql = MySql & " and número<='" & NotaFinal.Text & "' "
        End If
        ' Model filters differ by dialect. For 55, the SQL side requires the number to start with
        ' "00", while the other side excludes natureza 'NFC-e'. Model 65 selects 'NFC-e' on both,
        ' and 20 requires the number prefix "20" on both.
        If TipoBcoDados = "SQL" Then
            If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
                MySql = MySql & " and substring(número,1,2) ='00' "
            ElseIf Mid(ComboModeloNFe.Text, 1, 2) = "65" Then
                MySql = MySql & " and fatura.natureza = 'NFC-e' "
            ElseIf Mid(ComboModeloNFe.Text, 1, 2) = "20" Then
                MySql = MySql & " and substring(número,1,2) = '20' "
            End If
        Else
            If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
                MySql = MySql & " and natureza <> 'NFC-e' "
            ElseIf Mid(ComboModeloNFe.Text, 1, 2) = "65" Then
                MySql = MySql & " and natureza = 'NFC-e' "
            ElseIf Mid(ComboModeloNFe.Text, 1, 2) = "20" Then
                MySql = MySql & " and mid(número,1,2) = '20' "
            End If
        End If

        ' Status values are compared as text. For "Rejeitadas", '539' > '200' passes, while '100'
        ' does not. "Inutilizadas" and "Todas" add no condition.
        Select Case Filtrar.Text
            Case "Canceladas"
                MySql = MySql & " and flag='C' "
            Case "Autorizadas"
                MySql = MySql & " and status='100' "
            Case "Rejeitadas"
                MySql = MySql & " and status > '200' "
            Case "Em Aberto"
                MySql = MySql & " and status is null "
            Case "Inutilizadas"
                MySql = MySql & ""
            Case "Todas"
                MySql = MySql & "  "
        End Select
        ' The criterion and its ORDER BY are applied only when at least one number box is empty.
        ' When both bounds are filled, no ORDER BY is added.
        If Filtrar.Text = "Inutilizadas" Then
            MySql = MySql & " order by emissão desc,número desc "
        ElseIf Trim(NotaInicial.Text) = "" Or Trim(NotaFinal.Text) = "" Then
            Select Case ProcurarPor.Text
                Case "Todas"
                    MySql = MySql & " ORDER BY número desc "
                Case "Código Do Cliente"
                    ' Val keeps only a leading numeric part, so "12a" gives 12 and non-numeric
                    ' text gives 0.
                    MySql = MySql & " and cliente =" & Val(Filtro1.Text) & " ORDER BY cliente desc "

                Case "CNPJ/CPF"
                    ' The "%" added on both sides makes LIKE match the typed text anywhere inside
                    ' the field.
                    MySql = MySql & " and cgccpf like ? ORDER BY cgccpf    "
                    filtroParametro = "%" & Trim(Filtro1.Text) & "%"

                Case "Nome do Cliente"
                    MySql = MySql & " and razaosocial like ? ORDER BY razaosocial   "
                    filtroParametro = "%" & Trim(Filtro1.Text) & "%"
                Case "Pedido"
                    MySql = MySql & " and pedido =" & Val(Filtro1.Text) & " ORDER BY pedido  desc "
                Case "Vendedor"
                    MySql = MySql & " and vendedor =" & Val(Filtro1.Text) & " ORDER BY vendedor desc "

                Case "Tipo"
                    MySql = MySql & " and tipo =? ORDER BY tipo desc "
                    filtroParametro = Filtro1.Text
                Case "Estado"
                    MySql = MySql & " and estado=? ORDER BY número desc "
                    filtroParametro = Filtro1.Text
                Case "Valor"
                    MySql = MySql & " and totalnota=? ORDER BY número desc "
                    ' Bound as a number, so it must equal totalnota exactly.
                    filtroParametro = Val(TrocaPontoVirgula(Filtro1.Text))
                    'Data
                Case "Período"
                    ' The SQL side converts the dates with ConverteDataSQL. The other side takes
                    ' characters 4-5 (month), 1-2 (day) and 7-10 (year) of the value's text,
                    ' assuming day/month/year text, to build month/day/year # literals.
                    If TipoBcoDados = "SQL" Then
                        MySql = MySql & " and emissão between '" & ConverteDataSQL(Data1.Value) & "' and '" & ConverteDataSQL(Data2.Value) & "' order by emissão desc,número desc "
                    Else
                        MySql = MySql & " and emissão between #" & Mid(Data1.Value, 4, 2) & "/" & Mid(Data1.Value, 1, 2) & "/" & Mid(Data1.Value, 7, 4) & "# and #" & Mid(Data2.Value, 4, 2) & "/" & Mid(Data2.Value, 1, 2) & "/" & Mid(Data2.Value, 7, 4) & "# order by emissão desc,número desc "
                    End If
                Case Else
                    MySql = MySql & "  order by número desc "

            End Select
        End If
        Conexao = New OleDbConnection(ConnectionString)
        ' Fill opens the connection itself when it is closed and closes it again afterwards, so no
        ' explicit Open is needed here.
        da = New OleDbDataAdapter(MySql, Conexao)
        If filtroParametro IsNot Nothing Then
            ' OleDb binds parameters by position, not name, so "@filtro" is just a label. Each
            ' query built above has at most one "?", so one value is enough.
            da.SelectCommand.Parameters.AddWithValue("@filtro", filtroParametro)
        End If
        ds = New DataSet
        da.Fill(ds, "fatura")

        DataGridViewProcuraProduto.DataSource = ds.Tables("fatura")

        Dim rowTemplate As DataGridViewRow = DataGridViewProcuraProduto.RowTemplate
        rowTemplate.Height = 30
        rowTemplate.MinimumHeight = 30

        ' Change the grid color, the BackColor of the row headers,
        ' and the style of the column headers
        DataGridViewProcuraProduto.GridColor = Color.Red
        DataGridViewProcuraProduto.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewProcuraProduto.BackgroundColor = Color.LightGray

        ' Change the default selection colors
        DataGridViewProcuraProduto.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewProcuraProduto.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewProcuraProduto.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        ' Set selection mode to FullRowSelect
        DataGridViewProcuraProduto.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewProcuraProduto.AllowUserToResizeColumns = False
        ' Create alternating row colors
        DataGridViewProcuraProduto.RowsDefaultCellStyle.BackColor = Color.Bisque

        DataGridViewProcuraProduto.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Index-based widths follow the SELECT order, so for model 55 Columns(5) sizes descrição,
        ' otherwise Total Nota. The named columns (UF, Chave, Recibo and so on) are unaffected by
        ' that shift.
        DataGridViewProcuraProduto.Columns(0).Width = 60
        DataGridViewProcuraProduto.Columns(1).Width = 70
        DataGridViewProcuraProduto.Columns(2).Width = 40
        If Filtrar.Text <> "Inutilizadas" Then
            DataGridViewProcuraProduto.Columns(3).Width = 250
            DataGridViewProcuraProduto.Columns("UF").Width = 30
            DataGridViewProcuraProduto.Columns(5).Width = 100
            DataGridViewProcuraProduto.Columns(6).Width = 80
            DataGridViewProcuraProduto.Columns(7).Width = 60
            DataGridViewProcuraProduto.Columns(8).Width = 50
            DataGridViewProcuraProduto.Columns("Chave").Width = 270
            DataGridViewProcuraProduto.Columns("Recibo").Width = 100
            DataGridViewProcuraProduto.Columns("Status").Width = 40
            DataGridViewProcuraProduto.Columns("Motivo").Width = 160
            DataGridViewProcuraProduto.Columns("Protocolo").Width = 100
            DataGridViewProcuraProduto.Columns(14).Width = 80
            DataGridViewProcuraProduto.Columns(15).Width = 100
            DataGridViewProcuraProduto.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridViewProcuraProduto.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridViewProcuraProduto.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridViewProcuraProduto.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End If
        ' The total is computed only for MASTER or SUPERVISOR users, and only when the ini key
        ' ExibirTotalNotas is "S". For other users Label11 keeps its previous text.
        If NomeDoUsuário.ToUpper = "MASTER" Or NomeDoUsuário.ToUpper = "SUPERVISOR" Then
            If Fu_le_Meuini("NotaFiscal", "ExibirTotalNotas", 3).Trim.ToUpper = "S" Then
                Label11.Text = 0
                ' Label11 holds the running sum as formatted text and is parsed back with CDbl on
                ' every row.
                If DataGridViewProcuraProduto.Rows.Count > 0 Then
                    For Each row As DataGridViewRow In DataGridViewProcuraProduto.Rows
                        ' Skips rows whose Total Nota cell holds no value.
                        If row.Cells("total nota").Value IsNot Nothing Then
                            If TipoBcoDados = "SQL" Then
                                ' The SQL-side value is text such as "12.50", so the dot is
                                ' replaced by a comma ("12,50") before CDbl parses it as 12.5
                                ' under a comma-decimal culture.
                                Label11.Text = FormatNumber(CDbl(Label11.Text) + CDbl(row.Cells("total nota").Value.ToString.Replace(".", ",")), 2)
                            Else
                                Label11.Text = FormatNumber(CDbl(Label11.Text) + row.Cells("total nota").Value, 2)
                            End If
                        End If

                    Next
                End If
                ' The prefix is added only after the loop, since each iteration parses Label11 as
                ' a plain number.
                Label11.Text = "Total do Período R$ " & Label11.Text
            Else
                Label11.Text = ""
            End If
        End If


        ' The connection was already closed by Fill; only the reference is dropped here.
        Conexao = Nothing
        Cursor = Cursors.Default
        DataGridViewProcuraProduto.Focus()
    End Sub
    ''' <summary>
    ''' Clears the grid and criteria and switches the form back to the period search: the text
    ''' filter is hidden and both date pickers are shown.
    ''' </summary>
    Private Sub ToolStripButton14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btLimpar.Click

        DataGridViewProcuraProduto.DataSource = Nothing
        ProcurarPor.Text = ""
        ProcurarPor.SelectedIndex = -1
        Filtro1.Text = ""
        Label5.Visible = False
        Filtro1.Visible = False
        Data1.Visible = True
        Data2.Visible = True
        Label1.Visible = False
        NotaInicial.Text = ""
        NotaFinal.Text = ""
        ProcurarPor.Text = "Período"

    End Sub

    ''' <summary>
    ''' Needs at least one selected row. Each selected row is processed in grid order, and its cells
    ''' are updated as soon as that note finishes.
    ''' </summary>
    Private Sub Enviar_Click(sender As System.Object, e As System.EventArgs) Handles Enviar.Click
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If DataGridViewProcuraProduto.RowCount <> 0 Then
            contador = 0
            contadorNotas = 0
            Obs.Text = Obs.Text & Now & " - " & "Processando... "
            Cursor = Cursors.WaitCursor
            ' row is typed as Object, so selected and index are resolved late-bound at run time.
            For Each row As Object In DataGridViewProcuraProduto.Rows
                If row.selected = True Then
                    ws_nota = Trim(DataGridViewProcuraProduto.Rows(row.index).Cells("número").Value.ToString)
                    Obs.Text = Obs.Text & "Processando..." & ws_nota & vbNewLine
                    ' The ini key NFeDireto is read again for every note. "S" uses ProcessarNota
                    ' and takes the results from fatura; anything else uses ProcessarNotaACBR.
                    If Fu_le_Meuini("notafiscal", "NFeDireto", 3).Trim.ToUpper = "S" Then
                        ProcessarNota(ws_nota)
                        ' Copies fatura's Chave, Recibo, Status, Motivo and Protocolo into the
                        ' processed row, so the result is visible before the final reload.
                        DataGridViewProcuraProduto.Rows(row.index).Cells("chave").Value = fatura.Chave
                        DataGridViewProcuraProduto.Rows(row.index).Cells("Recibo").Value = fatura.Recibo
                        DataGridViewProcuraProduto.Rows(row.index).Cells("Status").Value = fatura.Status
                        DataGridViewProcuraProduto.Rows(row.index).Cells("Motivo").Value = fatura.Motivo
                        DataGridViewProcuraProduto.Rows(row.index).Cells("Protocolo").Value = fatura.Protocolo
                    Else
                        ' This branch fills Status, Motivo and Protocolo from the form-level
                        ' Status, Xmotivo and Protocolo values; Recibo is left as it was.
                        ProcessarNotaACBR(ws_nota)
                        DataGridViewProcuraProduto.Rows(row.index).Cells("chave").Value = fatura.Chave
                        DataGridViewProcuraProduto.Rows(row.index).Cells("Status").Value = Status
                        DataGridViewProcuraProduto.Rows(row.index).Cells("Motivo").Value = Xmotivo
                        DataGridViewProcuraProduto.Rows(row.index).Cells("Protocolo").Value = Protocolo
                        DataGridViewProcuraProduto.Refresh()
                    End If
                    contadorNotas = contadorNotas + 1
                    ' Each note adds a one-second pause, so ten selected notes take at least ten
                    ' seconds. DoEvents lets the form repaint and handle input while the loop
                    ' runs.
                    Threading.Thread.Sleep(1000)
                    Application.DoEvents()
                    Me.Refresh()
                End If
            Next

            Cursor = Cursors.Default
            ' contadorNotas counts only the selected rows that were processed, not all rows in the
            ' grid.
            Obs.Text = Obs.Text & "Processo Concluído, Foram Processadas: " & contadorNotas & " Notas." & vbNewLine
            MeuLogObs.log(Now & " - " & "Processando Concluído. ", App_Path() & "LogNfe.dat")
            ' Re-runs the search with the current criteria, replacing the hand-updated cells with
            ' values reloaded from the database.
            btProcurar.PerformClick()
            Me.Refresh()
        End If
    End Sub
End Class
