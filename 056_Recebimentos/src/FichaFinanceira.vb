' Lists a customer's receivables (Recebimento joined with clientes and Documentos) in the
' DataFicha grid and acts on the selected rows. The grid is filtered by a period or status chosen
' in ComboPeríodo. VerificarDataGridviewFinanceiro builds one filter string, ws_filtro, which
' feeds both the sum that TotalizarFinanceiro puts in LblSaldo and the grid query; the SQL and
' non-SQL branches differ in date literals and null tests. With CheckBoxBaixar ticked, the same
' combo and date pickers drive bulk updates through AlterarPorFaixa instead of a query. The
' context menu generates boletos with the bank named in the Boleto-Padrao setting, and e-mails,
' opens or prints the PDFs kept under nfe\boletos. Buttons export the grid to a PDF report or an
' Excel workbook.
Imports Root.Reports
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Printing

Public Class FichaFinanceira
    ''' <summary>
    ''' NossoNúmero receives the result of CalcularDigito_NossoNumero_Bradesco. Load fills the three
    ''' message fields from text files, and the e-mail handler reads them and may prefix them with
    ''' extra text.
    ''' </summary>
    Public NossoNúmero, ws_mensagem, ws_mensagemReenvio, ws_mensagemAtraso As String
    ''' <summary>
    ''' Holds, as text, the remessa number last built in Gerar_Boleto_Inter_Lote, and keeps it
    ''' between runs of that routine.
    ''' </summary>
    Public Remessa As String
    ''' <summary>
    ''' Each BLL object performs lookups and the Model field beside it holds the latest result.
    ''' Every lookup overwrites that field, so after a boleto run Cliente and Endereço describe the
    ''' last processed row.
    ''' </summary>
    Public oEmpresas As New Global.Recebimentos.BLL.Empresa
    Public Empresas As New Global.Recebimentos.Model.Empresa
    Public oCliente As New Global.Recebimentos.BLL.Clientes
    Public Cliente As New Global.Recebimentos.Model.Clientes
    Public Oendereços As New Global.Recebimentos.BLL.Endereços
    Public Endereço As New Global.Recebimentos.Model.Endereços
    Public Orecebimento As New Global.Recebimentos.BLL.Recebimento
    ''' <summary>
    ''' Replaced for each title by ConsultarTítuloPorNúmero; the code only ever reads element 0.
    ''' </summary>
    Public Recebimento As New List(Of Global.Recebimentos.Model.Recebimento)
    Public oContaCorrente As New Global.Recebimentos.BLL.ContaCorrente
    Public ContaCorrente As New Global.Recebimentos.Model.ContaCorrente
    ''' <summary>
    ''' Set for each row in Gerar_Boleto_Inter_Lote: True when the title already has a NumBanco. It
    ''' is read right after the title's section is written, to decide whether the row gets marked.
    ''' </summary>
    Public GerarBoletoPDF As Boolean

    Private Sub FichaFinanceira_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Runs only when Tela is still empty, that is, when the grid double-click (which sets Tela
        ' to "DoisCliques") was not used. The Recebimentos form must also show a document number,
        ' a code and a client; if so, its document number box is locked.
        If RecebimentosModulo.Tela = "" And Trim(Recebimentos.txtNumDoc.Text) <> "" And Trim(Recebimentos.txtCodigo.Text) <> "" And Trim(Recebimentos.txtCliente.Text) <> "" Then
            Recebimentos.txtNumDoc.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Loads the normal, resend and overdue message texts from files beside the application,
    ''' creating any missing file as empty. It then checks that a default boleto is configured; the
    ''' wait cursor stays until all three files have been read.
    ''' </summary>
    Private Sub FichaFinanceira_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Clearing Tela here lets FormClosing tell a plain close from a close that follows the
        ' grid double-click, which sets Tela again.
        RecebimentosModulo.Tela = ""
        Cursor = Cursors.WaitCursor
        ' A change in this check raises FiltrarPeríodo_CheckedChanged, which fills ComboPeríodo
        ' with the query options.
        FiltrarPeríodo.Checked = True

        'Lê mensagem do boleto

        Dim strArquivo As String = RecebimentosModulo.App_Path() & "\mensagemboleto.txt"

        If System.IO.File.Exists(strArquivo) = False Then

            ' CreateText makes an empty file and Close releases its handle at once. The read below
            ' then finds no lines and leaves the message field unchanged.
            File.CreateText(strArquivo).Close()
        End If

        Dim sr As StreamReader = File.OpenText(strArquivo)

        Dim objReader As System.IO.StreamReader
        Dim Cmsg As String

        If System.IO.File.Exists(strArquivo) Then
            objReader = New System.IO.StreamReader(strArquivo)
            Cmsg = objReader.ReadLine()
            If Cmsg IsNot Nothing Then
                ' Every line gets a trailing line break, and each "</b>" inside it becomes another
                ' break: a line A</b>B is stored as A, break, B, break. The += appends to whatever
                ' the field already holds.
                ws_mensagem += Cmsg.Replace("</b>", vbNewLine) & vbNewLine
                ' EndOfStream is tested after the first ReadLine, so a one-line file skips the
                ' loop. While EndOfStream is False, ReadLine inside the loop cannot return
                ' Nothing.
                Do While objReader.EndOfStream = False
                    Cmsg = objReader.ReadLine()
                    ws_mensagem += Cmsg.Replace("</b>", vbNewLine) & vbNewLine
                Loop
            End If
            objReader.Close()
        Else
            MessageBox.Show("Arquivo: " & strArquivo & " não existe")
        End If
        sr.Close()
        'le mensgem de reenvio
        strArquivo = RecebimentosModulo.App_Path() & "\mensagemReenvioboleto.txt"

        If System.IO.File.Exists(strArquivo) = False Then

            File.CreateText(strArquivo).Close()
        End If

        ' Same reading rule for the resend text. This field is not cleared before reading, while
        ' ws_mensagemAtraso below is reset to empty and built from scratch.
        sr = File.OpenText(strArquivo)

        If System.IO.File.Exists(strArquivo) Then
            objReader = New System.IO.StreamReader(strArquivo)
            Cmsg = objReader.ReadLine()
            If Cmsg IsNot Nothing Then
                ws_mensagemReenvio += Cmsg.Replace("</b>", vbNewLine) & vbNewLine
                Do While objReader.EndOfStream = False
                    Cmsg = objReader.ReadLine()
                    ws_mensagemReenvio += Cmsg.Replace("</b>", vbNewLine) & vbNewLine

                Loop
            End If
            objReader.Close()
        Else
            MessageBox.Show("Arquivo: " & strArquivo & " não existe")
        End If
        sr.Close()
        'le mensgem de Atraso
        ws_mensagemAtraso = ""
        strArquivo = RecebimentosModulo.App_Path() & "\mensagemAtrasoBoleto.txt"

        If System.IO.File.Exists(strArquivo) = False Then

            File.CreateText(strArquivo).Close()
        End If

        sr = File.OpenText(strArquivo)

        If System.IO.File.Exists(strArquivo) Then
            objReader = New System.IO.StreamReader(strArquivo)
            Cmsg = objReader.ReadLine()
            If Cmsg IsNot Nothing Then
                ws_mensagemAtraso += Cmsg.Replace("</b>", vbNewLine) & vbNewLine
                Do While objReader.EndOfStream = False
                    Cmsg = objReader.ReadLine()
                    ws_mensagemAtraso += Cmsg.Replace("</b>", vbNewLine) & vbNewLine

                Loop
            End If
            objReader.Close()
        Else
            MessageBox.Show("Arquivo: " & strArquivo & " não existe")
        End If
        sr.Close()

        ' An empty resend file never runs the +=, so the field stays Nothing and keeps no
        ' fallback. A file holding only blank lines gives a text of line breaks; that text trims
        ' to "" and is replaced by ws_mensagem.
        If ws_mensagemReenvio IsNot Nothing Then
            If ws_mensagemReenvio.Trim = "" Then
                ws_mensagemReenvio = ws_mensagem
            End If
        End If

        ' Reads key "boleto" of section "Boleto-Padrao". An empty value disables
        ' ContextMenuStrip1, which carries the boleto, e-mail, view, print and sum actions.
        If RecebimentosModulo.Fu_le_Meuini("Boleto-Padrao", "boleto", 20).Trim = "" Then
            ContextMenuStrip1.Enabled = False
            MsgBox("Verifica definição do boleto padrão.", vbInformation)
        End If
        Cursor = Cursors.Default


    End Sub

    Private Sub txtSaldoFicha_SelectedIndexChanged(sender As Object, e As EventArgs)
        VerificarDataGridviewFinanceiro()

    End Sub

    Private Sub VerificarDataGridviewFinanceiro()

        ' ws_filtro is a shared field, and most cases append to it. Clearing it first keeps
        ' conditions from an earlier call out of this query.
        ws_filtro = ""

        If TipoBcoDados = "SQL" Then
            ' ws_datadia holds today's date for the À Vencer and Vencidos tests. The SQL form
            ' comes from ConverteDataSQL; the other form goes between # delimiters.
            ws_datadia = ConverteDataSQL(Date.Now)
        Else
            ' Swaps the first two fields of the current date's text. With a day-first culture,
            ' dd/MM/yyyy becomes MM/dd/yyyy, so the result depends on the machine's date format.
            ws_datadia = Mid(Date.Now, 4, 2) & "/" & Mid(Date.Now, 1, 2) & "/" & Mid(Date.Now, 7, 4)
        End If

        ' Both range bounds are converted even when the chosen option ignores them. Only the SQL
        ' branches read these values; the non-SQL branches format the pickers directly.
        ws_datadiaini = ConverteDataSQL(PeríodoInicial.Value)

        ws_datadiafim = ConverteDataSQL(PeríodoFinal.Value)


        Cursor = Cursors.WaitCursor
        If FiltrarPeríodo.Checked = True Then


            Select Case ComboPeríodo.Text
                Case "Mensal"
                    If TipoBcoDados = "SQL" Then
                        ' Mensal keeps unpaid titles due up to 30 days ahead. Today.AddDays(30) is
                        ' concatenated as text in the current culture's date format, so the
                        ' database has to accept that format.
                        ws_filtro = " and vencimento <='" & Today.AddDays(30) & "' and pagamento is null "
                    Else
                        ws_filtro = " and vencimento <='" & Today.AddDays(30) & "' and pagamento is null "

                    End If
                    ' Each case calls TotalizarFinanceiro right after setting its own condition.
                    ' The total therefore covers only the period or status part; the txtFiltro and
                    ' client conditions are appended later and reach the grid but not LblSaldo.
                    TotalizarFinanceiro("select sum(valor) as [Total] from Recebimento where valor <> 0 " & ws_filtro)

                Case "Pagamento de:" 'Pagamento De,ate

                    'se banco for SQL Converter data

                    If TipoBcoDados = "SQL" Then
                        ' Inclusive range on the payment date. Rows with a null Pagamento drop
                        ' out, because a comparison with null is never true.
                        ws_filtro = " and pagamento >='" & ws_datadiaini & "' and pagamento <='" & ws_datadiafim & "'"
                    Else
                        ' The non-SQL range uses #MM-dd-yyyy# literals formatted straight from the
                        ' pickers, so it does not depend on the machine's date format.
                        ws_filtro = " and pagamento >=#" & Format(PeríodoInicial.Value, "MM-dd-yyyy") & "# and pagamento <=#" & Format(PeríodoFinal.Value, "MM-dd-yyyy") & "# "
                    End If

                    TotalizarFinanceiro("select sum(valor) as [Total] from Recebimento where valor <> 0 " & ws_filtro)

                Case "Vencimento de:"
                    If TipoBcoDados = "SQL" Then
                        ws_filtro = " and vencimento >='" & ws_datadiaini & "' and vencimento <='" & ws_datadiafim & "'"
                    Else
                        ws_filtro = " and vencimento >=#" & Format(PeríodoInicial.Value, "MM-dd-yyyy") & "# and vencimento <=#" & Format(PeríodoFinal.Value, "MM-dd-yyyy") & "# "
                    End If

                    TotalizarFinanceiro("select sum(valor) as [Total] from Recebimento where valor <> 0 " & ws_filtro)


                Case "Emissão de:"
                    If TipoBcoDados = "SQL" Then
                        ws_filtro = ws_filtro & " And emissao >= '" & ws_datadiaini & "' and emissao <= '" & ws_datadiafim & "' "
                    Else
                        ws_filtro = " and Emissao >=#" & Format(PeríodoInicial.Value, "MM-dd-yyyy") & "# and Emissao <=#" & Format(PeríodoFinal.Value, "MM-dd-yyyy") & "# "
                    End If
                    TotalizarFinanceiro("select sum(valor) as [Total] from Recebimento where valor <> 0 " & ws_filtro)


                Case "À Vencer"
                    If TipoBcoDados = "SQL" Then
                        ' À Vencer means due today or later and not yet paid. Vencidos below uses
                        ' strictly earlier than today, so a title due today never counts as
                        ' overdue.
                        ws_filtro = ws_filtro & " And Vencimento >= '" & ws_datadia & "' and Pagamento is null"

                    Else
                        ws_filtro = ws_filtro & " and Vencimento >= #" & ws_datadia & "# and isnull(Pagamento)"

                    End If
                    TotalizarFinanceiro("select sum(valor) as [Total] from Recebimento where  valor <> 0 " & ws_filtro)


                Case "Vencidos"
                    If TipoBcoDados = "SQL" Then
                        ws_filtro = ws_filtro & " and Vencimento < '" & ws_datadia & "' and Pagamento is null"

                    Else
                        ws_filtro = ws_filtro & " and Vencimento < #" & ws_datadia & "# and isnull(Pagamento)"

                    End If
                    TotalizarFinanceiro("select sum(valor) as [Total] from Recebimento where  valor <> 0 " & ws_filtro)


                Case "Todos"
                    TotalizarFinanceiro("select sum(valor) as [Total] from Recebimento where valor>0 " & ws_filtro)

                Case "Em Aberto"
                    If TipoBcoDados = "SQL" Then
                        ' Em Aberto and Pagos split rows on whether Pagamento is null. The SQL
                        ' branch uses IS NULL and the other branch the isnull() function.
                        ws_filtro = ws_filtro & "  and  Pagamento is null "

                    Else
                        ws_filtro = ws_filtro & "  and  isnull(Pagamento) "
                    End If
                    TotalizarFinanceiro("select sum(valor) as [Total] from Recebimento where valor <> 0 " & ws_filtro)


                Case "Pagos"
                    If TipoBcoDados = "SQL" Then
                        ws_filtro = ws_filtro & "  and not Pagamento is null "

                    Else
                        ws_filtro = ws_filtro & "  and not isnull(Pagamento) "
                    End If
                    TotalizarFinanceiro("select sum(valor) as [Total] from Recebimento where valor <> 0 " & ws_filtro)

            End Select
            ' Quotes are doubled before the text enters the LIKE pattern, so a name with an
            ' apostrophe still forms a valid literal. The text may match anywhere in RazaoSocial
            ' or Numerotitulo.
            If txtFiltro.Text.Trim <> "" Then
                ws_filtro += " and  ( clientes.RazaoSocial like '%" & txtFiltro.Text.Trim.Replace("'", "''") & "%' or Numerotitulo like '%" & txtFiltro.Text.Trim.Replace("'", "''") & "%' )"

            End If
            ' Val reads the leading number of the box. Empty or non-numeric text gives 0 and adds
            ' no client condition; "12abc" filters IdCliente = 12.
            If Val(CódigoCliente.Text) > 0 Then
                ws_filtro = ws_filtro & " And IdCliente = " & Val(CódigoCliente.Text) & " "
            End If
        Else

            ' Without period filtering the client condition is added first, so the totals below do
            ' include it.
            If Val(CódigoCliente.Text) > 0 Then
                ws_filtro = ws_filtro & " and IdCliente = " & Val(CódigoCliente.Text) & " "
            End If
            If ComboPeríodo.Text = "À Vencer" Then
                If TipoBcoDados = "SQL" Then
                    ' Rebuilds today's date from characters 7-10, then 1-2, then 4-5 of
                    ' ws_datadia, with slashes between them. The result depends on the text
                    ' ConverteDataSQL returned.
                    ws_filtro = ws_filtro & " and Vencimento >='" & Mid(ws_datadia, 7, 4) & "/" & Mid(ws_datadia, 1, 2) & "/" & Mid(ws_datadia, 4, 2) & "'  and Pagamento is null"

                Else
                    ws_filtro = ws_filtro & " and Vencimento >= #" & ws_datadia & "# and isnull(Pagamento)"

                End If
                TotalizarFinanceiro("select sum(valor) as [Total] from Recebimento where valor <> 0 " & ws_filtro)
            End If

            If ComboPeríodo.Text = "Vencidos" Then
                If TipoBcoDados = "SQL" Then
                    ws_filtro = ws_filtro & " and Vencimento < '" & Mid(ws_datadia, 7, 4) & "/" & Mid(ws_datadia, 1, 2) & "/" & Mid(ws_datadia, 4, 2) & "'  and Pagamento is null"
                Else
                    ws_filtro = ws_filtro & " and Vencimento < #" & ws_datadia & "# and isnull(Pagamento)"
                End If
                TotalizarFinanceiro("select sum(valor) as [Total] from Recebimento where valor <> 0 " & ws_filtro)
            End If
            If ComboPeríodo.Text = "Pagos" Then
                If TipoBcoDados = "SQL" Then
                    ws_filtro = ws_filtro & "  and not Pagamento is null "
                Else
                    ws_filtro = ws_filtro & "  and not isnull(Pagamento) "
                End If
                TotalizarFinanceiro("select sum(valor) as [Total] from Recebimento where valor <> 0 " & ws_filtro)
            End If
            If ComboPeríodo.Text = "Todos" Then
                TotalizarFinanceiro("select sum(valor) as [Total] from Recebimento where valor <> 0 " & ws_filtro)
            End If
            If ComboPeríodo.Text = "Em Aberto" Then
                If TipoBcoDados = "SQL" Then
                    ws_filtro = ws_filtro & "  and Pagamento is null "
                Else
                    ws_filtro = ws_filtro & "  and isnull(Pagamento) "
                End If
                TotalizarFinanceiro("select sum(valor) as [Total] from Recebimento where valor <> 0 " & ws_filtro)


            End If
        End If
        ' Unbinding first releases the old table before ds is replaced by a new DataSet.
        DataFicha.DataSource = Nothing

        ' The SQL query turns Emissão, Vencimento and Pagamento into dd/mm/yyyy text with CONVERT
        ' style 103 and Valor into decimal(15,2). The other query returns the dates as values and
        ' Valor as formatted text. Both give the same column order, which the width settings and
        ' the boleto code rely on.
        If TipoBcoDados = "SQL" Then
            'incluir
            MySql = "select IDCliente as Cliente,clientes.RazaoSocial as Nome, NumeroTitulo as [Número do Titulo], Documentos.Descrição as [Documento], convert(varchar(10),Emissao, 103)   as [Emissão],"
            MySql = MySql & " convert(decimal(15,2),valor) as [Valor],convert(varchar(10),Vencimento, 103) as Vencimento,convert(varchar(10),Pagamento, 103) as Pagamento, "
            MySql = MySql & " NumOrigem as Origem, Banco, Agencia, Bordero,numbanco, CCusto as [Custo], "
            ' Vencimento is output as text under its own name. Ordering by CONVERT(DATE,
            ' vencimento) refers to the table column, so rows sort by date and not by the
            ' day-first text.
            MySql = MySql & " OBS,Boleto from Recebimento,clientes,   Documentos  where  Documentos.Documento = Recebimento.Tipo  and recebimento.idcliente=clientes.codigocliente  " & ws_filtro & " order by CONVERT(DATE, vencimento)   "

            ' da and ds are shared fields; ds is read right after the fill to bind the grid.
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

            da = New OleDb.OleDbDataAdapter(MySql, Conexao)
            ds = New DataSet()
            da.Fill(ds, "Recebimento")

        Else
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            MySql = "select IDCliente as Cliente,clientes.RazaoSocial as Nome, NumeroTitulo as [Número do Titulo], Documentos.Descrição as [Documento], Emissao as [Emissão],  Format(Valor, '###,##0.00') as [Valor], Vencimento, Pagamento,  NumOrigem as Origem, Banco, Agencia, Bordero,numbanco, CCusto as [Custo], "
            ' Val(Documentos.Documento) turns the text key into a number so it can be compared
            ' with Recebimento.Tipo.
            MySql = MySql & " OBS,Boleto from Recebimento,clientes, Documentos where Val(Documentos.Documento) = Recebimento.Tipo and recebimento.idcliente=clientes.codigocliente  " & ws_filtro & " order by Vencimento "

            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            da = New OleDb.OleDbDataAdapter(MySql, Conexao)
            ds = New DataSet()
            da.Fill(ds, "Recebimento")

        End If

        ' From here on, columns are reached by position and by the SELECT aliases, such as
        ' Cliente, Nome, Número do Titulo, Documento and Vencimento.
        DataFicha.DataSource = ds.Tables("Recebimento")

        Dim row As DataGridViewRow = DataFicha.RowTemplate
        row.Height = 20
        row.MinimumHeight = 20

        DataFicha.GridColor = Color.Red
        DataFicha.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataFicha.BackgroundColor = Color.LightGray
        DataFicha.DefaultCellStyle.SelectionBackColor = Color.Green
        DataFicha.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataFicha.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataFicha.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataFicha.AllowUserToResizeColumns = False

        DataFicha.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataFicha.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Index map from the SELECT: 0 Cliente, 1 Nome, 2 Número do Titulo, 3 Documento, 4
        ' Emissão, 5 Valor, 6 Vencimento, 7 Pagamento, 8 Origem, 9 Banco, 10 Agencia, 11 Bordero,
        ' 12 numbanco, 13 Custo, 14 OBS, 15 Boleto. Reordering the SELECT shifts every index used
        ' here and in the boleto handlers.
        DataFicha.Columns(0).Width = 65
        DataFicha.Columns(1).Width = 300
        DataFicha.Columns(2).Width = 120
        DataFicha.Columns(4).Width = 80
        DataFicha.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataFicha.Columns(5).Width = 100
        DataFicha.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataFicha.Columns(6).Width = 80
        DataFicha.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataFicha.Columns(7).Width = 80
        DataFicha.Columns(8).Width = 80
        DataFicha.Columns(9).Width = 50
        DataFicha.Columns(10).Width = 120
        DataFicha.Columns(11).Width = 50
        DataFicha.Columns(12).Width = 80
        DataFicha.Columns(13).Width = 80
        If TipoBcoDados = "SQL" Then DataFicha.Columns(14).Width = 400

        'Marcar cores
        For Each row In DataFicha.Rows
            'Vermelho: Vencidos e não pagos

            If (row.Cells("documento").Value.ToString).ToUpper = "BOLETO" Then
                ' For BOLETO rows not yet due: silver when numbanco is empty, khaki when numbanco
                ' is set but bordero is empty. Gerar_Boleto_Inter_Lote fills bordero with the
                ' remessa number. Cell lookups by column name ignore case, so "documento" matches
                ' Documento.
                If row.Cells("vencimento").Value >= Today And row.Cells("numbanco").Value.ToString.Trim = "" Then
                    DataFicha.Rows(row.Index).DefaultCellStyle.BackColor = Color.Silver
                ElseIf row.Cells("vencimento").Value >= Today And row.Cells("numbanco").Value.ToString.Trim <> "" And row.Cells("bordero").Value.ToString.Trim = "" Then
                    DataFicha.Rows(row.Index).DefaultCellStyle.BackColor = Color.Khaki
                End If


            End If
            ' Runs last and overrides the colours above. Any row due before today turns salmon;
            ' the test does not read Pagamento, so paid rows are coloured too.
            If row.Cells("vencimento").Value < Today Then
                DataFicha.Rows(row.Index).DefaultCellStyle.BackColor = Color.Salmon
            End If
        Next

        Cursor = Cursors.Default
        ' Conexao is left as Nothing. Code that later runs commands on it, such as
        ' Gerar_Boleto_Inter_Lote, depends on a handler assigning a new connection first.
        Conexao = Nothing

    End Sub


    ''' <summary>
    ''' Runs a one-value sum query and shows the result in LblSaldo with two decimals. The value
    ''' appears only if ini key Recebimentos/ExibirSaldo is "S" or the user is MASTER or ADM;
    ''' otherwise LblSaldo keeps its old text. A null sum (no rows matched) or any error shows
    ''' "0,00".
    ''' </summary>
    Private Sub TotalizarFinanceiro(sql As String)

        If TipoBcoDados = "SQL" Then
            conexaoReceber = New OleDb.OleDbConnection(ConnectionString)

            MySql = sql

            cmd = New OleDb.OleDbCommand(sql, conexaoReceber)
        Else
            conexaoReceber = New OleDb.OleDbConnection(ConnectionString)

            MySql = sql

            cmd = New OleDb.OleDbCommand(sql, conexaoReceber)
        End If

        If conexaoReceber.State = ConnectionState.Closed Then conexaoReceber.Open()
        Try
            ' CloseConnection ties the connection to the reader. The Finally block also closes the
            ' connection if it is still open.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                If MyDR.Read Then
                    If Not IsDBNull(MyDR.Item("total")) Then

                        If Fu_le_Meuini("Recebimentos", "ExibirSaldo", 3).Trim.ToUpper = "S" Or NomeDoUsuário.ToUpper = "MASTER" Or NomeDoUsuário.ToUpper = "ADM" Then
                            LblSaldo.Text = Format(MyDR.Item("total"), "###,##0.00")
                        End If
                    Else
                        LblSaldo.Text = "0,00"
                    End If

                End If
            End If
        Catch ex As Exception
            LblSaldo.Text = "0,00"
            MsgBox("Erro Durante Leitura do Total Financeiro. " & Err.Description, 0 + 16)
        Finally
            If conexaoReceber.State = ConnectionState.Open Then
                conexaoReceber.Close()
            End If
        End Try

    End Sub

    Private Sub DataFicha_CellContextMenuStripNeeded(sender As Object, e As DataGridViewCellContextMenuStripNeededEventArgs) Handles DataFicha.CellContextMenuStripNeeded

    End Sub

    Private Sub DataFicha_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataFicha.CellDoubleClick

    End Sub

    ''' <summary>
    ''' Opens the selected title in the Recebimentos form. It copies the client code (Cells(0)) and
    ''' title number (Cells(2)) into that form's boxes, then leaves Tela = "DoisCliques" for that
    ''' form to read.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataFicha.DoubleClick

        If DataFicha.RowCount = 0 Then
            Exit Sub
        End If

        Tela = "DoisCliques"

        'Se clica na linha abre o documento
        Recebimentos.txtCodigo.Enabled = True
        Recebimentos.txtCodigo.Text = DataFicha.SelectedRows(0).Cells(0).Value
        Recebimentos.txtNumDoc.Enabled = True
        Recebimentos.txtNumDoc.Text = DataFicha.SelectedRows(0).Cells(2).Value


        Recebimentos.txtNumDoc.Focus()

        ' SendKeys types into whichever control has focus, which is why txtNumDoc is focused
        ' first. The Enter key lets the Recebimentos form's own key handling load the document.
        SendKeys.Send("{ENTER}")
        ' The form is hidden, not closed, so its filter and grid are kept for the next time it is
        ' shown.
        Me.Hide()


    End Sub


    ''' <summary>
    ''' Requires a ComboPeríodo choice. With CheckBoxBaixar ticked, a click runs the bulk update on
    ''' the selected rows instead of a query.
    ''' </summary>
    Private Sub Filtro_Click(sender As Object, e As EventArgs) Handles Filtro.Click
        'Verificar combo e Datas:
        If ComboPeríodo.SelectedIndex = -1 And ComboPeríodo.SelectedIndex = -1 Then
            MsgBox("Favor Selecionar Tipo de Filtro.", vbInformation)
            ComboPeríodo.Focus()
            Exit Sub
        End If

        If CheckBoxBaixar.Checked = True Then
            AlterarPorFaixa()
            Exit Sub

        End If
        VerificarDataGridviewFinanceiro()

    End Sub
    ''' <summary>
    ''' Applies one change to every selected row, keyed by IdCliente and NumeroTitulo, according to
    ''' ComboPeríodo. Pagamento or Vencimento sets that date from PeríodoInicial; Emitido and
    ''' Enviado write banco and agencia markers; Limpar blanks banco, agencia and numbanco. Any
    ''' other text builds no statement. Confirmation is asked before the selection is checked.
    ''' </summary>
    Private Sub AlterarPorFaixa()

        If MsgBox("Confirma alteração dos Títulos Selecionados?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        If DataFicha.SelectedRows.Count = 0 Then
            MsgBox("Favor selecionar títulos para alteração.", 0 + 16)
            Exit Sub
        End If

        conexaoReceber = New OleDb.OleDbConnection(ConnectionString)

        Try
            If conexaoReceber.State = ConnectionState.Closed Then conexaoReceber.Open()
        Catch ex As Exception
            MsgBox("Erro na Abertura do banco de Dados Receber: " & Err.Description, 0 + 16)
            Exit Sub
        End Try
        Cursor = Cursors.WaitCursor

        'Alterar

        For Each row As DataGridViewRow In DataFicha.SelectedRows

            ' Pagamento is set only on unpaid rows. A DBNull cell gives "" from ToString, and "" =
            ' Nothing is True for strings in VB. An already paid row falls through to the final
            ' Else and is skipped.
            If ComboPeríodo.Text = "Pagamento" And row.Cells("pagamento").Value.ToString = Nothing Then

                If TipoBcoDados = "SQL" Then
                    ' The date goes into the text as a literal. Only the two keys are parameters,
                    ' bound by position in the order IdCliente, NumeroTitulo.
                    MySql = "update Recebimento set Pagamento = '" & ConverteDataSQL(PeríodoInicial.Value) & "'  where IdCliente = ? and NumeroTitulo = ?"

                Else
                    MySql = "update Recebimento set Pagamento = #" & Format(PeríodoInicial.Value, "MM-dd-yyyy") & "#  where IdCliente = ? and NumeroTitulo = ?"

                End If
            ElseIf ComboPeríodo.Text = "Vencimento" Then
                If TipoBcoDados = "SQL" Then
                    MySql = "update Recebimento set vencimento = '" & ConverteDataSQL(PeríodoInicial.Value) & "'  where IdCliente = ? and NumeroTitulo = ?"

                Else
                    MySql = "update Recebimento set vencimento = #" & Format(PeríodoInicial.Value, "MM-dd-yyyy") & "#  where IdCliente = ? and NumeroTitulo = ?"

                End If

            ElseIf ComboPeríodo.Text = "Emitido" Then

                If TipoBcoDados = "SQL" Then
                    MySql = "update Recebimento set banco = '077',agencia='Emitido'  where IdCliente = ? and NumeroTitulo = ?"

                Else
                    MySql = "update Recebimento set banco='077',agencia='Emitido'  where IdCliente = ? and NumeroTitulo = ?"

                End If

            ElseIf ComboPeríodo.Text.Contains("Enviado") Then

                If TipoBcoDados = "SQL" Then
                    ' Writes "Enviado" plus today's short date into agencia, the same text the
                    ' e-mail handler writes after a successful send.
                    MySql = "update Recebimento set banco = '077',agencia='Enviado " & Today.ToShortDateString & "'  where IdCliente = ? and NumeroTitulo = ?"

                Else
                    MySql = "update Recebimento set banco='077',agencia='Enviado " & Today.ToShortDateString & "'  where IdCliente = ? and NumeroTitulo = ?"

                End If

            ElseIf ComboPeríodo.Text = "Limpar" Then

                If TipoBcoDados = "SQL" Then
                    MySql = "update Recebimento set banco = '',agencia='',numbanco=''  where IdCliente = ? and NumeroTitulo = ?"

                Else
                    MySql = "update Recebimento set banco='',agencia='',numbanco=''  where IdCliente = ? and NumeroTitulo = ?"

                End If

            Else

                ' An empty statement marks the row as skipped. MySql is reassigned on every pass,
                ' so an earlier row's statement never carries over.
                MySql = ""

            End If


            If MySql.Trim <> "" Then
                Try

                    cmd = New OleDb.OleDbCommand(MySql, conexaoReceber)
                    cmd.Parameters.AddWithValue("?", row.Cells("cliente").Value)
                    ' Surrounding spaces are trimmed from the grid's title text before it is used
                    ' as the key.
                    cmd.Parameters.AddWithValue("?", Trim(row.Cells("Número do Titulo").Value))
                    cmd.ExecuteNonQuery()

                    ' After a successful update the grid row is changed in place, so no requery is
                    ' needed. Mid(...,1,10) keeps the first ten characters of the date's text, the
                    ' date part under a dd/MM/yyyy culture.
                    If ComboPeríodo.Text = "Limpar" Then
                        row.Cells("numbanco").Value = ""
                        row.Cells("banco").Value = ""
                        row.Cells("agencia").Value = ""
                    ElseIf ComboPeríodo.Text = "Pagamento" Then
                        row.Cells("Pagamento").Value = Mid(PeríodoInicial.Value, 1, 10)
                    Else
                        row.Cells("Vencimento").Value = Mid(PeríodoInicial.Value, 1, 10)
                    End If
                    ' Every executed statement is logged with a timestamp. The key values are
                    ' parameters and do not appear in the logged text.
                    MeuLog.log(Date.Now & " - Alteração em Lote: " & MySql, App_Path() & "Nfelog.dat")
                Catch ex As Exception
                    ' A failure on one row shows a message and the loop moves to the next row;
                    ' rows already updated stay updated.
                    Cursor = Cursors.Default
                    MsgBox("Erro Alterando Títulos em Lote." & Err.Description)

                End Try

            End If


        Next
        conexaoReceber.Close()
        Cursor = Cursors.Default
        MsgBox("Operação Concluída.", vbInformation)


    End Sub

    ''' <summary>
    ''' Switches ComboPeríodo between query options (checked) and bulk options (unchecked), keeping
    ''' CheckBoxBaixar as the opposite. Setting a check box to its current value raises no
    ''' CheckedChanged, so the two handlers stop after one round. Unchecking runs CheckBoxBaixar's
    ''' handler first, which adds five items; this Else then clears them and leaves Vencimento and
    ''' Pagamento.
    ''' </summary>
    Private Sub FiltrarPeríodo_CheckedChanged(sender As Object, e As EventArgs) Handles FiltrarPeríodo.CheckedChanged
        If FiltrarPeríodo.Checked = True Then


            ' Clearing the selection and the grid means nothing from bulk mode stays on screen
            ' until a query option is chosen.
            ComboPeríodo.SelectedIndex = -1
            DataFicha.DataSource = Nothing

            CheckBoxBaixar.Checked = False
            ComboPeríodo.Items.Clear()
            ComboPeríodo.Items.Add("Vencimento de:")
            ComboPeríodo.Items.Add("Pagamento de:")
            ComboPeríodo.Items.Add("Emissão de:")
            ComboPeríodo.Items.Add("À Vencer")
            ComboPeríodo.Items.Add("Pagos")
            ComboPeríodo.Items.Add("Todos")
            ComboPeríodo.Items.Add("Vencidos")
            ComboPeríodo.Items.Add("Em Aberto")
            ComboPeríodo.Items.Add("Mensal")

        Else
            CheckBoxBaixar.Checked = True
            ComboPeríodo.Items.Clear()
            ComboPeríodo.Items.Add("Vencimento")
            ComboPeríodo.Items.Add("Pagamento")

        End If

    End Sub

    Private Sub DataFicha_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataFicha.CellContentClick

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Tela = "RecebimentosExplorarFicha"
        ExplorarClientes.Show()

    End Sub

    Private Sub CódigoCliente_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
        CódigoCliente.Text = ""
        Nomecli.Text = ""
        Filtro.PerformClick()

    End Sub

    ''' <summary>
    ''' In bulk mode, choosing an option changes no rows until Filtro is clicked. In query mode,
    ''' each choice refreshes the grid at once.
    ''' </summary>
    Private Sub ComboPeríodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboPeríodo.SelectedIndexChanged
        If CheckBoxBaixar.Checked = True Then
            Exit Sub
        End If
        Filtro.PerformClick()

    End Sub

    Private Sub Boletos_Click(sender As Object, e As EventArgs)



    End Sub
    ''' <summary>
    ''' Talks to the ACBr monitor through files. A command is written to PathEntNfe, the code polls
    ''' once a second until a file exists at PathSaiNfe, and LerLog then sets ws_ok and xmotivo from
    ''' it. The polls run on the UI thread and ask every 30 seconds whether to keep waiting.
    ''' </summary>
    Sub Gerar_Boleto_Inter_Lote()
        Dim txt_notas As String
        Dim ws_NumeroTitulo As String

        ' AcbrAtivo gates the whole run. Verificar_ACBR gets one chance to set it; if it is still
        ' False, nothing is written or sent.
        If AcbrAtivo = False Then
            Verificar_ACBR()

            If AcbrAtivo = False Then
                Cursor = Cursors.Default
                Exit Sub
            End If
        End If
        'Layout 13
        'Transmitir ===================
        ws_função = "limpar"

        'Função sendo executada
        LimparLog.log(PathSaiNfe)


        'Executa função limpar
        MeuLog.log("Boleto.limparlista", PathEntNfe)


        ' PathSaiNfe was cleared before the command was written, so the wait loop below sees only
        ' this command's reply.
        Dim espera As Integer = 0
        Do While (Dir(PathSaiNfe, FileAttribute.Normal) = "")
            System.Threading.Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Cursor = Cursors.Default
                Exit Sub
            End If
        Loop
        ' The extra second after the reply file appears leaves time for it to be fully written
        ' before LerLog reads it.
        System.Threading.Thread.Sleep(1000)

        LerLog.log("", PathSaiNfe)

        Cursor = Cursors.Default
        ' An error reply to the clear command is only shown; the routine goes on to build the
        ' titles.
        If ws_ok = False Then
            MsgBox("Erro: " & xmotivo)


        End If

        'Deleta arquivo
        Try
            ' titulos.ini is deleted before the loop so it holds only the sections written in this
            ' run. A failed delete is shown but does not stop the run.
            If File.Exists(PathAcBrNfeMonitor & "\arqs\titulos.ini") Then
                File.Delete(PathAcBrNfeMonitor & "\arqs\titulos.ini")
            End If
        Catch ex As Exception
            MsgBox("Erro excluindo arquivo titulos.ini. " & Err.Description)
        End Try

        'Crie arquivo do boleto
        contador = 0
        ' Each selected row becomes one [TituloN] section, with N counted from 1 by contador. A
        ' failed title, client or address lookup exits the routine; sections already written
        ' remain in the file, and the IncluirTitulos command is never sent.
        For Each row As DataGridViewRow In DataFicha.SelectedRows
            contador = contador + 1
            ' Cells(0) is the client code and Cells(2) the title number; only element 0 of the
            ' returned list is used.
            Recebimento = Orecebimento.ConsultarTítuloPorNúmero(row.Cells(0).Value, row.Cells(2).Value)
            If Recebimento Is Nothing Then
                MsgBox("Erro na leitura do documento. " & Err.Description, MsgBoxStyle.Information)
                Exit Sub
            End If
            Cliente = oCliente.ConsultarClientePorCódigo(Recebimento(0).IdCliente)
            If Cliente Is Nothing Then
                MsgBox("Erro na leitura do cliente. " & Err.Description, MsgBoxStyle.Information)
                Exit Sub
            End If
            Endereço = Oendereços.ConsultarEndereçoPorCódigo(Cliente.CodigoCliente, 1)
            If Endereço Is Nothing Then
                MsgBox("Verificar endereço do cliente. " & Err.Description, MsgBoxStyle.Information)
                Exit Sub
            End If

            ws_linha = "[Titulo" & contador & "]" & vbNewLine
            ws_linha = ws_linha + " " & vbNewLine
            ws_linha = ws_linha & "NumeroDocumento=" & Recebimento(0).NumeroTitulo & vbNewLine
            ' A title without NumBanco goes out with an empty NossoNumero and GerarBoletoPDF set
            ' to False. That flag decides, after the section is written, whether the row is marked
            ' with banco.
            If Trim(Recebimento(0).NumBanco) = "" Then
                ws_linha = ws_linha & "NossoNumero=" & vbNewLine
                GerarBoletoPDF = False
            Else
                ws_linha = ws_linha & "NossoNumero=" & Recebimento(0).NumBanco & vbNewLine
                GerarBoletoPDF = True
            End If
            ws_linha = ws_linha & "carteira=112" & vbNewLine

            ' FormatNumber gives two decimals in the current culture, then every "." is removed.
            ' Where "." groups thousands, 1234.5 becomes "1.234,50" and then "1234,50".
            ws_linha = ws_linha & "ValorDocumento=" & FormatNumber(Recebimento(0).Valor, 2).Replace(".", "") & vbNewLine
            ws_linha = ws_linha & "Vencimento=" & Recebimento(0).Vencimento & vbNewLine
            ws_linha = ws_linha & "DataDocumento=" & Today() & vbNewLine
            ws_linha = ws_linha & "DataProcessamento=" & Today() & vbNewLine
            ws_linha = ws_linha & "DataAbatimento=" & vbNewLine
            ws_linha = ws_linha & "DataDesconto=" & vbNewLine
            ' The interest and fine dates are one day after Vencimento; DataBaixa and
            ' DataLimitePagto are 60 days after it. The dates are written in the culture's default
            ' date text.
            ws_linha = ws_linha & "DataMoraJuros=" & Recebimento(0).Vencimento.AddDays(1) & vbNewLine
            ws_linha = ws_linha & "DiasDeProtesto=" & vbNewLine
            ws_linha = ws_linha & "DiasDeNegativacao=" & vbNewLine
            ws_linha = ws_linha & "DataProtesto=" & vbNewLine
            ws_linha = ws_linha & "DataNegativacao=" & vbNewLine
            ws_linha = ws_linha & "DataMulta=" & Recebimento(0).Vencimento.AddDays(1) & vbNewLine
            ws_linha = ws_linha & "DataBaixa=" & Recebimento(0).Vencimento.AddDays(60) & vbNewLine
            ws_linha = ws_linha & "DiasDeProtesto=" & vbNewLine
            ws_linha = ws_linha & "ValorAbatimento=" & vbNewLine
            ws_linha = ws_linha & "ValorDesconto=" & vbNewLine
            ws_linha = ws_linha & "ValorMoraJuros=" & vbNewLine
            ws_linha = ws_linha & "ValorIOF=" & vbNewLine
            ws_linha = ws_linha & "ValorOutrasDespesas=" & vbNewLine
            ws_linha = ws_linha & "MultaValorFixo=" & vbNewLine
            ws_linha = ws_linha & "PercentualMulta=5,00" & vbNewLine

            ws_linha = ws_linha & "LocalPagamento = Pagável em qualquer agência bancária mesmo após o vencimento=" & vbNewLine
            ws_linha = ws_linha & "Especie = DM" & vbNewLine
            ws_linha = ws_linha & "EspecieMod= R$" & vbNewLine
            ws_linha = ws_linha & "DataLimitePagto=" & Recebimento(0).Vencimento.AddDays(60) & vbNewLine
            ws_linha = ws_linha & " " & vbNewLine
            ws_linha = ws_linha & "Sacado.NomeSacado =" & Cliente.RazaoSocial & vbNewLine
            ws_linha = ws_linha & "Sacado.CNPJCPF =" & Cliente.CgcCpf & vbNewLine
            ws_linha = ws_linha & "Sacado.Pessoa =1" & vbNewLine
            ws_linha = ws_linha & "Sacado.Logradouro=" & Endereço.Rua & vbNewLine
            ws_linha = ws_linha & "Sacado.Numero=" & Endereço.Numero & vbNewLine
            ws_linha = ws_linha & "Sacado.Bairro=" & Endereço.Bairro & vbNewLine
            ws_linha = ws_linha & "Sacado.Complemento=" & Endereço.Complemento & vbNewLine
            ws_linha = ws_linha & "Sacado.Cidade=" & Endereço.Cidade & vbNewLine
            ws_linha = ws_linha & "Sacado.UF=" & Endereço.Estado & vbNewLine
            ws_linha = ws_linha & "Sacado.CEP=" & Endereço.CEP & vbNewLine
            ws_linha = ws_linha & "Sacado.Email=" & Cliente.Email & vbNewLine
            ws_linha = ws_linha & " " & vbNewLine
            ws_linha = ws_linha & "Mensagem=" & vbNewLine
            ws_linha = ws_linha & "Detalhamento=Dados Fatura 1|Dados Fatura 2|Dados Fatura 3" & vbNewLine
            ws_linha = ws_linha & "Informativo = Informativo de Boleto1|Informativo de Boleto2|Informativo de Boleto3" & vbNewLine

            ws_linha = ws_linha & "Competencia=" & vbNewLine
            ws_linha = ws_linha & "ArquivoLogoEmp=" & vbNewLine
            ws_linha = ws_linha & "Verso = False" & vbNewLine
            ws_linha = ws_linha & "Instrucao1 = 10" & vbNewLine
            ws_linha = ws_linha & "Instrucao2 = 11" & vbNewLine
            ws_linha = ws_linha & "Instrucao3 =" & vbNewLine
            ws_linha = ws_linha & "Aceite = 1" & vbNewLine
            ws_linha = ws_linha & "OcorrenciaOriginal.TipoOcorrencia = 0" & vbNewLine
            ws_linha = ws_linha & "Parcela = 1" & vbNewLine
            ws_linha = ws_linha & "TotalParcelas = 1" & vbNewLine


            ws_linha = ws_linha & "SeuNumero = 20" & vbNewLine
            ws_linha = ws_linha & "TipoDiasProtesto = 0" & vbNewLine
            ws_linha = ws_linha & "CodigoNegativacao = 3" & vbNewLine
            ws_linha = ws_linha & "TipoDiasNegativacao = 0" & vbNewLine
            ws_linha = ws_linha & "TipoImpressao = 1" & vbNewLine
            ws_linha = ws_linha & "CodigoMora = 1" & vbNewLine
            ws_linha = ws_linha & "TipoDesconto = 0" & vbNewLine
            ws_linha = ws_linha & "TipoDesconto2 = 0" & vbNewLine
            ws_linha = ws_linha & "CarteiraEnvio = 0" & vbNewLine

            Try
                ' Each section is written to titulos.ini through LogBoleto.log. A write error is
                ' only shown, and ws_erro is set to 0 in every case.
                LogBoleto.log(ws_linha, PathAcBrNfeMonitor & "\arqs\titulos.ini")

            Catch ex As Exception
                MsgBox("Erro Gerando Arquivo Txt. " & Err.Description)

            Finally
                ws_erro = 0

            End Try
            ' Rows without a bank number get banco '077' in the database and in the grid, and
            ' numbanco is blanked in the grid only. Parameters bind numerotitulo first, then
            ' idcliente. Conexao must already exist; GerarBoletoToolStripMenuItem creates it
            ' before calling this routine.
            If GerarBoletoPDF = False Then
                Try
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    MySql = " update recebimento set banco='077'  where numerotitulo=? and idcliente=?"
                    cmd = New OleDb.OleDbCommand(MySql, Conexao)
                    cmd.Parameters.AddWithValue("?", CStr(row.Cells(2).Value))
                    cmd.Parameters.AddWithValue("?", row.Cells(0).Value)
                    cmd.ExecuteNonQuery()
                    row.Cells("banco").Value = "077"
                    row.Cells("numbanco").Value = ""

                Catch ex As Exception
                    MsgBox("Erro atualizando dados no documento: " & row.Cells(2).Value & " - " & Err.Description)

                End Try
            End If
        Next row

        'Fim layout 13

        ws_função = "incluir"
        ' Once all sections are written, the same clear, send and wait cycle runs for
        ' IncluirTitulos, passing the full path of titulos.ini.
        LimparLog.log(PathSaiNfe)

        Threading.Thread.Sleep(1000)
        MeuLog.log("Boleto.IncluirTitulos(" & PathAcBrNfeMonitor & "\arqs\titulos.ini)", PathEntNfe)
        Threading.Thread.Sleep(1000)
        espera = 0
        Do While (Dir(PathSaiNfe, FileAttribute.Normal) = "")
            System.Threading.Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Sub
            End If
        Loop
        System.Threading.Thread.Sleep(1000)

        LerLog.log("", PathSaiNfe)

        Cursor = Cursors.Default
        If ws_ok = False Then
            MsgBox("Erro: " & xmotivo)
        End If

        If MsgBox("Deseja gerar arquivo de remessa ?", vbYesNo + vbQuestion) = vbYes Then

            ' If no account matches the given number and digit, the routine stops before any
            ' remessa command is sent.
            ContaCorrente = oContaCorrente.ConsultarPorDocumento("2606435", "9")
            If ContaCorrente Is Nothing Then
                MsgBox("Conta corrente não localizada, remessa não gerada.", vbCritical)
                Exit Sub
            End If
            ' UltimaRemessa plus one, kept as text. For example, 41 gives "42", which serves both
            ' as the remessa number and as the file name 42.rem in the remessa folder.
            Remessa = ContaCorrente.UltimaRemessa + 1

            'Gerar arquivo de remessa
            ws_função = "Remessa"
            LimparLog.log(PathSaiNfe)
            MeuLog.log("BOLETO.GerarRemessa(" & PathAcBrNfeMonitor & "\remessa\," & Remessa & "," & Remessa & ".rem)", PathEntNfe)

            espera = 0
            Do While (Dir(PathSaiNfe, FileAttribute.Normal) = "")
                Threading.Thread.Sleep(1000)
                espera += 1
                If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                    Exit Sub
                End If
            Loop
            System.Threading.Thread.Sleep(1000)

            LerLog.log("", PathSaiNfe)
            Cursor = Cursors.Default
            ' The counter and the rows' bordero are updated only when the reply reports success.
            ' After a failed GerarRemessa the counter is unchanged, so the next attempt reuses the
            ' same number.
            If ws_ok = False Then
                MsgBox("Erro: " & xmotivo)
            Else

                'Atualiza última remessa
                Try
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    ' Remessa is concatenated into this statement's text, while the per-row
                    ' updates below bind it as a parameter.
                    MySql = " update contacorrente set ultimaremessa ='" & Remessa & "' where conta ='2606435' AND DIGITOCONTA='9' "
                    cmd = New OleDb.OleDbCommand(MySql, Conexao)
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    MsgBox("Erro ao atualizar número da última remessa. " & Err.Description)
                End Try
                'Atualiza a remessa
                For Each row As DataGridViewRow In DataFicha.SelectedRows
                    Try
                        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                        ' bordero gets the remessa number in the database and in the grid. A
                        ' non-empty bordero is what stops the khaki colouring of a not-yet-due
                        ' boleto in VerificarDataGridviewFinanceiro.
                        MySql = " update recebimento set bordero=?  where numerotitulo=? and idcliente=?"
                        cmd = New OleDb.OleDbCommand(MySql, Conexao)
                        cmd.Parameters.AddWithValue("?", Remessa)
                        cmd.Parameters.AddWithValue("?", CStr(row.Cells(2).Value))
                        cmd.Parameters.AddWithValue("?", row.Cells(0).Value)
                        cmd.ExecuteNonQuery()
                        row.Cells("bordero").Value = Remessa

                    Catch ex As Exception
                        MsgBox("Erro atualizando remessa no documento: " & row.Cells(2).Value & " - " & Err.Description)

                    End Try
                Next row
            End If
        End If

        ' contador counts the rows processed, not titles the reply confirmed. Remessa is a form
        ' field, so when no remessa was generated this shows its earlier value, blank on a first
        ' run.
        MsgBox("Operação concluída, foram gerados " & contador & " boletos, Remessa nº " & Remessa, vbInformation)

    End Sub

    ''' <summary>
    ''' Returns the 11-digit number followed by a modulo-11 check digit, and also stores the result
    ''' in NossoNúmero. The carteira is prefixed, and the 13 characters are weighted 2 to 7 from the
    ''' right, cycling back to 2. Remainder 0 gives "0", remainder 1 gives "P", and any other
    ''' remainder gives 11 minus it.
    ''' </summary>
    Public Function CalcularDigito_NossoNumero_Bradesco(Numero As String, carteira As String)
        'Retorna o nosso numero com o digito verificador

        Dim mult As Integer = 2
        Dim total As Integer = 0
        Dim resto As Double
        Dim i As Integer

        ' The loop reads exactly positions 13 down to 1, so carteira plus Numero has to be 13
        ' digits (2 + 11). A shorter string makes Mid return "", which cannot be converted for the
        ' multiplication.
        Numero = carteira & Numero
        For i = 13 To 1 Step -1
            total += mult * Mid(Numero, i, 1)

            mult += 1
            If mult > 7 Then
                mult = 2
            End If
        Next

        Dim DV As String
        ' Example with carteira "19" and Numero "00000000002": the text is "1900000000002". The
        ' last digit 2 × 2 = 4, position 2 gets weight 7 (9 × 7 = 63) and position 1 gets weight 2
        ' (1 × 2 = 2). The total is 69; 69 Mod 11 = 3 and 11 − 3 = 8, so the result is
        ' "000000000028".
        resto = total Mod 11

        resto = 11 - resto
        If resto = 10 Then
            NossoNúmero = Mid(Numero, 3, 11) & "P"
        ElseIf resto = 11 Then
            NossoNúmero = Mid(Numero, 3, 11) & "0"
        Else
            NossoNúmero = Mid(Numero, 3, 11) & CStr(resto)
        End If

        Return NossoNúmero
    End Function

    Private Sub Button3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub CheckBoxSelecionar_CheckedChanged(sender As Object, e As EventArgs)
        If FiltrarPeríodo.Checked = True Then
            FiltrarPeríodo.Checked = False
        Else
            FiltrarPeríodo.Checked = True
        End If


    End Sub

    ''' <summary>
    ''' Ticking this box sets FiltrarPeríodo to False, and that handler clears the combo and adds
    ''' two items. Control then returns here, which clears the combo again and leaves five items:
    ''' Vencimento, Pagamento, Emitido, Enviado, Limpar. The final list therefore depends on which
    ''' box the user clicked.
    ''' </summary>
    Private Sub CheckBoxBaixar_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxBaixar.CheckedChanged
        If CheckBoxBaixar.Checked = True Then
            FiltrarPeríodo.Checked = False
            ComboPeríodo.Items.Clear()
            ComboPeríodo.Items.Add("Vencimento")
            ComboPeríodo.Items.Add("Pagamento")
            ComboPeríodo.Items.Add("Emitido")
            ComboPeríodo.Items.Add("Enviado")
            ComboPeríodo.Items.Add("Limpar")
        Else
            FiltrarPeríodo.Checked = True
        End If


    End Sub

    Private Sub DataFicha_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataFicha.CellClick

    End Sub

    ''' <summary>
    ''' Tela is set so that ExplorarClientes can tell it was opened from this screen.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        Tela = "RecebimentosExplorarFicha"
        ExplorarClientes.Show()
    End Sub

    ''' <summary>
    ''' Clears the client filter and reruns the current query through the Filtro button, which
    ''' applies its own checks.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        CódigoCliente.Text = ""
        Nomecli.Text = ""
        Filtro.PerformClick()
    End Sub

    Private Sub CódigoCliente_TextChanged_1(sender As Object, e As EventArgs) Handles CódigoCliente.TextChanged

    End Sub

    ''' <summary>
    ''' Enter in the code box looks up the client, shows its RazaoSocial in Nomecli and refreshes
    ''' the grid. An unknown code leaves the filter and the grid as they were.
    ''' </summary>
    Private Sub CódigoCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CódigoCliente.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            Cliente = oCliente.ConsultarClientePorCódigo(CódigoCliente.Text)

            If Cliente Is Nothing Then
                MsgBox("Cliente não encontrado.", MsgBoxStyle.Information)
                Exit Sub
            End If
            Nomecli.Text = Cliente.RazaoSocial
            Filtro.PerformClick()

        End If

    End Sub

    Private Sub DataFicha_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataFicha.CellContentDoubleClick

    End Sub

    ''' <summary>
    ''' Builds a PDF listing of the grid rows in their displayed order, with a company header, one
    ''' line per title, a total and page numbers. It saves the file under arquivos with a
    ''' timestamped name and opens it. The _MM methods take positions in millimetres, and ly is the
    ''' vertical position of the next line.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If ComboPeríodo.Text.Trim = "" Then
            MsgBox("Selecionar tipo de consulta.", MsgBoxStyle.Information)
            Exit Sub
        End If


        Cursor = Cursors.WaitCursor

        Dim r As New Report(New PdfFormatter)
        Dim P0 As New Page(r)
        Dim F As New FontDef(r, "Arial")
        Dim CodeNF As New FontDef(r, FontDef.StandardFont.CourierOblique)

        Dim FontNorm_11 As New FontPropMM(F, 2)
        Dim FontNorma_17 As New FontPropMM(F, 4)
        FontNorma_17.bBold = True
        Dim FontNorma_11 As New FontPropMM(F, 2)
        FontNorma_11.bBold = True
        Dim PenNorm As New PenPropMM(r, 0.2, Color.Black)
        Dim PenGrossa As New PenPropMM(r, 0.4, Color.Black)
        Dim FontBar_11 As New FontPropMM(CodeNF, 1.4)
        Dim CodeNF_14 As New FontPropMM(CodeNF, 2.5)
        Dim CodeNF_16 As New FontPropMM(CodeNF, 3.2)
        Dim FontCB39 As New FontDef(r, "c39hrp36dltt")
        Dim FontCB39_30 As New FontPropMM(New FontDef(r,
            FontDef.StandardFont.Courier), 5)

        Dim ly As Integer = 41
        Dim N_Pag As Integer = 0
        Dim Saldo As Decimal
        'Logomarca


        If Dir(App_Path() & "\Imagens\Logo.jpg", FileAttribute.Normal) <> "" Then
            Dim jpgPath As String = (App_Path() & "\Imagens\Logo.jpg")

            ' The logo is drawn only when Imagens\Logo.jpg exists; Dir returns "" when it does
            ' not.
            P0.AddCB_MM(30, 20, New RepImageMM(jpgPath, 50, 20))
        End If

        ' Empresas is reloaded for CódigoDaEmpresa. Its name, its address line and, when not
        ' DBNull, EndEntrega labelled as e-mail form the header.
        Empresas = oEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)

        ly = 10
        P0.AddCB_MM(5, New RepString(FontNorma_17,
    Empresas.RazaoSocial))

        Dim l3 As String
        l3 = Trim(Empresas.Endereço) & "," & Trim(Empresas.Numero) & " - " & Trim(Empresas.Bairro) & " - " & Trim(Empresas.Cidade) & " - " & Trim(Empresas.Estado) & " CEP:" & Trim(Empresas.Cep)
        P0.AddCB_MM(9, New RepString(FontNorm_11, l3))
        Dim TXT4 As String = "Fone: " & Trim(Empresas.Fone)

        If Not IsDBNull(Empresas.EndEntrega) Then

            P0.AddCB_MM(12, New RepString(FontNorm_11, " e-mail: " & Trim(Empresas.EndEntrega)))
        End If
        ' Time and date are printed at x = 190 on the first page only.
        P0.AddLT_MM(190, ly, New RepString(FontNorm_11, TimeOfDay))
        P0.AddLT_MM(190, ly + 5, New RepString(FontNorm_11, Date.Today))
        ly = ly + 8
        P0.AddCB_MM(100, ly, New RepString(CodeNF_14, "Relatório : " & ComboPeríodo.Text))
        ly = ly + 2
        ' The caption's column titles are spaced with blanks; the data below uses x positions 5,
        ' 15, 95, 115, 135, 150, 185 (right-aligned) and 200.
        P0.AddLT_MM(5, ly, New RepString(FontNorm_11, "Código/Nome                                                                                              Número do título                           Emissão    Vencimento                Valor     Pagamento"))


        ly = ly + 3
        P0.AddLT_MM(5, ly, New RepLineMM(PenNorm, 200, 0))
        ly = ly + 1

        ' Rows come from DataFicha, so the report follows the current filter. Lookups by column
        ' name ignore case, so "Número do titulo" finds the Número do Titulo column.
        For Each row As DataGridViewRow In DataFicha.Rows

            P0.AddLT_MM(5, ly, New RepString(FontNorm_11, DataFicha.Rows(row.Index).Cells("Cliente").Value))
            P0.AddLT_MM(15, ly, New RepString(FontNorm_11, Mid(DataFicha.Rows(row.Index).Cells("nome").Value, 1, 50)))
            P0.AddLT_MM(95, ly, New RepString(FontNorm_11, DataFicha.Rows(row.Index).Cells("Número do titulo").Value))
            P0.AddLT_MM(115, ly, New RepString(FontNorm_11, DataFicha.Rows(row.Index).Cells("documento").Value))
            P0.AddLT_MM(135, ly, New RepString(FontNorm_11, DataFicha.Rows(row.Index).Cells("emissão").Value))
            P0.AddLT_MM(150, ly, New RepString(FontNorm_11, DataFicha.Rows(row.Index).Cells("vencimento").Value))
            ' Valor is right-aligned at 185. FormatNumber accepts both the SQL decimal and the
            ' non-SQL formatted text.
            P0.AddRT_MM(185, ly, New RepString(FontNorm_11, FormatNumber(DataFicha.Rows(row.Index).Cells("valor").Value, 2)))
            If Not IsDBNull(DataFicha.Rows(row.Index).Cells("pagamento").Value) Then

                P0.AddLT_MM(200, ly, New RepString(FontNorm_11, DataFicha.Rows(row.Index).Cells("pagamento").Value))
            End If
            ' Saldo adds the two-decimal text converted back to Decimal, which depends on the
            ' culture parsing it. For example, "1.234,50" under a comma-decimal culture adds
            ' 1234.50.
            Saldo += FormatNumber(DataFicha.Rows(row.Index).Cells("valor").Value, 2)
            ly = ly + 3

            ' Each line takes 3 mm. Past 280 the page gets a bottom rule at 289 and its number,
            ' and a new page starts with the caption at 10 and data at 16. The first page,
            ' starting at 24, holds 86 rows; later pages hold 89.
            If ly > 280 Then
                P0.AddLT_MM(5, 289, New RepLineMM(PenNorm, 200, 0))
                N_Pag = N_Pag + 1
                ly = ly + 3
                P0.AddCB_MM(197, ly + 6, New RepString(FontNorm_11, "Página. " & N_Pag))
                P0 = New Page(r)
                ly = 10
                P0.AddLT_MM(5, ly, New RepString(FontNorm_11, "Código/Nome                                                                                              Número do título                           Emissão    Vencimento                Valor     Pagamento"))
                ly = ly + 3
                P0.AddLT_MM(5, ly, New RepLineMM(PenNorm, 200, 0))
                ly = ly + 3

            End If

        Next row

        ly = ly + 3
        P0.AddLT_MM(5, ly, New RepLineMM(PenNorm, 200, 0))
        ' The total is drawn at 170 only when it is positive; a zero or negative sum leaves just
        ' the closing rule.
        If Saldo > 0 Then
            ly = ly + 3


            P0.AddRT_MM(170, ly, New RepString(FontNorm_11,
               FormatNumber(Saldo, 2)))
        End If


        ly = ly + 3
        ' If the total pushed ly past 280, the closing footer goes on a fresh page, and N_Pag
        ' counts that page too.
        If ly > 280 Then
            P0.AddLT_MM(5, 289, New RepLineMM(PenNorm, 200, 0))
            N_Pag = N_Pag + 1
            P0.AddCB_MM(197, ly + 6, New RepString(FontNorm_11, "Página. " & N_Pag))
            P0 = New Page(r)
            ly = 6
        End If

        P0.AddLT_MM(5, ly + 5, New RepLineMM(PenNorm, 200, 0))
        ' This last increment counts the final page, so its "Página." shows the total number of
        ' pages.
        N_Pag = N_Pag + 1

        P0.AddCB_MM(197, 292, New RepString(FontNorm_11, "Página. " & N_Pag))
        P0.AddCB_MM(18, 292, New RepString(FontNorm_11, "Pedido: ZQT"))

        ' The file name ends with the date as ddMMyyyy followed by HHmmss. Slashes and colons are
        ' stripped because they are not allowed in file names.
        Dim saida As String = App_Path() & "\arquivos\relatórioRecebimentos-" & Format(Date.Today, "dd/MM/yyyy").Replace("/", "") & Format(TimeOfDay, "HH:mm:ss").Replace(":", "")
        Try
            r.Save(saida & ".pdf")

            ' Process.Start opens the PDF with the program associated with .pdf. A save or open
            ' failure is caught and shown.
            System.Diagnostics.Process.Start(saida & ".pdf")

        Catch ex As Exception
            MsgBox("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try
        Cursor = Cursors.Default

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' The context menu opens only on a right click on a cell, at the mouse position.
    ''' </summary>
    Private Sub DataFicha_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataFicha.CellMouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip1.Show(Cursor.Position)
        End If
    End Sub

    Private Sub ContextMenuStrip1_Opening_1(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    ''' <summary>
    ''' Generates boletos for the selected rows with the bank named in the Boleto-Padrao setting. If
    ''' exactly one row is selected, it already has numbanco (Cells(12)) and its PDF exists, the PDF
    ''' is opened instead and nothing is generated.
    ''' </summary>
    Private Sub GerarBoletoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GerarBoletoToolStripMenuItem.Click

        If DataFicha.SelectedRows.Count = 0 Then
            MsgBox("Favor Selecionar Títulos para Emissão.", vbCritical)
            Exit Sub
        End If

        If DataFicha.SelectedRows.Count = 1 And DataFicha.SelectedRows(0).Cells(12).Value.ToString.Trim <> "" Then
            If File.Exists(App_Path() & "\nfe\boletos\" & DataFicha.SelectedRows(0).Cells(2).Value.ToString & ".pdf") Then
                System.Diagnostics.Process.Start(App_Path() & "\nfe\boletos\" & DataFicha.SelectedRows(0).Cells(2).Value.ToString & ".pdf")
                Exit Sub
            Else
                If Recebimentos.ComboBoleto.Text.Trim.ToUpper = "BOLETO-INTER" Then

                End If
            End If
        End If

        If MsgBox("Confirma emissão dos títulos selecionados?", vbQuestion + vbYesNo) = vbNo Then Exit Sub
        Dim empresa As New Global.Recebimentos.BLL.Empresa

        Cursor = Cursors.WaitCursor

        Dim gb As New GerarBoletoApi.GerarBoletoClass
        Dim dValues As List(Of String)

        ' Conexao is created here because the grid refresh leaves it as Nothing. The API branch
        ' and Gerar_Boleto_Inter_Lote both run their updates on it.
        Conexao = New OleDb.OleDbConnection(ConnectionString)

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        For Each row As DataGridViewRow In DataFicha.SelectedRows

            ' The setting is read for each row and trimmed and upper-cased before matching, so a
            ' value in any case with surrounding spaces still selects its branch.
            Select Case Trim(Fu_le_Meuini("Boleto-Padrao", "boleto", 20)).ToUpper
                Case "BOLETO-INTER-API"
                    Try
                        Dim bInter As New GerarBoletoApi.BancoInter(App_Path() & "\certificado.pfx", "<senha-do-certificado>", "<conta-corrente>")
                        ' GerarBoleto receives the title number, client code, company code and
                        ' both connection strings, and returns a dictionary. A missing key raises
                        ' an exception; the outer Catch shows its message, and the loop continues
                        ' with the next row.
                        Dim Dados As Dictionary(Of String, String) = bInter.GerarBoleto(row.Cells(2).Value, row.Cells(0).Value, CódigoDaEmpresa, ConnectionString, ConnectionStringempresa)
                        ' An empty nossonumero is reported, and the row is left unchanged in the
                        ' database and the grid.
                        If Dados("nossonumero").Trim = "" Then
                            MsgBox("Erro na geração do boleto.", vbCritical)

                            'Retorno a linha digitavel, codigo de barras
                        Else
                            Try
                                ' On success the row gets banco '077', numbanco from nossonumero
                                ' and codbarras from linhadigitavel, in both the database and the
                                ' grid. BoletoPDF's bytes are then written to
                                ' nfe\boletos\<title>.pdf, the path that the view, print and
                                ' e-mail actions look for.
                                MySql = " update recebimento set banco='077',numbanco =?,codbarras=?  where numerotitulo=? and idcliente=?"
                                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                                cmd.Parameters.AddWithValue("?", Dados("nossonumero"))
                                cmd.Parameters.AddWithValue("?", Dados("linhadigitavel"))
                                cmd.Parameters.AddWithValue("?", CStr(row.Cells(2).Value))
                                cmd.Parameters.AddWithValue("?", row.Cells(0).Value)
                                cmd.ExecuteNonQuery()
                                row.Cells("banco").Value = "077"
                                row.Cells("numbanco").Value = Dados("nossonumero")

                                Dim bol = New GerarBoletoApi.BancoInter(App_Path() & "certificado.pfx", "<senha-do-certificado>", "<conta-corrente>")

                                Dim arq As Object


                                arq = bInter.BoletoPDF(Dados("nossonumero"))
                                If Not arq Is Nothing Then
                                    System.IO.File.WriteAllBytes(App_Path() & "\nfe\boletos\" & row.Cells(2).Value & ".pdf", arq)
                                Else
                                    MsgBox("erro ao gerar boleto " & Err.Description, vbCritical)

                                End If


                            Catch ex As Exception
                                MsgBox("Erro Atualizando Número do banco. " & Err.Description)
                            End Try
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                ' This case hands all selected rows to Gerar_Boleto_Inter_Lote at once and leaves
                ' the handler. The loop therefore runs only once, and the closing count message is
                ' skipped.
                Case "BOLETO-INTER"
                    Gerar_Boleto_Inter_Lote()
                    Exit Sub
                Case "BOLETO-BRADESCO"
                    ' These calls return a list, and elements 0, 1 and 3 of it are copied into the
                    ' grid below.
                    dValues = gb.GerarBoletoBradesco(1, row.Cells(0).Value, row.Cells(2).Value, False, True, False, False, False)
                Case "BOLETO-ITAU"
                    dValues = gb.GerarBoletoItau(1, row.Cells(0).Value, row.Cells(2).Value, False, True, False, False)
                Case "BOLETO-CAIXA"
                    dValues = gb.GerarBoletoCaixa(1, row.Cells(0).Value, row.Cells(2).Value, False, True, False, False)
                Case "BOLETO-SANTANDER"
                    dValues = gb.GerarBoletoSantander(1, row.Cells(0).Value, row.Cells(2).Value, False, True, False, False)
                Case "BOLETO-BRASIL"
                    dValues = gb.GerarBoletoBrasil(1, row.Cells(0).Value, row.Cells(2).Value, False, True, False, False, False)
                Case Else
                    MsgBox("Verificar Boleto Padrão, Operação Cancelada.", vbCritical)
                    Exit Sub
            End Select
            ' Settings starting with BOLETO-INTER already updated their row inside their own
            ' branch. For the other banks, dValues(0), (1) and (3) go into columns 9 (Banco), 10
            ' (Agencia) and 12 (numbanco).
            If Trim(Fu_le_Meuini("Boleto-Padrao", "boleto", 20)).ToUpper.StartsWith("BOLETO-INTER") Then

            ElseIf dValues IsNot Nothing Then
                row.Cells(9).Value = dValues(0)
                row.Cells(10).Value = dValues(1)

                row.Cells(12).Value = dValues(3)
            End If
        Next row

        Cursor = Cursors.Default
        ' The count is the number of selected rows, whatever happened to each one.
        MsgBox("Operação Concluída, Foram Processados: " & DataFicha.SelectedRows.Count & " Títulos.", vbInformation)
    End Sub

    ''' <summary>
    ''' Sends each selected title's PDF to the client's emailnfe address, choosing the message by
    ''' due date. It then marks the title as sent (boleto = 1, Agencia = "Enviado" plus today's
    ''' date) and copies the PDF into an enviados folder. Rows without a PDF or an address are
    ''' warned about or skipped, and the loop continues.
    ''' </summary>
    Private Sub EnviarBoletoPorEmailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnviarBoletoPorEmailToolStripMenuItem.Click
        Dim empresa As New Global.Recebimentos.BLL.Empresa
        Dim Empresas As New Global.Recebimentos.Model.Empresa
        Empresas = empresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", vbCritical)
        End If
        If DataFicha.SelectedRows.Count = 0 Then
            MsgBox("Favor Selecionar Títulos para Emissão.", vbCritical)
            Exit Sub
        End If
        If MsgBox("Confirma envio de e-mail para os títulos selecionados?", vbQuestion + vbYesNo) = vbNo Then Exit Sub

        ' Both connections are opened up front, so a database failure stops the handler before any
        ' e-mail is sent.
        conexaoReceber = New OleDb.OleDbConnection(ConnectionString)

        Try

            If conexaoReceber.State = ConnectionState.Closed Then conexaoReceber.Open()

            Conexao = New OleDb.OleDbConnection(ConnectionString)

            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        Catch ex As Exception
            MsgBox("Erro na abertura do banco de dados (Receber): " & Err.Description, 0 + 16)
            Exit Sub
        End Try
        Cursor = Cursors.WaitCursor

        Dim sBody As String
        Dim sEmail As String = ""
        Dim sanexo As String
        ws_função = "Email"

        contador = 0

        ' The extra text is prefixed to the form fields themselves, so sending twice with text in
        ' the box prefixes it twice. The overdue message gets no prefix.
        If txtMensagemAdicional.Text.Trim <> "" Then

            ws_mensagem = txtMensagemAdicional.Text & "<br/><br/>" & ws_mensagem
            ws_mensagemReenvio = txtMensagemAdicional.Text & "<br/><br/>" & ws_mensagemReenvio
        End If

        For Each row As DataGridViewRow In DataFicha.SelectedRows
            ws_cliente = row.Cells(0).Value
            MySql = "select * from Clientes where codigocliente =?"

            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", row.Cells(0).Value)
            cmd.CommandTimeout = 0
            ' One client read per row; CommandTimeout 0 removes the time limit on the query.
            MyDrCliente = cmd.ExecuteReader
            sEmail = ""

            Try
                ' When no client row exists, a message is shown and the Item read that follows
                ' throws; the Catch reports that as a second message. sEmail then stays empty, so
                ' no e-mail is sent.
                If MyDrCliente.Read = False Then
                    Cursor = Cursors.Default
                    MsgBox("Cliente : " & ws_cliente & ", Não Encontrado, Documento: " & row.Cells(2).Value)

                End If

                sEmail = Trim(MyDrCliente.Item("emailnfe"))

            Catch ex As Exception
                Cursor = Cursors.Default

                MsgBox("Erro Durante Leitura de Clientes." & Err.Description)

            End Try
            MyDrCliente.Close()
            ' sanexo, the attachment path, points to the public folder when PastaPublica is set,
            ' otherwise to the local boletos folder. The check below looks in the local folder
            ' first either way.
            If RecebimentosModulo.PastaPublica.Trim <> "" Then
                sanexo = PastaPublica & "/" & Trim(row.Cells(2).Value) & ".pdf"

            Else
                sanexo = App_Path() & "\nfe\boletos\" & Trim(row.Cells(2).Value) & ".pdf"
            End If

            ' Sending happens only in the ElseIf, that is, only when the local PDF exists. A
            ' missing local file gets a warning or, with PastaPublica set and the file found
            ' there, no action at all.
            If File.Exists(App_Path() & "\nfe\boletos\" & Trim(row.Cells(2).Value) & ".pdf") = False Then
                If RecebimentosModulo.PastaPublica.Trim <> "" Then
                    If File.Exists(PastaPublica & Trim(row.Cells(2).Value) & ".pdf") = False Then

                        Cursor = Cursors.Default

                        MsgBox("Boleto Não Encontrado: " & PastaPublica & row.Cells(2).Value & ", Verificar.", vbExclamation)

                    End If

                Else
                    Cursor = Cursors.Default

                    MsgBox("Boleto Não Encontrado: " & App_Path() & "\nfe\boletos\" & row.Cells(2).Value & ", Verificar.", vbExclamation)
                End If
            ElseIf Trim(sEmail) <> "" Then

                sBody = Empresas.Fantasia & " - Boleto " & Trim(row.Cells(2).Value)

                Cursor = Cursors.WaitCursor
                Dim oEmail As New Email
                ' A title due today (compared with today's short date text) gets
                ' ws_mensagemReenvio. A title due earlier gets ws_mensagemAtraso; for example, due
                ' 3 days ago gives DateDiff = -3. Any later due date gets ws_mensagem.
                If row.Cells("vencimento").Value = Date.Today.ToShortDateString Then

                    oEmail.EnviaEmail(sEmail, Trim(sBody), Trim(ws_mensagemReenvio), sanexo, row.Cells(2).Value)
                ElseIf DateDiff("d", Format(Date.Today, "dd/MM/yyyy"), row.Cells("vencimento").Value) < 0 Then
                    oEmail.EnviaEmail(sEmail, Trim(sBody), Trim(ws_mensagemAtraso), sanexo, row.Cells(2).Value)
                Else
                    oEmail.EnviaEmail(sEmail, Trim(sBody), Trim(ws_mensagem), sanexo, row.Cells(2).Value)
                End If


                Cursor = Cursors.Default
                ' ws_erro equal to 1 after EnviaEmail counts as a failed send, and the title is
                ' then neither logged nor marked.
                If ws_erro = 1 Then
                    MsgBox("Erro no envio do e-mail: " & row.Cells(2).Value, vbCritical)
                Else

                    MeuLog.log(Date.Now & " - Recebimento - boleto enviado por email : " & Trim(row.Cells(2).Value), App_Path() & "Logwalleg.dat")
                    ' The status text matches what the Enviado bulk option writes, so the Agencia
                    ' column shows the same thing either way.
                    MySql = "update recebimento set boleto=1, Agencia ='Enviado " & Today.ToShortDateString & "' where numerotitulo=? And  idcliente =?"
                    'comando
                    Try
                        cmd = New OleDb.OleDbCommand(MySql, Conexao)
                        cmd.Parameters.AddWithValue("?", Trim(row.Cells(2).Value))
                        cmd.Parameters.AddWithValue("?", row.Cells(0).Value)
                        cmd.ExecuteNonQuery()

                        row.Cells("Agencia").Value = "Enviado " & Today.ToShortDateString

                    Catch ex As Exception
                        Cursor = Cursors.Default
                        MsgBox("Erro atualizando status do boleto." & Err.Description)

                    End Try
                    ' The copy to the enviados folder runs after the database update and reports
                    ' its own failure, so a title can be marked as sent without a copy.
                    If RecebimentosModulo.PastaPublica.Trim <> "" Then
                        Try

                            If File.Exists(PastaPublica & "\Enviados\" & Trim(row.Cells(2).Value) & ".pdf") = False Then
                                File.Copy(PastaPublica & "\" & Trim(row.Cells(2).Value) & ".pdf", PastaPublica & "\enviados\Reenv-" & Trim(row.Cells(2).Value) & ".pdf")
                            Else

                                File.Copy(PastaPublica & "\" & Trim(row.Cells(2).Value) & ".pdf", PastaPublica & "\enviados\Reenv-" & Trim(row.Cells(2).Value) & ".pdf")
                            End If
                        Catch ex As Exception
                            MsgBox("Erro enviando boleto para pasta enviados. " & Err.Description)
                        End Try
                    Else

                        'enviados local
                        Try
                            ' The first send copies the PDF as enviados\<title>.pdf. Later sends
                            ' keep that copy and write enviados\Reenv-<title>.pdf, deleting any
                            ' old Reenv file first, because File.Copy without the overwrite flag
                            ' fails when the target exists.
                            If File.Exists(App_Path() & "\nfe\boletos\enviados\" & Trim(row.Cells(2).Value) & ".pdf") = False Then
                                Try
                                    File.Copy(App_Path() & "\nfe\boletos\" & Trim(row.Cells(2).Value) & ".pdf", App_Path() & "\nfe\boletos\enviados\" & Trim(row.Cells(2).Value) & ".pdf")

                                Catch ex As Exception
                                    MsgBox("Erro ao substituir boleto enviado.", vbInformation)

                                End Try

                            Else
                                If File.Exists(App_Path() & "\nfe\boletos\enviados\Reenv-" & Trim(row.Cells(2).Value) & ".pdf") Then
                                    File.Delete(App_Path() & "\nfe\boletos\enviados\Reenv-" & Trim(row.Cells(2).Value) & ".pdf")
                                End If

                                File.Copy(App_Path() & "\nfe\boletos\" & Trim(row.Cells(2).Value) & ".pdf", App_Path() & "\nfe\boletos\enviados\Reenv-" & Trim(row.Cells(2).Value) & ".pdf")

                            End If
                        Catch ex As Exception
                            MsgBox("Erro enviando boleto para pasta enviados. " & Err.Description)
                        End Try
                    End If
                End If
            End If

            ' Repaints the form after each row so grid changes show while the loop is still
            ' running.
            Refresh()

        Next row
        ' contador is reset to 0 before the loop and decides which closing message appears.
        If contador = 0 Then
            MsgBox("E-mail não enviado, verificar configuração.", vbCritical)
        Else
            MsgBox("Operação Concluída, Foram Enviados " & contador & " Documentos.", vbInformation)
        End If

    End Sub

    ''' <summary>
    ''' Opens only the first selected row's PDF, from the local boletos folder, with the program
    ''' associated with .pdf.
    ''' </summary>
    Private Sub VisualizarBoletoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VisualizarBoletoToolStripMenuItem.Click

        If DataFicha.SelectedRows.Count = 0 Then
            MsgBox("Favor Selecionar Títulos.", vbCritical)
            Exit Sub
        End If
        If File.Exists(App_Path() & "\nfe\boletos\" & Trim(DataFicha.SelectedRows(0).Cells(2).Value) & ".pdf") Then
            System.Diagnostics.Process.Start(App_Path() & "\nfe\boletos\" & Trim(DataFicha.SelectedRows(0).Cells(2).Value) & ".pdf")
        Else
            MsgBox("Boleto não encontrado.", vbInformation)

        End If

    End Sub

    Private Sub WhatsAppToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WhatsAppToolStripMenuItem.Click
        If MsgBox("Confirma envio de mensagem para os documentos selecionados?", vbQuestion + vbYesNo) = vbNo Then Exit Sub

        If DataFicha.SelectedRows.Count = 0 Then
            MsgBox("Favor Selecionar documento para envio.", vbCritical)
            Exit Sub
        End If

        Dim empresa As New Global.Recebimentos.BLL.Empresa

        Cursor = Cursors.WaitCursor

        Conexao = New OleDb.OleDbConnection(ConnectionString)

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        Dim Chat As String

        For Each row As DataGridViewRow In DataFicha.SelectedRows

        Next row
        Cursor = Cursors.Default

        MsgBox("Operação Concluída, Foram Processados: " & DataFicha.SelectedRows.Count & " Títulos.", vbInformation)

    End Sub

    Private Sub ImprimirBoletoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirBoletoToolStripMenuItem.Click
        If DataFicha.SelectedRows.Count = 0 Then
            MsgBox("Favor Selecionar Títulos.", vbCritical)
            Exit Sub
        End If

        If File.Exists(App_Path() & "\nfe\boletos\" & Trim(DataFicha.SelectedRows(0).Cells(2).Value) & ".pdf") Then
            ' The "print" verb asks the associated PDF program to print the file, which requires
            ' UseShellExecute to be True. Only the first selected row is printed.
            System.Diagnostics.Process.Start(New ProcessStartInfo With {
                .Verb = "print",
                .WindowStyle = ProcessWindowStyle.Hidden,
                .FileName = App_Path() & "\nfe\boletos\" & Trim(DataFicha.SelectedRows(0).Cells(2).Value) & ".pdf",
                .UseShellExecute = True
            })
        Else
            MsgBox("Boleto não encontrado.", vbInformation)
        End If
    End Sub

    ''' <summary>
    ''' Exports every grid row to a new Excel workbook through late-bound COM, so Excel has to be
    ''' installed. Headers go in row 1 and data starts at row 2. The file is saved under arquivos
    ''' and then shown.
    ''' </summary>
    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click

        Cursor = Cursors.WaitCursor
        Dim ExcelApp = CreateObject("Excel.Application")

        ExcelApp.WorkBooks.Add()
        Dim ws = ExcelApp.ActiveWorkBook.ActiveSheet
        'Imprimir Excel
        ws.Cells(1, 1).Value = "Cliente"
        ws.Cells(1, 2).Value = "Nome"
        ws.Cells(1, 3).Value = "Documento"
        ws.Cells(1, 4).Value = "Tipo"
        ws.Cells(1, 5).Value = "Emissão"
        ws.Cells(1, 6).Value = "Vencimento"
        ws.Cells(1, 7).Value = "Valor"

        Dim Saldo As Decimal
        Dim i As Integer = 1

        ' i counts sheet rows: three grid rows fill rows 2-4, and the total lands in column 7 of
        ' row 5. A payment date that is not DBNull goes in column 8.
        With ws
            For Each row As DataGridViewRow In DataFicha.Rows
                i = i + 1

                .Cells(i, 1).Value = DataFicha.Rows(row.Index).Cells("Cliente").Value
                .Cells(i, 2).Value = Mid(DataFicha.Rows(row.Index).Cells("nome").Value, 1, 50)
                .Cells(i, 3).Value = DataFicha.Rows(row.Index).Cells("Número do titulo").Value
                .Cells(i, 4).Value = DataFicha.Rows(row.Index).Cells("documento").Value
                .Cells(i, 5).Value = DataFicha.Rows(row.Index).Cells("emissão").Value
                .Cells(i, 6).Value = DataFicha.Rows(row.Index).Cells("vencimento").Value
                .Cells(i, 7).Value = FormatNumber(DataFicha.Rows(row.Index).Cells("valor").Value, 2)
                If Not IsDBNull(DataFicha.Rows(row.Index).Cells("pagamento").Value) Then

                    .Cells(i, 8).Value = DataFicha.Rows(row.Index).Cells("pagamento").Value
                End If
                ' Same culture-dependent conversion of the formatted value back to Decimal as in
                ' the PDF report.
                Saldo += FormatNumber(DataFicha.Rows(row.Index).Cells("valor").Value, 2)

            Next row
        End With

        ws.Cells(i + 1, 7).Value = FormatNumber(Saldo, 2)
        If Directory.Exists(App_Path() & "arquivos") = False Then
            Directory.CreateDirectory(App_Path() & "arquivos")
        End If

        ' Slashes in the date become dashes and colons in the time are removed, so the name is a
        ' valid file name.
        Dim saida As String = App_Path() & "arquivos\" & "Recebimentos-" & (Replace(Date.Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "")) & ".xlsx"
        Try
            ws.columns.autofit()
            ws.Saveas(saida)
            ExcelApp.visible = True

            ws = Nothing
            ExcelApp = Nothing
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)

        End Try
        Cursor = Cursors.Default

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Sums valor over the selected rows into the shared SomaValorTotal and shows it unformatted in
    ''' LblSaldo, replacing the filter total until the next query.
    ''' </summary>
    Private Sub SomarSelecionadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SomarSelecionadosToolStripMenuItem.Click
        If DataFicha.SelectedRows.Count = 0 Then
            MsgBox("Favor selecionar documentos.", vbCritical)
            Exit Sub
        End If

        SomaValorTotal = 0
        For Each row As DataGridViewRow In DataFicha.SelectedRows
            SomaValorTotal += row.Cells("valor").Value
        Next row
        LblSaldo.Text = SomaValorTotal

    End Sub

End Class
