' Builds a cash-desk report of orders and their receipts for the date range typed on frmHome, in
' two independent ways. OrganizaRelatorio_Sintetico2 makes a PDF with Root.Reports in one pass: it
' lists each order with its receipts, calls ImprimirRecebimentosDoDia whenever the order date
' changes, adds a per-type summary of the period, then saves and opens the file. Begin_Print,
' Print_Page and End_Print serve a PrintDocument instead. Begin_Print builds the shared filter,
' and Print_Page draws one page per call, keeping open readers and flag fields between calls so a
' long listing continues on the next page. End_Print clears that state.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Windows.Forms
Imports Root.Reports


Public Class cRelatorioSintetico2
    
    ''' <summary>
    ''' Used by the PDF path: ListadePedidos receives the items of one order, and its first item
    ''' supplies the order's number, date and seller code.
    ''' </summary>
    Dim Opedidos as New BLL.Pedidos
    Dim ListadePedidos as New List(of Model.Pedidos)

    Dim OProdutos as New BLL.Produtos
    Dim Produtos as New model.Produtos

    ''' <summary>
    ''' ocaixa returns the receipt rows of one document into Caixa. OVendedor resolves the seller
    ''' code into Vendedor, whose nome goes to Nomevendedor, or "Não cadastrado" when none is found.
    ''' </summary>
    Dim ocaixa as New BLL.Caixa
    Dim Caixa as New List(of Model.Caixa)
    dim OVendedor as New BLL.Vendedor
    Dim Vendedor as New model.Vendedor

    Dim Nomevendedor as String

    ''' <summary>
    ''' Alignments are set at the start of Print_Page. Centralizado centres text on the x given,
    ''' CresceDireita starts text at x, and CresceEsquerda ends text at x, so money columns line up
    ''' on their right edge.
    ''' </summary>
    Dim Centralizado As New StringFormat(StringFormat.GenericDefault)
    Dim CresceDireita As New StringFormat(StringFormat.GenericDefault)
    Dim CresceEsquerda As New StringFormat(StringFormat.GenericDefault)
    Dim LinhaReta As New Pen(Color.Black, 1)
    Dim FonteRodaPe As New Font("Arial", 8)                                ' Rodape
    Dim FontePadrao2 As New Font("Arial", 10)                               ' Fonte padrão dos relatórios
    Dim FontePadrao As New Font("Arial", 12)                               ' Fonte padrão dos relatórios
    Dim FontePadraoNegrito As New Font("Arial", 12, FontStyle.Bold)
    Dim FonteTitulo As New Font("Arial", 20)                              ' Fonte para titulos dos relatorios
    Dim FonteTituloNegrito As New Font("Arial", 20, FontStyle.Bold)
    Dim FonteSubTitulo As New Font("Arial", 16)
    Dim FonteSubTituloNegrito As New Font("Arial", 16, FontStyle.Bold)
    Dim LinhaPontilhada As String = "--------------------------------------------"

    ''' <summary>
    ''' impFiltro is the WHERE clause built by Begin_Print and reused by the queries in Print_Page.
    ''' When an order range is given it holds two positional markers, taking the first order and
    ''' then the last.
    ''' </summary>
    Dim impFiltro As String
    Dim impPedInicial As String
    Dim impPedFinal As String
    Dim impDataInicial As Date
    Dim impDataFinal As Date
    ''' <summary>
    ''' rLinhaAtual is the vertical drawing position on the current printed page, in the Graphics
    ''' units of the print event. totalDeLinhas is that page's bottom margin in the same units.
    ''' </summary>
    Dim rLinhaAtual As Int32 = 0
    Dim totalDeLinhas As Integer
    ''' <summary>
    ''' d1 holds the date whose receipts are being grouped and d2 the date of the row just read.
    ''' atualizaData marks that the next row read is the first one, which only sets d1.
    ''' </summary>
    Dim d1 As Date
    Dim d2 As Date
    Dim atualizaData As Boolean = True
    ''' <summary>
    ''' Paging flags for Print_Page. novaPage sends the closing totals to a new page, and
    ''' novaPageProd continues a product list on a new page. continuaWhilePed keeps the open orders
    ''' reader instead of querying again, and continuaWhilaProd resumes the open products reader of
    ''' the current order.
    ''' </summary>
    Dim novaPage As Boolean
    Dim novaPageProd As Boolean
    Dim continuaWhilePed As Boolean = false
    Dim continuaWhilaProd As Boolean = false

    ''' <summary>
    ''' Builds the PDF report. It reads the distinct documents of the period, prints one line per
    ''' order with its receipts and prints per-day receipt totals at each date change. It ends with
    ''' a grand total and a per-type summary of the period. When there are no rows or the read
    ''' fails, it shows a message, closes the connection and stops before any PDF exists.
    ''' </summary>
    Sub OrganizaRelatorio_Sintetico2()

        Cursor.Current = Cursors.WaitCursor

        Dim ImpressoraDefault As New System.Drawing.Printing.PrintDocument
        ImpressoraDefault.PrinterSettings.PrinterName = frmHome.lblImpressoraSelected.Text

        conexao = New OleDb.OleDbConnection(connectionString)

        ' The range and dates are copied into the fields. CDate throws if a date box holds text
        ' that is not a date.
        With frmHome
            impPedInicial = .txtPedInicial.Text
            impPedFinal = .txtPedFinal.Text
            impDataInicial = CDate(.dateInicial.Text)
            impDataFinal = CDate(.dateFinal.Text)

        End With

        ' monta sql

        If frmHome.cboxVendedores.Text.Trim = "" Then
            If TipoBcoDados = "SQL" Then
                ' Without a seller filter only caixa is read. In both branches, rows of type '-
                ' Despesas' and rows without a document are left out, and DISTINCT keeps one row
                ' per document, order number and date. SQL Server gets the dates as converted
                ' strings, the other engine as #MM/dd/yyyy# literals.
                sql = "SELECT  distinct documento,caixa.pedidos,caixa.data FROM caixa     "
                sql = sql & " where caixa.data >= '" & ConverteDataSQL(impDataInicial) & "' and caixa.data <= '" & ConverteDataSQL(impDataFinal) & "' and documento is not null  and recebimento <> '- Despesas' "
                sql = sql & " order by data ,documento "
            Else
                sql = "SELECT distinct documento,caixa.pedidos,caixa.data FROM caixa     "
                sql = sql & " where caixa.data >= #" & Format(impDataInicial, "MM/dd/yyyy") & _
                      "# And caixa.data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# And documento Is Not null and recebimento <> '- Despesas' "
                sql = sql & " order by  data,documento "
            End If
        Else
            If TipoBcoDados = "SQL" Then
                ' documento is text, so the order number is cast to text for the join. The single ?
                ' is the seller. Because OLE DB binds by position, the marker count and the
                ' AddWithValue calls must stay equal.
                sql = "SELECT  distinct documento,caixa.pedidos,caixa.data,pedidos.vendedor FROM caixa,pedidos      "
                sql = sql & " where ltrim(rtrim(documento))=cast(pedidos.número as varchar(20)) And caixa.data >= '" & ConverteDataSQL(impDataInicial) & "' and caixa.data <= '" & ConverteDataSQL(impDataFinal) & "' and documento is not null and vendedor=" & "?" & " and recebimento <> '- Despesas' "
                sql = sql & " order by  caixa.data, documento "
            Else
                ' On the non-SQL Server engine, Val turns the text document into a number so it
                ' can match the numeric order number.
                sql = "SELECT distinct documento,caixa.pedidos,caixa.data,pedidos.vendedor FROM caixa,pedidos      "
                sql = sql & " where val(documento)=pedidos.número " & _
                      " and caixa.data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and caixa.data <= #" & Format(impDataFinal, "MM/dd/yyyy") & _
                      "# and documento is not null and vendedor=" & "?" & " and recebimento <> '- Despesas' "
                sql = sql & " order by  caixa.data,documento "
            End If
        End If
        cmd = New OleDb.OleDbCommand(sql, conexao)
        ' The value is added only when the seller branch put its marker in the SQL, so markers and
        ' parameters stay equal in number.
        If frmHome.cboxVendedores.Text.Trim <> "" Then
            cmd.Parameters.AddWithValue("?", frmHome.cboxVendedores.SelectedValue)
        End If

        Try
            If conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If

            myDr1 = cmd.ExecuteReader
            ' An empty period ends the method here, and no PDF is written.
            If Not myDr1.HasRows Then
                MsgBox("Não Existem Pedidos Para Este Período. ")
                myDr1.Close()
                conexao.Close()
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura de Pedidos do Período. " & Err.Description)
            conexao.Close()
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try

        ' inicializações do relatório
        Dim rep As Root.Reports.Report = New Root.Reports.Report(New Root.Reports.PdfFormatter)
        ' Layout below is in millimetres. AddCB_MM centres a string horizontally at a given
        ' height, and AddLT_MM places an item by its top-left corner.
        Dim page As Root.Reports.Page = New Root.Reports.Page(rep)

        Dim fontArial As Root.Reports.FontDef = New Root.Reports.FontDef(rep, "Arial")
        ' This font definition is the standard Courier oblique, not Arial; the title lines use it
        ' through fpTitulo.
        Dim fontArialNegrito As Root.Reports.FontDef = New Root.Reports.FontDef(rep, Root.Reports.FontDef.StandardFont.CourierOblique)

        Dim fp3 As Root.Reports.FontProp = New Root.Reports.FontPropMM(fontArial, 2)
        Dim fpn1 As Root.Reports.FontProp = New Root.Reports.FontPropMM(fontArial, 4)
        fpn1.bBold = True
        Dim fpn2 As Root.Reports.FontProp = New Root.Reports.FontPropMM(fontArial, 2)
        fpn2.bBold = True

        Dim pp1 As Root.Reports.PenProp = New Root.Reports.PenPropMM(rep, 0.2, System.Drawing.Color.Black) ' 0.2 mm width
        Dim pp2 As Root.Reports.PenProp = New Root.Reports.PenPropMM(rep, 0.4, System.Drawing.Color.Black) ' 0.4 mm width

        Dim fpc As Root.Reports.FontProp = New Root.Reports.FontPropMM(fontArialNegrito, 1.8)
        Dim fplancamentos As Root.Reports.FontProp = New Root.Reports.FontPropMM(fontArialNegrito, 2.5)
        Dim fpTitulo As Root.Reports.FontProp = New Root.Reports.FontPropMM(fontArialNegrito, 3.2)

        Dim contaPagina As Integer = 0
        Dim numlinhas As Integer = 41

        page.AddCB_MM(10, New Root.Reports.RepString(fpTitulo, NomeDaEmpresa))
        page.AddCB_MM(15, New Root.Reports.RepString(fpTitulo, "Relatório de Caixa - Sintetico - Pedidos"))
        page.AddCB_MM(16 + 2, New Root.Reports.RepString(fp3, "Período de: " & Format(impDataInicial, "dd/MM/yyyy") & " a " & Format(impDataFinal, "dd/MM/yyyy")))

        page.AddLT_MM(190, 7, New Root.Reports.RepString(fp3, TimeOfDay))
        page.AddLT_MM(190, 4, New Root.Reports.RepString(fp3, Today))

        ' From here, numlinhas is the height in millimetres of the next line. A value of 20 places
        ' the rule just under the header, and each order line adds 5.
        numlinhas = 20
        page.AddLT_MM(5,  numlinhas, New Root.Reports.RepLineMM(pp1, 200, 0))

        ' imprime produtos
        Dim p2 As Integer
        Dim vDespesas As Decimal
        Dim vbrutoMes As Decimal
        Dim numPed As String
        Dim strVeiculos As String = ""
        Dim strData As String = ""
        Dim totalDoDia As Decimal = 0
        Dim totalhDoDia As Decimal = 0
        Dim totalRecebimento As Decimal = 0
        ' totalDoDia collects every receipt value of the listed orders over the whole period and
        ' is printed and reset only after the loop. strData holds the date being grouped, and
        ' totalRecebimento holds that date's receipt sum.
        While myDr1.Read()

            vDespesas = 0
            vbrutoMes = 0

            ' When documento has no numeric value, the pedidos column supplies the number, and a
            ' null there gives 0, which the next test skips. For example, documento '0' with
            ' pedidos '57' looks up order 57.
            If Val(myDr1("documento")) = 0 Then
                If Not IsDBNull(myDr1("pedidos")) Then
                    numPed = Val(myDr1("pedidos"))
                Else
                    numPed = 0
                End If
            Else
                numPed = myDr1("documento")
            End If

            ' numPed is text, so this comparison converts it to a number before testing it.
            If numPed > 0 Then
                ListadePedidos = Opedidos.ConsultarPedidoItens(numPed)
                ' Nothing means the order was not found. A message appears only when documento is
                ' not blank, and the row adds no line to the report.
                If ListadePedidos is nothing Then
                    If Not myDr1("documento").trim = "" Then
                        MsgBox("Pedido: " & myDr1("documento") & ", Não Encontrado. " & Err.Description)
                    End If
                Else
                    ' The first found order sets the current date. When a later order carries a
                    ' different date, the previous date's receipt block is printed before this
                    ' order's line, then the date switches and its sum restarts from zero.
                    If strData = "" Then
                        strData = ListadePedidos(0).Data
                    End If
                    If strData <> ListadePedidos(0).Data Then
                        ' A False return means the day's receipts could not be read, and the whole
                        ' report is abandoned.
                        If Not ImprimirRecebimentosDoDia(page, fp3, pp1, numlinhas, totalRecebimento, strData) Then Exit Sub

                        strData = ListadePedidos(0).Data
                        totalRecebimento = 0
                    End If

                    ' consulta vendedor
                    Vendedor = OVendedor.ConsultarvendedorPorCódigo(ListadePedidos(0).vendedor)
                    If Vendedor is nothing Then
                        MsgBox("Vendedor não localizado: " & ListadePedidos(0).vendedor, MsgBoxStyle.Critical )
                        Nomevendedor = "Não cadastrado"
                    Else
                        Nomevendedor = Vendedor.nome
                    End If

                    ' carrega strveiculos
                    strVeiculos = ""

                    ' determina os recebimentos e seus valores
                    Caixa = ocaixa.ConsultarcaixaPorDocumento(numPed)
                    ' Each receipt of the document is appended to the order line as its type and
                    ' value, with five spaces on each side, and the value is added to totalDoDia.
                    ' Without receipts, the line shows only the order's number, date and seller.
                    If Caixa is Nothing Then
                        numlinhas = numlinhas + 5
                        page.AddLT_MM(21, numlinhas, New Root.Reports.RepString(fp3, "Pedido: " & ListadePedidos(0).Número & " - " & ListadePedidos(0).Data & " vendedor: " & ListadePedidos(0).vendedor & " - " & Nomevendedor))
                    Else
                        For x = 0 To Caixa.Count - 1
                            strVeiculos = strVeiculos & Space(5) & Caixa(x).Recebimento & " R$ " & FormatNumber(Caixa(x).Valor,2) & Space(5)
                            totalDoDia = CDbl(totalDoDia) + (FormatNumber(Caixa(x).Valor,2))
                        Next
                        numlinhas = numlinhas + 5
                        page.AddLT_MM(21, numlinhas, New Root.Reports.RepString(fp3, "Pedido: " & ListadePedidos(0).Número & " - vendedor: " & ListadePedidos(0).vendedor & " - " & Nomevendedor & " - " & ListadePedidos(0).Data & Space(5) & strVeiculos))
                    End If
                End If

                ' Past 260 mm the page gets a bottom rule at 289 mm and a page number, and a new
                ' page starts with lines at 6 mm.
                If numlinhas > 260 Then
                    page.AddLT_MM(5, 289, New Root.Reports.RepLineMM(pp1, 200, 0))
                    contaPagina = contaPagina + 1
                    page.AddCB_MM(197, numlinhas + 15, New Root.Reports.RepString(fp3, "Página. " & contaPagina))
                    page = New Root.Reports.Page(rep)
                    numlinhas = 6
                End If

                ' acumuladores do mes
                totalDoDia = totalDoDia + vbrutoMes
                totalhDoDia = totalhDoDia + vDespesas

            End If

        End While
        ' The last date has no following date change, so its receipts are printed here.
        If strData <> "" Then
            If Not ImprimirRecebimentosDoDia(page, fp3, pp1, numlinhas, totalRecebimento, strData) Then Exit Sub
        End If
        numlinhas = numlinhas + 5
        ' The grand total of receipts of all listed orders, printed at 162 mm from the left.
        page.AddLT_MM(162, numlinhas, New Root.Reports.RepString(fp3, CStr(totalDoDia)))

        totalDoDia = 0
        page.AddLT_MM(5, numlinhas + 5, New Root.Reports.RepLineMM(pp1, 200, 0))

        If numlinhas > 260 Then
            page.AddLT_MM(5, 289, New Root.Reports.RepLineMM(pp1, 200, 0))
            contaPagina = contaPagina + 1
            page.AddCB_MM(197, numlinhas + 15, New Root.Reports.RepString(fp3, "Página. " & contaPagina))
            page = New Root.Reports.Page(rep)
            numlinhas = 6
        End If
        ' The final page gets its bottom rule and page number at fixed heights of 289 and 292 mm.
        page.AddLT_MM(5, 289, New Root.Reports.RepLineMM(pp1, 200, 0))
        contaPagina = contaPagina + 1
        page.AddCB_MM(197, 292, New Root.Reports.RepString(fp3, "Página. " & contaPagina))

        ' The connection is closed here, so the summary query below opens it again.
        If conexao.State = ConnectionState.Open Then
            conexao.Close()
        End If

        '=============================================================
        numlinhas = numlinhas + 6
        ' The summary sums caixa by receipt type over the whole range. It has no seller filter and
        ' includes expense rows, so it covers all cash movements of the period.
        If TipoBcoDados = "SQL" Then
            sql = "select sum(valor) as valor,recebimento   from caixa where data >= '" & ConverteDataSQL(impDataInicial) & "' and data <= '" & ConverteDataSQL(impDataFinal) & "'  group by recebimento "
        Else
            sql = "select sum(valor) as valor,recebimento   from caixa where data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "#  group by recebimento "
        End If
        cmd = New OleDb.OleDbCommand(sql, conexao)
        Try
            If conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If
            myDr1 = cmd.ExecuteReader
            While myDr1.Read()
                ' 'Saldo inicial' rows are skipped in any letter case. Types containing DESPESA
                ' are subtracted from totalDoDia and all others are added: Dinheiro 100 and
                ' Despesas 30 give a net of 70 beside 'Resumo por Recebimento'.
                If Not String.Equals(myDr1("recebimento").ToString, "Saldo inicial", StringComparison.OrdinalIgnoreCase) Then
                    If myDr1("recebimento").ToString.ToUpper.Contains("DESPESA") Then
                        ' p2 is 10 minus the length of the value as FormatNumber writes it; 1234.5
                        ' gives 8 characters, so 2 spaces precede the printed value. Text longer
                        ' than 10 characters makes p2 negative, which Space rejects with an
                        ' exception that lands in the Catch.
                        p2 = 10 - Len(FormatNumber(myDr1("valor"), 2))
                        numlinhas = numlinhas + 3
                        page.AddLT_MM(120, numlinhas, New Root.Reports.RepString(fp3, myDr1("recebimento") & Space(p2)))
                        page.AddLT_MM(163, numlinhas, New Root.Reports.RepString(fp3, Space(p2) & Format(myDr1("valor"), "###0.00")))
                        totalDoDia = totalDoDia - myDr1("valor")
                    Else
                        p2 = 10 - Len(FormatNumber(myDr1("valor"), 2))
                        numlinhas = numlinhas + 3
                        page.AddLT_MM(120, numlinhas, New Root.Reports.RepString(fp3, myDr1("recebimento") & Space(p2)))
                        page.AddLT_MM(163, numlinhas, New Root.Reports.RepString(fp3, Space(p2) & Format(myDr1("valor"), "###0.00")))
                        totalDoDia = totalDoDia + myDr1("valor")
                    End If
                End If
            End While
            numlinhas = numlinhas + 4
            page.AddLT_MM(80, numlinhas, New Root.Reports.RepString(fp3, "Resumo por Recebimento"))
            p2 = 10 - Len(FormatNumber(totalDoDia, 2))
            page.AddLT_MM(163, numlinhas, New Root.Reports.RepString(fp3, Space(p2) & Format(totalDoDia, "###0.00")))

        Catch ex As Exception
            ' An error here ends the method before the PDF is saved.
            MsgBox("Erro Durante Leitura de Recebimentos. " & Err.Description)
            Exit Sub
        End Try

        ' The file is written to the application folder under a fixed name.
        Dim strFile As String = App_Path() & "\CaixaAnaliticoPedidos.pdf"

        ' salva reporte
        Try
            rep.Save(strFile)
        Catch ex As Exception
            MsgBox("Erro na criação do relatório de caixa, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try

        Try
            ' Process.Start with a file path opens it in the program the system associates with
            ' PDF files. A failure is only shown as a message.
            System.Diagnostics.Process.Start(strFile)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Cursor.Current = Cursors.Default
    End sub

    ''' <summary>
    ''' Prints the receipts of one date by type, their total and a rule, and adds them to
    ''' totalRecebimento. False when they can't be read.
    ''' </summary>
    Private Function ImprimirRecebimentosDoDia(ByVal page As Root.Reports.Page, ByVal fp3 As Root.Reports.FontProp, ByVal pp1 As Root.Reports.PenProp, ByRef numlinhas As Integer, ByRef totalRecebimento As Decimal, ByVal strData As String) As Boolean
        Dim p2 As Integer
        ' Six millimetres separate the day block from the order lines above it.
        numlinhas = numlinhas + 6

        If TipoBcoDados = "SQL" Then
            ' strData is the order date as text. SQL Server gets it through ConverteDataSQL, and
            ' the other engine gets a yyyy/MM/dd literal built from characters 7–10, 4–5 and 1–2,
            ' which expects dd/MM/yyyy text.
            sql = "select sum(valor) as valor,recebimento   from caixa where data = '" & ConverteDataSQL(strData) & "'  group by recebimento "
        Else
            sql = "select sum(valor) as valor,recebimento   from caixa where data = #" & Mid(strData, 7, 4) & "/" & Mid(strData, 4, 2) & "/" & Mid(strData, 1, 2) & "#  group by recebimento "
        End If

        cmd = New OleDb.OleDbCommand(sql, conexao)
        Try
            If conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If
            ' myDr is used here, not myDr1, so the caller's reader over the order list is not
            ' replaced while it is still being read.
            myDr = cmd.ExecuteReader
            While myDr.Read()
                ' Every type of the day is printed, expense types included, and added to the
                ' caller's totalRecebimento through ByRef. Only rows equal to 'Saldo Inicial' are
                ' left out.
                If Not myDr("recebimento") = "Saldo Inicial" Then
                    ' Padding is measured on the same "###0.00" text that is printed: 85.5 gives
                    ' '85.50', which is 5 characters, so 5 spaces are used.
                    p2 = 10 - Len(Format(myDr("valor"), "###0.00"))
                    numlinhas = numlinhas + 3
                    page.AddLT_MM(120, numlinhas, New Root.Reports.RepString(fp3, myDr("recebimento") & Space(p2)))
                    page.AddLT_MM(163, numlinhas, New Root.Reports.RepString(fp3, Space(p2) & Format(myDr("valor"), "###0.00")))
                    totalRecebimento = totalRecebimento + myDr("valor")
                End If
            End While
            ' The day total and a full-width rule follow the types. numlinhas is ByRef, so the
            ' caller continues below this block. The block itself makes no page break.
            numlinhas = numlinhas + 4
            page.AddLT_MM(80, numlinhas, New Root.Reports.RepString(fp3, "Total Recebido"))
            p2 = 10 - Len(Format(totalRecebimento, "###0.00"))
            page.AddLT_MM(163, numlinhas, New Root.Reports.RepString(fp3, Space(p2) & Format(totalRecebimento, "###0.00")))
            numlinhas = numlinhas + 4
            page.AddLT_MM(5, numlinhas, New Root.Reports.RepLineMM(pp1, 200, 0))
        Catch ex As Exception
            ' On failure the caller gets False and stops building the report.
            MsgBox("Erro Durante Leitura de Recebimentos. " & Err.Description)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Prepares the PrintDocument path and runs before Print_Page. It fills the range fields,
    ''' builds impFiltro, opens conexao and reads the first matching row to set MenorPedido.
    ''' </summary>
    Sub Begin_Print()

        With frmHome
            impPedInicial = .txtPedInicial.Text
            impPedFinal = .txtPedFinal.Text
            impDataInicial = CDate(.dateInicial.Text)
            impDataFinal = CDate(.dateFinal.Text)
        End With

        If (impPedInicial <> "") Then
            ' Order numbers are left-padded with zeros so the text comparison follows numeric order.
            Dim junta As String = " & "
            If TipoBcoDados = "SQL" Then junta = " + "
            ' Right keeps the last 20 characters, so '45' becomes 18 zeros plus 45 and '123'
            ' becomes 17 zeros plus 123. The padded '45' then sorts before the padded '123' as
            ' text. junta is each engine's string concatenation operator: + on SQL Server and &
            ' otherwise.
            Dim docPad As String = "right('00000000000000000000'" & junta & "ltrim(rtrim(documento)), 20)"
            ' The parameter gets the same padding, and impFiltro uses it twice. Every command
            ' built from impFiltro therefore needs the first and last order added, in that order.
            Dim parPad As String = "right('00000000000000000000'" & junta & "ltrim(rtrim(?)), 20)"
            impFiltro = " where " & docPad & " >= " & parPad & " and " & docPad & " <= " & parPad & " "
            If TipoBcoDados = "SQL" Then
                impFiltro = impFiltro & " and data >= '" & ConverteDataSQL(impDataInicial) & "' and data <= '" & ConverteDataSQL(impDataFinal) & "' "
            Else
                impFiltro = impFiltro & " and data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# "
            End If
        Else
            If TipoBcoDados = "SQL" Then
                impFiltro = " where data >= '" & ConverteDataSQL(impDataInicial) & "' and data <= '" & ConverteDataSQL(impDataFinal) & "' "
            Else
                impFiltro = " where data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# "
            End If
        End If

        ' Rows with an empty Pedidos are excluded, and ascending order makes the first row read
        ' the lowest order of the earliest date.
        sql = "SELECT Pedidos, Valor, Recebimento, Data FROM caixa " & impFiltro & " and Pedidos <> '' ORDER BY Data asc, Pedidos asc"
        conexao = New OleDb.OleDbConnection(connectionString)
        If conexao.State = ConnectionState.Closed Then
            conexao.Open()
        End If
        cmd = New OleDb.OleDbCommand(sql, conexao)
        If impPedInicial <> "" Then
            cmd.Parameters.AddWithValue("?", impPedInicial)
            cmd.Parameters.AddWithValue("?", impPedFinal)
        End If
        myDr = cmd.ExecuteReader
        ' Only the first row is read, and the reader is left open in myDr.
        If myDr.Read Then
            MenorPedido = myDr("pedidos")
        End If

    End Sub

    ''' <summary>
    ''' Draws one printed page per call: the title and range header, then the orders list continued
    ''' from the kept readers. Each order gets a header line, a product table and totals, and each
    ''' date change inserts the finished date's receipts grouped by type. e.HasMorePages is set when
    ''' rows pass the page bottom, more than 50 rows are counted, or the closing totals no longer
    ''' fit.
    ''' </summary>
    Sub Print_Page(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Centralizado.Alignment = StringAlignment.Center
        CresceDireita.Alignment = StringAlignment.Near
        CresceEsquerda.Alignment = StringAlignment.Far

        ' MarginBounds.Bottom is the lowest usable position, read again on every page.
        totalDeLinhas = e.MarginBounds.Bottom

        e.Graphics.DrawString("Relatório Caixa", FonteTituloNegrito, Brushes.Black, 415, 30, Centralizado)
        e.Graphics.DrawString("Sintético", FonteSubTituloNegrito, Brushes.Black, 415, 63, Centralizado)

        e.Graphics.DrawString("Data: " & impDataInicial & " a " & impDataFinal, FonteSubTituloNegrito, Brushes.Black, 415, 100, Centralizado)
        If impPedInicial <> "" Then
            e.Graphics.DrawString("Pedido: ", FontePadraoNegrito, Brushes.Black, 345, 130, Centralizado)
            e.Graphics.DrawString(impPedInicial & " a " & impPedFinal, FontePadraoNegrito, Brushes.Black, 380, 130, cresceDireita)
        End If
        ' Content starts at 170 on every page, below the header.
        rLinhaAtual = 170

        ' Only the first page of a job runs this query; continued pages keep reading the same
        ' myDr. Within each date, orders are sorted by Pedidos descending here.
        If continuaWhilePed = False Then                                ' se nao continuar no while, cria nova consulta sql e datareader

            sql = "SELECT Pedidos, Valor, Recebimento, Data FROM caixa " & impFiltro & " and Pedidos <> '' ORDER BY Data asc, Pedidos desc"

            conexao.Close()
            conexao = New OleDb.OleDbConnection(connectionString)
            If conexao.State = ConnectionState.Closed Then
                conexao.Open()
            End If
            cmd = New OleDb.OleDbCommand(sql, conexao)
            If impPedInicial <> "" Then
                cmd.Parameters.AddWithValue("?", impPedInicial)
                cmd.Parameters.AddWithValue("?", impPedFinal)
            End If
            myDr = cmd.ExecuteReader

        End If

        ' When a product list was cut, control jumps into the loop body. The order header is drawn
        ' again from the numPed, formaPagto and data values kept from the previous page, and the
        ' open product reader continues.
        If continuaWhilaProd Then
            GoTo Continua_While_pedidos
        End If
        ' Linhas counts rows on this page for the 50-row limit. An order header costs 3 and the
        ' table head costs 2.
        Linhas = 0

        While myDr.Read()                                               ' faz a leitura do reader de pedidos
            If IsDBNull(myDr("Pedidos")) Then
                numPed = " "
            Else
                numPed = myDr("Pedidos")
            End If
            formaPagto = myDr("Recebimento")
            data = myDr("Data")

            ' Example: rows dated A, A, B. The first sets d1 to A, and the second equals d1. The
            ' third is later, so A's grouped receipts and day total are drawn above B's first
            ' order, and d1 becomes B.
            If atualizaData Then
                d1 = CDate(data)
                atualizaData = False
            Else
                d2 = CDate(data)

                If d1 < d2 Then

                    Dim VlrDia As Decimal = 0.0
                    Dim strRec As String
                    Dim vlrRec As Decimal

                    ' The day query groups every caixa row of that date by type, whatever the
                    ' order range or Pedidos value.
                    If TipoBcoDados = "SQL" Then
                        sql = "SELECT caixa.recebimento, Sum(caixa.valor) AS [Valor] FROM Caixa WHERE data = '" & ConverteDataSQL(d1) & "'"
                    Else
                        sql = "SELECT caixa.recebimento, Sum(caixa.valor) AS [Valor] FROM Caixa WHERE data = # " & Format(d1, "MM/dd/yyyy") & "#"
                    End If
                    sql = sql & " GROUP BY caixa.recebimento"
                    cmd = New OleDb.OleDbCommand(sql, conexao)
                    myDr1 = cmd.ExecuteReader
                    While myDr1.Read()
                        strRec = myDr1("recebimento")
                        vlrRec = myDr1("Valor")
                        rLinhaAtual = rLinhaAtual + 3
                        e.Graphics.DrawString(strRec & " :", FontePadrao, Brushes.Black, 450, rLinhaAtual, cresceDireita)
                        e.Graphics.DrawString(" R$ " & Format(vlrRec, "#0.00"), FontePadrao, Brushes.Black, 780, rLinhaAtual, cresceesquerda)
                        rLinhaAtual = rLinhaAtual + 20
                        VlrDia = vlrDia + vlrRec
                    End While
                    e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)
                    e.Graphics.DrawString("TOTAL DIA:", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, cresceDireita)
                    e.Graphics.DrawString(" R$ " & Format(vlrDia, "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, cresceesquerda)
                    rLinhaAtual = rLinhaAtual + 40

                    d1 = CDate(data)
                End If
            End If

Continua_While_pedidos: ' quando passar de pagina, volta aqui

            e.Graphics.DrawString("Pedido: ", FontePadraoNegrito, Brushes.Black, 20, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(numPed, FontePadrao, Brushes.Black, 90, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString("Pagamento: ", FontePadraoNegrito, Brushes.Black, 300, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(formaPagto, FontePadrao, Brushes.Black, 410, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString("Data: ", FontePadraoNegrito, Brushes.Black, 650, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(data, FontePadrao, Brushes.Black, 700, rLinhaAtual, CresceDireita)

            rLinhaAtual = rLinhaAtual + 20
            Linhas = Linhas + 3

            e.Graphics.DrawLine(LinhaReta, 10, rLinhaAtual, 800, rLinhaAtual)
            ' Column headings are spaced with runs of blanks in a proportional font, so they line
            ' up only approximately with the right-aligned columns below.
            e.Graphics.DrawString("Produto" & Space(7) & "Descrição" & Space(85) & "Qte" & Space(10) & "Valor" & Space(10) & "Desconto" & Space(10) & "Total", FontePadrao2, Brushes.Black, 22, rLinhaAtual + 1, cresceDireita)
            rLinhaAtual = rLinhaAtual + 17
            e.Graphics.DrawLine(LinhaReta, 10, rLinhaAtual, 800, rLinhaAtual)
            rLinhaAtual = rLinhaAtual + 10
            Linhas = Linhas + 2

            ' A new product query runs only for a fresh order. When resuming, myDr1 already points
            ' at the next product of the cut order. numPed is placed into the SQL as text.
            If continuaWhilaProd = False Then

                mySql = "SELECT número, produto, estoque_descrição, qte, valor, desconto "
                mySql = mySql & " FROM pedidos, produtos "
                mySql = mySql & " WHERE produto = estoque_codigo and número = " & numPed

                cmd = New OleDb.OleDbCommand(mySql, conexao)
                myDr1 = cmd.ExecuteReader

            End If
            continuaWhilaProd = False

            While myDr1.Read()             ' faz a leitura do reader de produtos
                codProduto = myDr1("Produto")
                descricaoProd = myDr1("estoque_descrição")
                qte = myDr1("qte")
                ValProd = myDr1("valor")
                descontoProd = myDr1("desconto")
                e.Graphics.DrawString(codProduto, FontePadrao2, Brushes.Black, 25, rLinhaAtual, CresceDireita)
                e.Graphics.DrawString(descricaoProd, FontePadrao2, Brushes.Black, 100, rLinhaAtual, CresceDireita)
                e.Graphics.DrawString(qte, FontePadrao2, Brushes.Black, 530, rLinhaAtual, CresceEsquerda)
                e.Graphics.DrawString(Format(ValProd, "#0.00"), FontePadrao2, Brushes.Black, 605, rLinhaAtual, CresceEsquerda)
                e.Graphics.DrawString(Format(descontoProd, "#0.00"), FontePadrao2, Brushes.Black, 705, rLinhaAtual, CresceEsquerda)
                ' The line total is qte × valor − desconto: 2 units at 10.00 with a 1.50 discount
                ' give 18.50, which also goes into tValorProd.
                e.Graphics.DrawString(Format(qte * ValProd - descontoProd, "#0.00"), FontePadrao2, Brushes.Black, 785, rLinhaAtual, CresceEsquerda)
                rLinhaAtual = rLinhaAtual + 17
                Linhas = Linhas + 1
                tQte = tQte + qte
                tValorProd = tValorProd + ((qte * ValProd) - descontoProd)
                tDescontoProd = tDescontoProd + descontoProd

                ' Either limit ends the page: more than 50 rows, or a position more than 15 below
                ' the margin bottom. The jump leaves both loops with continuaWhilaProd set, so the
                ' next call resumes this order's products and this call skips the day and period
                ' totals.
                If Linhas > 50 Then
                    continuaWhilaProd = True
                    novaPageProd = True
                    GoTo Nova_Pagina_Produto
                End If

                If rLinhaAtual > totalDeLinhas + 15 Then
                    continuaWhilaProd = True
                    novaPageProd = True
                    GoTo Nova_Pagina_Produto
                Else
                    continuaWhilaProd = False
                End If

            End While

            ' The order totals are zeroed after drawing so the next order starts from zero. When a
            ' product list spans pages, they keep accumulating across calls and are drawn only
            ' where the list ends.
            rLinhaAtual = rLinhaAtual + 10
            e.Graphics.DrawLine(LinhaReta, 10, rLinhaAtual, 800, rLinhaAtual)
            rLinhaAtual = rLinhaAtual + 3
            e.Graphics.DrawString("Total: ", FontePadraoNegrito, Brushes.Black, 410, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(tQte, FontePadrao2, Brushes.Black, 530, rLinhaAtual, CresceEsquerda)
            e.Graphics.DrawString(Format(tDescontoProd, "#0.00"), FontePadrao2, Brushes.Black, 705, rLinhaAtual, CresceEsquerda)
            e.Graphics.DrawString(Format(tValorProd, "#0.00"), FontePadrao2, Brushes.Black, 785, rLinhaAtual, CresceEsquerda)
            rLinhaAtual = rLinhaAtual + 30
            tQte = 0
            tDescontoProd = 0
            tValorProd = 0

        End While

        ' The closing block needs room. If the position is within 70 of the margin bottom, for
        ' example 940 against a bottom of 1000, the block moves to a new page.
        If rLinhaAtual >= totalDeLinhas - 70 Then
            novaPage = True
        End If

        ' Reached when the orders reader is finished and nothing was cut. The last date's
        ' receipts, which no later date triggered, are drawn, then the period total, and
        ' HasMorePages stays False so printing ends.
        If novaPage = False And novaPageProd = False Then

            Dim VlrDia As Decimal = 0.0
            Dim strRec As String
            Dim vlrRec As Decimal
            Dim vbrutoMes As Decimal

            If TipoBcoDados = "SQL" Then
                sql = "SELECT caixa.recebimento, Sum(caixa.valor) AS [Valor] FROM Caixa WHERE data = '" & ConverteDataSQL(d1) & "'"
            Else
                sql = "SELECT caixa.recebimento, Sum(caixa.valor) AS [Valor] FROM Caixa WHERE data = # " & Format(d1, "MM/dd/yyyy") & "#"
            End If
            sql = sql & " GROUP BY caixa.recebimento"
            cmd = New OleDb.OleDbCommand(sql, conexao)
            myDr1 = cmd.ExecuteReader
            While myDr1.Read()
                strRec = myDr1("recebimento")
                vlrRec = myDr1("Valor")
                rLinhaAtual = rLinhaAtual + 3
                e.Graphics.DrawString(strRec & " :", FontePadrao, Brushes.Black, 450, rLinhaAtual, cresceDireita)
                e.Graphics.DrawString(" R$ " & Format(vlrRec, "#0.00"), FontePadrao, Brushes.Black, 780, rLinhaAtual, cresceesquerda)
                rLinhaAtual = rLinhaAtual + 20
                VlrDia = vlrDia + vlrRec
            End While
            e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)
            e.Graphics.DrawString("TOTAL DIA:", FontePadrao, Brushes.Black, 450, rLinhaAtual, cresceDireita)
            e.Graphics.DrawString(" R$ " & Format(VlrDia, "#0.00"), FontePadrao, Brushes.Black, 780, rLinhaAtual, cresceesquerda)
            rLinhaAtual = rLinhaAtual + 60

            ' Retorna pagina e faz totalizações	
            sql = "SELECT Sum(Valor) AS vMes FROM caixa " & impFiltro
            ' Sums Valor over impFiltro only, so rows without an order number inside the range
            ' count too. The two parameters are added again because impFiltro carries two markers.
            cmd = New OleDb.OleDbCommand(sql, conexao)
            If impPedInicial <> "" Then
                cmd.Parameters.AddWithValue("?", impPedInicial)
                cmd.Parameters.AddWithValue("?", impPedFinal)
            End If
            myDr1 = cmd.ExecuteReader
            If myDr1.Read Then
                If IsDBNull(myDr1("vMes")) Then
                    vbrutoMes = 0
                Else
                    vbrutoMes = myDr1("vMes")
                End If
            End If

            e.Graphics.DrawString("TOTAL PERÍODO :", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, cresceDireita)
            e.Graphics.DrawString(" R$ " & Format(vbrutoMes, "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, cresceesquerda)

            contaPagina = contaPagina + 1

        Else
            ' The new page is requested with continuaWhilePed set. The next call reuses the
            ' exhausted orders reader, skips the loop and draws the closing block at the top of
            ' the page.
            If novaPage Then
                e.HasMorePages = True
                novaPage = False
                continuaWhilePed = True
                contaPagina = contaPagina + 1
            End If

Nova_Pagina_Produto:
            ' pagina nova para detalhe do produto
            If novaPageProd Then
                ' Entered either from this branch or by the jump from the product loop; a
                ' continued product page restarts Linhas at 1.
                e.HasMorePages = True
                continuaWhilePed = True
                novaPageProd = False
                contaPagina = contaPagina + 1
                Linhas = 1
            End If
        End If

        ' The footer is drawn on every page at a fixed height of 1130, with the page counter at
        ' the right.
        e.Graphics.DrawLine(LinhaReta, 15, 1130, 800, 1130)
        e.Graphics.DrawString("Relatório Caixa", FonteRodaPe, Brushes.Black, 15, 1133, cresceDireita)
        e.Graphics.DrawString(contaPagina, FonteRodaPe, Brushes.Black, 790, 1133, cresceDireita)

    End Sub

    ''' <summary>
    ''' Resets the paging flags, the first-row marker and the counter, and closes the connection, so
    ''' the next job's first page queries again from the start.
    ''' </summary>
    Sub End_Print()

        continuaWhilaProd = False
        continuaWhilePed = False
        atualizaData = True
        contaPagina = 0
        If conexao IsNot Nothing Then
            conexao.Close()
        End If

    End Sub

End Class
