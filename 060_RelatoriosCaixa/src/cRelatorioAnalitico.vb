' Builds the analytical cash report in two ways. OrganizaRelatorio_Analitico reads caixa receipts
' for the date range set on frmHome, optionally limited to one seller, and writes each documento's
' receipts and item lines into a PDF made with Root.Reports. It then adds totals by payment
' method, saves the file and opens it. Begin_Print, Print_Page and End_Print draw a similar
' listing with GDI+ page by page. Begin_Print must run first because it builds impFiltro.
' Print_Page keeps its readers and resume flags in class fields between calls, and End_Print
' clears them.
Imports System.Drawing.Printing
Imports Root.Reports


''' <summary>
''' Holds state that must survive between successive Print_Page calls: the open readers, the current
''' day, the vertical position and the page-break flags.
''' </summary>
Public Class cRelatorioAnalitico

    Dim Opedidos As New Relatorios_Caixa.BLL.Pedidos
    ''' <summary>
    ''' Filled by ConsultarPedidoItens. Item 0 supplies the seller code, and only items from index 1
    ''' onward are printed as product lines.
    ''' </summary>
    Dim ListadePedidos As New List(Of Relatorios_Caixa.Model.Pedidos)
    Dim OProdutos As New Relatorios_Caixa.BLL.Produtos
    Dim Produtos As New Relatorios_Caixa.Model.Produtos
    Dim ocaixa As New Relatorios_Caixa.BLL.Caixa
    Dim Caixa As New List(Of Relatorios_Caixa.Model.Caixa)

    Dim OVendedor As New Relatorios_Caixa.BLL.Vendedor
    Dim Vendedor As New Relatorios_Caixa.Model.Vendedor

    ''' <summary>
    ''' Print_Page sets the alignments on every call. Centralizado centres the text on x,
    ''' CresceDireita (Near) starts the text at x, and CresceEsquerda (Far) ends the text at x so
    ''' that amounts line up on the right.
    ''' </summary>
    Dim Centralizado As New StringFormat(StringFormat.GenericDefault)
    Dim CresceDireita As New StringFormat(StringFormat.GenericDefault)
    Dim CresceEsquerda As New StringFormat(StringFormat.GenericDefault)
    Dim LinhaReta As New Pen(Color.Black, 1)

    ''' <summary>
    ''' GDI+ fonts used only by Print_Page. The PDF path builds its own FontDef/FontPropMM objects.
    ''' </summary>
    Dim FonteRodaPe As New Font("Arial", 8)
    Dim FontePadrao2 As New Font("Arial", 10)
    Dim FontePadrao As New Font("Arial", 12)
    Dim FontePadraoNegrito As New Font("Arial", 12, FontStyle.Bold)
    Dim FonteTitulo As New Font("Arial", 20)
    Dim FonteTituloNegrito As New Font("Arial", 20, FontStyle.Bold)
    Dim FonteSubTitulo As New Font("Arial", 16)
    Dim FonteSubTituloNegrito As New Font("Arial", 16, FontStyle.Bold)

    Dim LinhaPontilhada As String = "--------------------------------------------"
    ''' <summary>
    ''' WHERE clause built by Begin_Print. Print_Page appends further conditions to it for the
    ''' listing and uses it alone for the period total, so Begin_Print must run before the first
    ''' page.
    ''' </summary>
    Dim impFiltro As String
    Dim impPedInicial As String
    Dim impPedFinal As String
    ''' <summary>
    ''' These Date fields are assigned from the pickers' Text, so the value comes from an implicit
    ''' string-to-date conversion under the current culture.
    ''' </summary>
    Dim impDataInicial As Date
    Dim impDataFinal As Date

    ''' <summary>
    ''' Vertical drawing position on the current printed page, in the Graphics page units. It is
    ''' reset to 170 below the header on each page.
    ''' </summary>
    Dim rLinhaAtual As Integer = 0
    ''' <summary>
    ''' Bottom of the printable margin for the current page, taken from e.MarginBounds. Page breaks
    ''' and the end-of-report check are measured against it.
    ''' </summary>
    Dim totalDeLinhas As Integer

    ''' <summary>
    ''' d1 is the date whose day totals are still pending. d2 is the date of the row just read. When
    ''' d2 is later than d1, the totals for d1 are printed.
    ''' </summary>
    Dim d1, d2 As Date
    ''' <summary>
    ''' True until the first row seeds d1. End_Print sets it back to True for the next job.
    ''' </summary>
    Dim atualizaData As Boolean = True
    ''' <summary>
    ''' novaPage requests one more page for the final totals. novaPageProd requests one more page
    ''' because the order listing overflowed.
    ''' </summary>
    Dim novaPage, novaPageProd As Boolean
    ''' <summary>
    ''' When True, Print_Page keeps reading the myDr opened on an earlier page instead of running
    ''' the listing query again.
    ''' </summary>
    Dim continuaWhilePed As Boolean = False
    ''' <summary>
    ''' When True, the next page jumps straight to Print_Ped and keeps reading the product reader
    ''' myDr1 of the order cut off by the previous page.
    ''' </summary>
    Dim continuaWhilaProd As Boolean = False

    ''' <summary>
    ''' Runs the receipt query, walks the rows in documento order, and prints each order's items
    ''' once its documento changes. It then runs a second query for totals per payment method and
    ''' writes the PDF, opening it afterwards. The work is done in-line, and each error path reports
    ''' with MsgBox before leaving.
    ''' </summary>
    Public Sub OrganizaRelatorio_Analitico()

        Cursor.Current = Cursors.WaitCursor

        Dim Report_Print As New PrintDocument
        Report_Print.PrinterSettings.PrinterName = frmHome.lblImpressoraSelected.Text

        Dim TamCol As Integer
        Dim mlinha As Integer

        Dim PedidoAtual As String

        ' Copies the filter fields from frmHome. These queries filter on the two dates only.
        With frmHome
            Me.impPedInicial = .txtPedInicial.Text
            Me.impPedFinal = .txtPedFinal.Text
            Me.impDataInicial = .dateInicial.Text
            Me.impDataFinal = .dateFinal.Text
        End With

        ' A new connection is created on every run. It is closed before the second query and
        ' reopened there.
        conexao = New OleDb.OleDbConnection(connectionString)


        '// CONSULTA PARA OBTER CONTROLE PARA LISTAR RECEBIMENTO
        If frmHome.cboxVendedores.Text.Trim = "" Then
            ' SQL-type databases get quoted date strings from ConverteDataSQL. The other branch
            ' uses #MM/dd/yyyy# literals. Rows whose recebimento is '- Despesas' are left out so
            ' that the listing shows receipts only.
            If TipoBcoDados = "SQL" Then
                sql = "Select documento,caixa.pedidos,caixa.data,caixa.valor,recebimento,obs FROM caixa     "
                sql = sql & " where caixa.data >= '" & ConverteDataSQL(impDataInicial) & "' and caixa.data <= '" & ConverteDataSQL(impDataFinal) & "' and documento is not null and recebimento <> '- Despesas' "
                sql = sql & " order by  data,documento "
            Else
                sql = "Select distinct documento,caixa.pedidos,caixa.data,caixa.valor,recebimento,obs FROM caixa     "
                sql = sql & " where caixa.data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and caixa.data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# and documento is not null and recebimento <> '- Despesas' "
                sql = sql & " order by  data,documento "
            End If
        Else
            ' With a seller chosen, caixa is joined to pedidos so the vendedor column can be
            ' filtered through the ? parameter bound below.
            If TipoBcoDados = "SQL" Then
                sql = "SELECT  documento,caixa.pedidos,caixa.data,caixa.valor,recebimento,pedidos.vendedor,caixa.obs FROM caixa,pedidos      "
                ' documento is text, so the order number is cast to text to join on pedidos.número,
                ' which the seller filter needs.
                sql = sql & " where ltrim(rtrim(documento))=cast(pedidos.número as varchar(20)) And caixa.data >= '" & ConverteDataSQL(impDataInicial) & "' and caixa.data <= '" & ConverteDataSQL(impDataFinal) & "' and documento is not null and vendedor=? and recebimento <> '- Despesas' "
                sql = sql & " order by  caixa.data,documento "
            Else
                sql = "SELECT distinct documento,caixa.pedidos,caixa.data,caixa.valor,recebimento,pedidos.vendedor,caixa.obs FROM caixa,pedidos      "
                ' val() turns the text documento into a number so it can be compared with
                ' pedidos.número.
                sql = sql & " where val(documento)=pedidos.número  and caixa.data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and caixa.data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# and documento is not null and vendedor=? and recebimento <> '- Despesas' "
                sql = sql & " order by  caixa.data,documento "
            End If
        End If

        cmd = New OleDb.OleDbCommand(sql, conexao)
        ' The parameter is added only in this case, which matches the queries that contain a ?
        ' placeholder. OleDb binds placeholders by position, not by name.
        If frmHome.cboxVendedores.Text.Trim <> "" Then
            cmd.Parameters.AddWithValue("?", frmHome.cboxVendedores.SelectedValue)
        End If
        Try
            If conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If
            myDr1 = cmd.ExecuteReader
            ' With no rows, the method leaves before any PDF object is created, so no file is
            ' written or opened.
            If Not myDr1.HasRows Then
                MsgBox("Não Existem Pedidos Para Este Período. ")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura de Pedidos do Período. " & Err.Description)
            Exit Sub
        End Try


        '*****************************************************************
        'INICIALIZANDO PDF
        Dim Report As New Report(New PdfFormatter)

        'Criando a primeira pagina do relatório
        Dim page As Page = New Page(Report)


        '*******FONTES
        Dim thisFont2004 As New FontDef(Report, "Arial")

        ' The built-in Courier oblique font is used only for the three header lines (fonte40).
        ' Body lines use the Arial-based font2004_8.
        Dim thisFont As New FontDef(Report, FontDef.StandardFont.CourierOblique)

        ' FontPropMM sizes are in millimetres, so body text is 2 mm high and headings are 3.2 mm.
        Dim font2004_8 As New FontPropMM(thisFont2004, 2) 'tamano 2
        Dim fontb10 = New FontPropMM(thisFont2004, 4)
        fontb10.bBold = True
        Dim fontb9 = New FontPropMM(thisFont2004, 2)
        fontb9.bBold = True

        Dim penthin40 = New PenPropMM(Report, 0.2, Color.Black)
        Dim pen40 = New PenPropMM(Report, 0.4, Color.Black)

        Dim fonte20 = New FontPropMM(thisFont, 1.8)
        Dim fonte30 = New FontPropMM(thisFont, 2.5)
        Dim fonte40 = New FontPropMM(thisFont, 3.2)

        Dim pages As Integer = 0

        ' mlinha is the vertical position in millimetres on the current PDF page. The body below
        ' the header starts at 20, and each line usually advances it by 3.
        mlinha = 41

        'cabeçalho

        page.AddCB_MM(10, New RepString(fonte40, NomeDaEmpresa))
        ' The header lines sit at 10, 15 and 18 mm. The print time and date are placed at 190 mm
        ' near the right edge.
        page.AddCB_MM(15, New RepString(fonte40, "Relatório de Caixa - Analítico - Pedidos"))

        page.AddCB_MM(18, New RepString(font2004_8, "Período de: " & Format(impDataInicial, "dd/MM/yyyy") & " a " & Format(impDataFinal, "dd/MM/yyyy")))

        page.AddLT_MM(190, 7, New RepString(font2004_8, TimeOfDay))
        page.AddLT_MM(190, 4, New RepString(font2004_8, Today))

        'define inicio do relatório
        mlinha = 20

        ' A thin 200 mm horizontal rule separates the header from the body. The same call draws
        ' every separator below.
        page.AddLT_MM(5, mlinha, New RepLineMM(penthin40, 200, 0))    ' line

        ' variaveis para totais por pedido e geral
        PedidoAtual = ""
        ' vTotalGeral and vSaldoGeral accumulate, across every printed order, the item money total
        ' and the item quantity that appear in the Recebimento do Período line.
        Dim vTotalGeral As Decimal = 0
        Dim vQteTotaOpedido As Decimal
        Dim vTotalOpedido As Decimal
        Dim vSaldoGeral As Decimal = 0
        Dim vTotalCartaoCielo As Decimal = 0
        Dim vTotalCartaoStone As Decimal = 0


        '******************************************************************
        ''//PRIMEIRA CONSULTA
        'LISTA PEDIDO COM SEUS RECEBIMENTOS AGRUPANDO POR DOCUMENTO
        Do While myDr1.Read()
            ' The per-order accumulators start at zero for each row read. Only the item loop for a
            ' finished order feeds the grand totals.
            vQteTotaOpedido = 0
            vTotalOpedido = 0

            If Not IsDBNull(myDr1("pedidos")) Then
                Dim strNumeroPagto() As String = myDr1("pedidos").ToString.Split("-")
            End If

            'ESCREVE PEDIDOS
            If PedidoAtual.Trim = "" Or PedidoAtual = "0" Then
                PedidoAtual = myDr1("documento")
            End If

            ' Receipts of an order are printed as they are read, and its items are printed only
            ' when the next documento appears. For example, documentos 10, 10 and 11 print two
            ' receipt lines for 10, then the items of 10 with a subtotal, then the receipt of 11.
            ' The items of 11 are printed after the loop.
            If PedidoAtual <> myDr1("documento") Then
                If PedidoAtual = 0 Then PedidoAtual = myDr1("documento")


                ' A Nothing result skips the item block entirely. The order then adds nothing to
                ' the grand totals, though its receipt lines are already printed.
                ListadePedidos = Opedidos.ConsultarPedidoItens(PedidoAtual)

                'VERIFICA EXISTENCIA DOS DADOS DO PEDIDO E SE O NÚMERO DO PEDIDO NÃO ESTÁ 
                If Not ListadePedidos Is Nothing Then

                    ' A missing seller only raises a message. The report continues, and the seller
                    ' is not printed.
                    Vendedor = OVendedor.ConsultarvendedorPorCódigo(ListadePedidos.Item(0).vendedor)
                    If Vendedor Is Nothing Then
                        MsgBox("Vendedor não localizado: " & ListadePedidos.Item(0).vendedor, MsgBoxStyle.Critical)
                    End If

                    mlinha = mlinha + 3

                    Dim nCountIten As Integer

                    'coleta os itens do arquivo de pedidos
                    For nCountIten = 1 To ListadePedidos.Count - 1

                        page.AddLT_MM(21, mlinha, New RepString(font2004_8, ListadePedidos.Item(nCountIten).produto))

                        Produtos = OProdutos.ConsultarProdutoPorCódigo(ListadePedidos.Item(nCountIten).produto)
                        If Produtos Is Nothing Then
                            page.AddLT_MM(30, mlinha, New RepString(font2004_8, "Produto Não Cadastrado"))
                        Else
                            page.AddLT_MM(30, mlinha, New RepString(font2004_8, Produtos.estoque_descrição))

                            ' DESCONTO lines print no quantity and do not count toward the
                            ' quantity total. Their desconto times qte is subtracted from the
                            ' order total.
                            If UCase(ListadePedidos.Item(nCountIten).Descrição) = "DESCONTO" Then
                                ' TamCol is the number of spaces that pad the formatted figure to
                                ' a 10-character field. For example, "1.234,50" has 8 characters
                                ' and gets 2 leading spaces.
                                TamCol = 10 - Len(FormatNumber(ListadePedidos.Item(nCountIten).desconto, 2))
                            Else
                                TamCol = 10 - Len(FormatNumber(ListadePedidos.Item(nCountIten).valor, 2))
                                page.AddLT_MM(110, mlinha, New RepString(font2004_8, Format(ListadePedidos.Item(nCountIten).qte, "##0")))
                            End If

                            page.AddLT_MM(130, mlinha, New RepString(font2004_8, Space(TamCol) & FormatNumber(ListadePedidos.Item(nCountIten).valor, 2)))
                            If UCase(ListadePedidos.Item(nCountIten).Descrição) = "DESCONTO" Then
                                ' Worked example: an item of valor 25 with qte 2 adds 50, and a
                                ' DESCONTO line of desconto 5 with qte 1 subtracts 5. That gives
                                ' an order total of 45 and a quantity of 2.
                                vTotalOpedido -= ListadePedidos.Item(nCountIten).desconto * ListadePedidos.Item(nCountIten).qte
                                TamCol = 10 - Len(FormatNumber(FormatNumber(ListadePedidos.Item(nCountIten).desconto, 2), -1))
                                page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & FormatNumber(ListadePedidos.Item(nCountIten).desconto, 2)))
                            Else
                                vQteTotaOpedido += ListadePedidos.Item(nCountIten).qte
                                vTotalOpedido += ListadePedidos.Item(nCountIten).valor * ListadePedidos.Item(nCountIten).qte
                                TamCol = 10 - Len(FormatNumber(FormatNumber(ListadePedidos.Item(nCountIten).valor * ListadePedidos.Item(nCountIten).qte, 2), -1))
                                page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & FormatNumber(ListadePedidos.Item(nCountIten).valor * ListadePedidos.Item(nCountIten).qte, 2)))
                            End If
                        End If
                        mlinha = mlinha + 3

                        ' Past 260 mm the page is closed. The footer rule is drawn at 289 mm, the
                        ' page number is centred at 197 mm, and a new page continues from 6 mm.
                        ' Only item lines trigger this check.
                        If mlinha > 260 Then ' PEDIDO NESTE AREA DO CÓDIGO DA RELACAO DE ITENS
                            'finaliza rodape
                            page.AddLT_MM(5, 289, New RepLineMM(penthin40, 200, 0))    ' line
                            pages += 1

                            page.AddCB_MM(197, mlinha + 15, New RepString(font2004_8, "Página. " & pages))

                            page = New Page(Report)
                            mlinha = 6
                        End If
                    Next nCountIten

                    ' Total dos produtos
                    mlinha = mlinha + 3
                    ' Subtotal row for the order, with the quantity under the Qte column and the
                    ' money total under the total column.
                    page.AddLT_MM(110, mlinha, New RepString(font2004_8, Format(vQteTotaOpedido, "##0")))

                    TamCol = 10 - Len(FormatNumber(vTotalOpedido, 2))
                    page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & FormatNumber(vTotalOpedido, 2)))

                    mlinha = mlinha + 3
                    page.AddLT_MM(5, mlinha, New RepLineMM(penthin40, 200, 0))    ' line

                    vTotalGeral += vTotalOpedido
                    vSaldoGeral += vQteTotaOpedido
                End If
                ' Switches to the new documento, whose first receipt line is printed just below.
                PedidoAtual = myDr1("documento")
                ' The row's valor is added to the Cielo or Stone total only when obs matches the
                ' text exactly.
                Select Case myDr1("obs")
                    Case "CARTÃO CIELO"
                        vTotalCartaoCielo += myDr1("valor")
                    Case "CARTÃO STONE"
                        vTotalCartaoStone += myDr1("valor")
                End Select

                vTotalOpedido += myDr1("valor")
                mlinha = mlinha + 3

                ' A receipt line shows the Pedidos field, the short date, five spaces, recebimento
                ' and obs.
                page.AddLT_MM(21, mlinha, New RepString(font2004_8, "Pedido: " & myDr1("Pedidos") & " - " & FormatDateTime(myDr1("Data"), DateFormat.ShortDate) & Space(5) & myDr1("recebimento") & " - " & myDr1("obs")))

                TamCol = 10 - Len(FormatNumber(FormatNumber(myDr1("valor"), 2), -1))
                page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & FormatNumber(myDr1("valor"), 2)))

            Else

                vTotalOpedido += myDr1("valor")
                'Prossegue com o mesmo Pedido
                mlinha = mlinha + 3

                ' A null Pedidos still advances mlinha by 3 but prints nothing. A blank Pedidos
                ' prints the line without the "Pedido:" prefix and draws a separator after it.
                If Not IsDBNull(myDr1("Pedidos")) Then
                    If myDr1("Pedidos").trim <> "" Then
                        page.AddLT_MM(21, mlinha, New RepString(font2004_8, "Pedido: " & myDr1("Pedidos") & " - " & FormatDateTime(myDr1("Data"), DateFormat.ShortDate) & Space(5) & myDr1("recebimento") & " - " & myDr1("obs")))

                        TamCol = 10 - Len(FormatNumber(FormatNumber(myDr1("valor"), 2), -1))
                        page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & FormatNumber(myDr1("valor"), 2)))
                        mlinha = mlinha + 1
                    Else
                        page.AddLT_MM(21, mlinha, New RepString(font2004_8, FormatDateTime(myDr1("Data"), DateFormat.ShortDate) & Space(5) & myDr1("recebimento") & " - " & myDr1("obs")))
                        TamCol = 10 - Len(FormatNumber(FormatNumber(myDr1("valor"), 2), -1))
                        page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & FormatNumber(myDr1("valor"), 2)))
                        mlinha = mlinha + 3

                        page.AddLT_MM(5, mlinha, New RepLineMM(penthin40, 200, 0))    ' line
                    End If
                End If


            End If

        Loop

        ' Códigos que estão nesta bloco pertencem ao ultimo loop de pedido, portanto do ultimo código no while
        vQteTotaOpedido = 0
        vTotalOpedido = 0

        ' PedidoAtual is text. A non-numeric value, including the empty string left when no row
        ' set it, is replaced by a fixed number before the item lookup.
        If Not IsNumeric(PedidoAtual) Then
            PedidoAtual = 999999999
        End If
        ListadePedidos = Opedidos.ConsultarPedidoItens(PedidoAtual)
        ' This repeats the in-loop item block for the last documento. Here the grand totals are
        ' updated before the subtotal row is drawn rather than after.
        If Not ListadePedidos Is Nothing Then

            Vendedor = OVendedor.ConsultarvendedorPorCódigo(ListadePedidos.Item(0).vendedor)
            If Vendedor Is Nothing Then
                MsgBox("Vendedor não localizado: " & ListadePedidos.Item(0).vendedor, MsgBoxStyle.Critical)
            End If

            mlinha = mlinha + 3


            Dim nCountIten As Integer

            For nCountIten = 1 To ListadePedidos.Count - 1

                page.AddLT_MM(21, mlinha, New RepString(font2004_8, ListadePedidos.Item(nCountIten).produto))

                Produtos = OProdutos.ConsultarProdutoPorCódigo(ListadePedidos.Item(nCountIten).produto)
                If Produtos Is Nothing Then
                    page.AddLT_MM(30, mlinha, New RepString(font2004_8, "Produto Não Cadastrado"))
                Else
                    page.AddLT_MM(30, mlinha, New RepString(font2004_8, Produtos.estoque_descrição))

                    If UCase(ListadePedidos.Item(nCountIten).Descrição) = "DESCONTO" Then
                        TamCol = 10 - Len(FormatNumber(ListadePedidos.Item(nCountIten).desconto, 2))
                    Else
                        TamCol = 10 - Len(FormatNumber(ListadePedidos.Item(nCountIten).valor, 2))
                        page.AddLT_MM(110, mlinha, New RepString(font2004_8, Format(ListadePedidos.Item(nCountIten).qte, "##0")))
                    End If

                    page.AddLT_MM(130, mlinha, New RepString(font2004_8, Space(TamCol) & FormatNumber(ListadePedidos.Item(nCountIten).valor, 2)))
                    If UCase(ListadePedidos.Item(nCountIten).Descrição) = "DESCONTO" Then
                        vTotalOpedido -= ListadePedidos.Item(nCountIten).desconto * ListadePedidos.Item(nCountIten).qte
                        TamCol = 10 - Len(FormatNumber(FormatNumber(ListadePedidos.Item(nCountIten).desconto, 2), -1))
                        page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & FormatNumber(ListadePedidos.Item(nCountIten).desconto, 2)))
                    Else
                        vQteTotaOpedido += ListadePedidos.Item(nCountIten).qte
                        vTotalOpedido += ListadePedidos.Item(nCountIten).valor * ListadePedidos.Item(nCountIten).qte
                        TamCol = 10 - Len(FormatNumber(FormatNumber(ListadePedidos.Item(nCountIten).valor * ListadePedidos.Item(nCountIten).qte, 2), -1))
                        page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & FormatNumber(ListadePedidos.Item(nCountIten).valor * ListadePedidos.Item(nCountIten).qte, 2)))
                    End If
                End If
                mlinha = mlinha + 3

                If mlinha > 260 Then ' PEDIDO NESTE AREA DO CÓDIGO DA RELACAO DE ITENS
                    'finaliza rodape
                    page.AddLT_MM(5, 289, New RepLineMM(penthin40, 200, 0))    ' line
                    pages += 1
                    page.AddCB_MM(197, mlinha + 15, New RepString(font2004_8, "Página. " & pages))

                    page = New Page(Report)
                    mlinha = 6
                End If
            Next

            vTotalGeral += vTotalOpedido
            vSaldoGeral += vQteTotaOpedido

            ' Total dos produtos

            mlinha = mlinha + 3
            page.AddLT_MM(110, mlinha, New RepString(font2004_8, Format(vQteTotaOpedido, "##0")))

            TamCol = 10 - Len(FormatNumber(vTotalOpedido, 2))
            page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & FormatNumber(vTotalOpedido, 2)))

            mlinha = mlinha + 3
            page.AddLT_MM(5, mlinha, New RepLineMM(penthin40, 200, 0))    ' line
        End If

        ' The period summary prints the total item quantity and item money over all orders. It
        ' uses Format with no thousands separator for the amount.
        mlinha = mlinha + 5 ' pula linha para imprimir recebimento
        page.AddLT_MM(5, mlinha, New RepLineMM(penthin40, 200, 0))

        mlinha = mlinha + 5
        page.AddLT_MM(70, mlinha, New RepString(font2004_8, "Recebimento do Período"))

        page.AddLT_MM(110, mlinha, New RepString(font2004_8, Format(vSaldoGeral, "##0")))
        TamCol = 10 - Len(FormatNumber(vTotalGeral, 2))
        page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & Format(vTotalGeral, "####0.00")))

        page.AddLT_MM(5, mlinha + 5, New RepLineMM(penthin40, 200, 0))

        ' This closes the last page of the listing with the same footer rule and page number used
        ' for mid-listing breaks.
        page.AddLT_MM(5, 289, New RepLineMM(penthin40, 200, 0))
        pages += 1

        page.AddCB_MM(197, 292, New RepString(font2004_8, "Página. " & pages))

        '******************************************************************

        If conexao.State = ConnectionState.Open Then
            ' Closing also ends the first reader. The second query reopens the connection through
            ' the State check below.
            conexao.Close()
        End If

        'SEGUNDA EXIBE FORMAS DE RECEBIMENTO

        vTotalGeral = 0
        mlinha = mlinha + 6

        '//segunda CONSULTA  PARA TRAZER FORMA DE RECEBIMENTO

        If frmHome.cboxVendedores.Text.Trim = "" Then
            ' This query keeps the '- Despesas' rows, unlike the first one. Ordering by
            ' recebimento keeps rows of the same method adjacent for the control break below.
            sql = "SELECT distinct documento,caixa.data,recebimento,caixa.valor FROM caixa     "
            If TipoBcoDados = "SQL" Then
                sql = sql & " where caixa.data >= '" & ConverteDataSQL(impDataInicial) & "' and caixa.data <= '" & ConverteDataSQL(impDataFinal) & "' and documento is not null order by  recebimento asc "
            Else
                sql = sql & " where caixa.data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and caixa.data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# and documento is not null order by  recebimento asc "
            End If
        Else
            sql = "SELECT distinct documento,caixa.data,pedidos.vendedor,caixa.recebimento,caixa.valor FROM caixa,pedidos      "
            If TipoBcoDados = "SQL" Then
                sql = sql & " where ltrim(rtrim(documento))=cast(pedidos.número as varchar(20)) and caixa.data >= '" & ConverteDataSQL(impDataInicial) & "' and caixa.data <= '" & ConverteDataSQL(impDataFinal) & "' and documento is not null and vendedor=? order by  recebimento asc "
            Else
                sql = sql & " where val(documento)=pedidos.número  and caixa.data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and caixa.data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# and documento is not null and vendedor=? order by  recebimento asc "
            End If
        End If

        cmd = New OleDb.OleDbCommand(sql, conexao)
        If frmHome.cboxVendedores.Text.Trim <> "" Then
            cmd.Parameters.AddWithValue("?", frmHome.cboxVendedores.SelectedValue)
        End If

        Try

            If conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If

            ' VarRecAntigo is the payment method being summed, and vTotalAtudal is its running
            ' subtotal.
            Dim VarRecAntigo As String = ""
            Dim vTotalAtudal As Decimal = 0

            myDr1 = cmd.ExecuteReader
            Do While myDr1.Read()
                ' Saldo Inicial rows are skipped completely. They count toward neither a method
                ' subtotal nor Total Recebido.
                If myDr1("recebimento") = "Saldo Inicial" Then

                Else
                    If VarRecAntigo = "" Then
                        VarRecAntigo = myDr1("recebimento")
                    End If
                    ' When the method changes, the previous method's subtotal is printed, with its
                    ' name at 120 mm and the amount at 160 mm, and the subtotal restarts.
                    If VarRecAntigo <> myDr1("recebimento") Then
                        TamCol = 10 - Len(FormatNumber(vTotalAtudal, 2))
                        mlinha = mlinha + 3
                        page.AddLT_MM(120, mlinha, New RepString(font2004_8, VarRecAntigo & Space(TamCol)))
                        page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & FormatNumber(vTotalAtudal, 2)))
                        vTotalAtudal = 0

                        VarRecAntigo = myDr1("recebimento")
                    End If

                    ' Any method whose name contains DESPESA, in any letter case, is subtracted.
                    ' For example, Dinheiro 100 and 50, Pix 20 and - Despesas 30 print subtotals
                    ' of 150, 20 and -30, with Total Recebido 140.
                    If myDr1("recebimento").ToString.ToUpper.Contains("DESPESA") Then
                        vTotalAtudal = (myDr1("valor") * -1) + vTotalAtudal
                        vTotalGeral = (myDr1("valor") * -1) + vTotalGeral
                    Else
                        vTotalAtudal = myDr1("valor") + vTotalAtudal
                        vTotalGeral = myDr1("valor") + vTotalGeral
                    End If

                End If
            Loop

            ' The last method has no following change to trigger its line, so it is printed here.
            ' With no usable rows, this prints an empty name with a zero amount.
            TamCol = 10 - Len(FormatNumber(vTotalAtudal, 2))
            mlinha = mlinha + 3
            page.AddLT_MM(120, mlinha, New RepString(font2004_8, VarRecAntigo & Space(TamCol)))
            page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & FormatNumber(vTotalAtudal, 2)))

            mlinha = mlinha + 4
            page.AddLT_MM(80, mlinha, New RepString(font2004_8, "Total Recebido"))
            TamCol = 10 - Len(FormatNumber(vTotalGeral, 2))
            page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & Format(vTotalGeral, "####0.00")))


            mlinha = mlinha + 4

            ' Each card total is printed only when positive, so an unused card adds no line.
            If vTotalCartaoCielo > 0 Then
                mlinha = mlinha + 4
                page.AddLT_MM(80, mlinha, New RepString(font2004_8, "CARTÃO CIELO"))
                TamCol = 10 - Len(FormatNumber(vTotalCartaoCielo, 2))
                page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & Format(vTotalCartaoCielo, "####0.00")))
            End If

            If vTotalCartaoStone > 0 Then
                mlinha = mlinha + 4
                page.AddLT_MM(80, mlinha, New RepString(font2004_8, "CARTÃO STONE"))
                TamCol = 10 - Len(FormatNumber(vTotalCartaoStone, 2))
                page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & Format(vTotalCartaoStone, "####0.00")))
            End If

            ' The combined card line has a blank label and shows Cielo plus Stone.
            If vTotalCartaoCielo > 0 Or vTotalCartaoStone > 0 Then
                mlinha = mlinha + 4
                page.AddLT_MM(80, mlinha, New RepString(font2004_8, ""))
                TamCol = 10 - Len(FormatNumber(vTotalCartaoStone, 2))
                page.AddLT_MM(160, mlinha, New RepString(font2004_8, Space(TamCol) & Format(vTotalCartaoStone + vTotalCartaoCielo, "####0.00")))

            End If

        Catch ex As Exception

            MsgBox("Erro Durante Leitura de Recebimentos. " & Err.Description)
            Exit Sub
        End Try


        ' The file name is fixed, so each run overwrites the previous report in the application
        ' folder.
        Dim ArquivoNome As String = App_Path() & "\CaixaAnaliticoPedidos.pdf"
        Try
            ' A failed save only shows a message. The open attempt below still runs.
            Report.Save(ArquivoNome)
        Catch exPDF As Exception
            MsgBox("Erro na criação do relatório de caixa, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try


        Try
            ' Passing the path to Process.Start opens the PDF with whatever program the system
            ' associates with .pdf files.
            System.Diagnostics.Process.Start(ArquivoNome)
        Catch exAbrir As Exception
            MsgBox(exAbrir.Message)
        End Try

        ' Restores the cursor set at the start. The early Exit Sub paths above leave before
        ' reaching this line.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Reads the filter fields, builds impFiltro and reads the first qualifying caixa row to set
    ''' MenorPedido. It leaves its connection and reader open, and Print_Page replaces them on its
    ''' first call.
    ''' </summary>
    Public Sub Begin_Print()

        With frmHome
            impPedInicial = .txtPedInicial.Text
            impPedFinal = .txtPedFinal.Text
            impDataInicial = .dateInicial.Text
            impDataFinal = .dateFinal.Text
        End With

        If impPedInicial <> "" Then
            ' The order range compares documento by its number. Quotes are
            ' doubled to keep the literal intact, and both ends are inclusive. The date clause
            ' always uses #...# literals, whatever TipoBcoDados holds.
            impFiltro = " where val(documento) >= val('" & Replace(impPedInicial, "'", "''") & "') and val(documento) <= val('" & Replace(impPedFinal, "'", "''") & "') "
            impFiltro = impFiltro & " and data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# "
        Else
            ' Without a start order, only the date range is applied.
            impFiltro = " where data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# "
        End If


        ' Sorting by ascending Data then Pedidos makes MenorPedido the smallest Pedidos text on
        ' the earliest date. With no rows, MenorPedido keeps its previous value.
        sql = "SELECT Pedidos, Valor, Recebimento, Data FROM caixa " & impFiltro & " and Pedidos <> '' ORDER BY Data asc, Pedidos asc"
        conexao = New OleDb.OleDbConnection(connectionString)
        If conexao.State = ConnectionState.Closed Then
            conexao.Open()
        End If

        cmd = New OleDb.OleDbCommand(sql, conexao)
        myDr = cmd.ExecuteReader
        If myDr.Read() Then MenorPedido = myDr("pedidos")

    End Sub

    ''' <summary>
    ''' Draws one page per call. It prints the header, then reads caixa rows, printing each order
    ''' with its product lines and each day's totals when the date changes. It signals further pages
    ''' through e.HasMorePages, and class fields let the next call resume exactly where this one
    ''' stopped.
    ''' </summary>
    Public Sub Print_Page(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim vTotalDia, vTotalGeral As Decimal

        Centralizado.Alignment = StringAlignment.Center
        CresceDireita.Alignment = StringAlignment.Near
        CresceEsquerda.Alignment = StringAlignment.Far

        ' The bottom margin is read on every page, so a change of paper settings is followed.
        totalDeLinhas = e.MarginBounds.Bottom

        e.Graphics.DrawString("Relatório Caixa", FonteTituloNegrito, Brushes.Black, 415, 30, Centralizado)
        e.Graphics.DrawString("Analítico", FonteSubTituloNegrito, Brushes.Black, 415, 63, Centralizado)

        ' The dates are concatenated as Date values, so they appear in the current culture's
        ' default date format.
        e.Graphics.DrawString("Data: " & impDataInicial & " a " & impDataFinal, FonteSubTituloNegrito, Brushes.Black, 415, 100, Centralizado)
        If impPedInicial <> "" Then
            e.Graphics.DrawString("Pedido: ", FontePadraoNegrito, Brushes.Black, 345, 130, Centralizado)
            e.Graphics.DrawString(impPedInicial & " a " & impPedFinal, FontePadraoNegrito, Brushes.Black, 380, 130, CresceDireita)
        End If
        rLinhaAtual = 170

        'CONSULTA PARA LISTAR


        'LISTA PEDIDO COM SEUS RECEBIMENTOS AGRUPANDO POR DOCUMENTO

        If Not continuaWhilePed Then
            ' The listing query runs only on the first page. Later pages keep reading the same
            ' myDr, which is ordered by date and then by descending Pedidos.
            sql = "SELECT Pedidos, Valor, Recebimento, Data FROM caixa " & impFiltro & " and Pedidos <> '' ORDER BY Data asc, Pedidos desc"
            conexao = New OleDb.OleDbConnection(connectionString)
            If conexao.State = ConnectionState.Closed Then
                conexao.Open()
            End If
            cmd = New OleDb.OleDbCommand(sql, conexao)
            myDr = cmd.ExecuteReader
        End If


        ' Resuming an interrupted order jumps into the loop body. The order header is redrawn from
        ' numPed, formaPagto and data kept from the previous page, and the product query is not
        ' run again.
        If continuaWhilaProd Then GoTo Print_Ped
        ' Linhas counts logical lines on the page: 3 per order header, 2 per column heading and 1
        ' per product line.
        Linhas = 0

        Do While myDr.Read()

            ' A null Pedidos becomes a single space, which is still used as the product-query
            ' parameter.
            If IsDBNull(myDr("Pedidos")) Then
                numPed = " "
            Else
                numPed = myDr("Pedidos")
            End If

            'ESCREVE DADOS DA CONTA
            formaPagto = myDr("Recebimento")
            data = myDr("Data")

            ' controle de mudança de data    
            ' se esta dentro do laço é pq o dia é sempre <= a d1 então

            If atualizaData Then
                d1 = data
                atualizaData = False
            Else
                d2 = data

                ' Worked example: with d1 = 05/03 and the row dated 06/03, the grouped sums for
                ' 05/03 are printed before the first order of 06/03, and d1 becomes 06/03. This
                ' query filters by date only, not by impFiltro.
                If d1 < d2 Then

                    vTotalDia = 0
                    sql = "SELECT caixa.recebimento, Sum(caixa.valor) AS [Valor] FROM Caixa WHERE data = # " & Format(d1, "MM/dd/yyyy") & "#"
                    sql = sql & " GROUP BY caixa.recebimento"
                    cmd = New OleDb.OleDbCommand(sql, conexao)
                    myDr1 = cmd.ExecuteReader

                    Do While myDr1.Read()
                        Dim X_rec As String = myDr1("recebimento")
                        Dim X_val As Decimal = myDr1("Valor")

                        rLinhaAtual += 3
                        ' Method names start at 450, and amounts end at 780 through the Far
                        ' alignment.
                        e.Graphics.DrawString(X_rec & " :", FontePadrao, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                        e.Graphics.DrawString(" R$ " & Format(X_val, "#0.00"), FontePadrao, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                        rLinhaAtual += 20

                        vTotalDia += X_val
                    Loop

                    e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)

                    e.Graphics.DrawString("TOTAL DIA:", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                    e.Graphics.DrawString(" R$ " & Format(vTotalDia, "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                    rLinhaAtual += 40

                    d1 = data
                End If

            End If

' Resume target for a product list cut off at the end of the previous page.
Print_Ped:

            e.Graphics.DrawString("Pedido: ", FontePadraoNegrito, Brushes.Black, 20, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(numPed, FontePadrao, Brushes.Black, 90, rLinhaAtual, CresceDireita)

            e.Graphics.DrawString("Pagamento: ", FontePadraoNegrito, Brushes.Black, 300, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(formaPagto, FontePadrao, Brushes.Black, 410, rLinhaAtual, CresceDireita)

            e.Graphics.DrawString("Data: ", FontePadraoNegrito, Brushes.Black, 650, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(data, FontePadrao, Brushes.Black, 700, rLinhaAtual, CresceDireita)

            rLinhaAtual += 20

            Linhas += 3

            e.Graphics.DrawLine(LinhaReta, 10, rLinhaAtual, 800, rLinhaAtual)


            ' The column titles are spaced with runs of blanks to sit roughly over the product
            ' columns drawn below.
            e.Graphics.DrawString("Produto" & Space(7) & "Descrição" & Space(85) & "Qte" & Space(10) & "Valor" & Space(10) & "Desconto" & Space(10) & "Total", FontePadrao2, Brushes.Black, 22, rLinhaAtual + 1, CresceDireita)
            rLinhaAtual += 17
            e.Graphics.DrawLine(LinhaReta, 10, rLinhaAtual, 800, rLinhaAtual)
            rLinhaAtual += 10
            Linhas += 2

            'consulta produtos do pedido
            If Not continuaWhilaProd Then
                mySql = "SELECT número, produto, estoque_descrição, qte, valor, desconto "
                mySql = mySql & " FROM pedidos, produtos "
                mySql = mySql & " WHERE produto = estoque_codigo and número = ?"

                cmd = New OleDb.OleDbCommand(mySql, conexao)
                cmd.Parameters.AddWithValue("?", numPed)
                myDr1 = cmd.ExecuteReader
            End If

            Do While myDr1.Read()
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
                ' The line total is qte times valor minus desconto. For example, qte 3, valor 10
                ' and desconto 5 print 25,00.
                e.Graphics.DrawString(Format(qte * ValProd - descontoProd, "#0.00"), FontePadrao2, Brushes.Black, 785, rLinhaAtual, CresceEsquerda)

                rLinhaAtual += 17
                Linhas += 1
                ' The order totals accumulate here and are cleared after the order's Total row. If
                ' a page break cuts an order, the totals carry over to the next page.
                tQte += qte
                tValorProd += (qte * ValProd) - descontoProd
                tDescontoProd += descontoProd

                ' Above 50 counted lines the page ends without the resume flag. Passing 15 units
                ' below the margin ends it with the flag set. Both jump past the order total and
                ' the final totals.
                If Linhas > 50 Then

                    continuaWhilaProd = False
                    novaPageProd = True

                    GoTo Prox_PagPro
                ElseIf rLinhaAtual > totalDeLinhas + 15 Then

                    continuaWhilaProd = True
                    novaPageProd = True

                    GoTo Prox_PagPro
                Else
                    continuaWhilaProd = False
                End If
            Loop

            rLinhaAtual += 10
            e.Graphics.DrawLine(LinhaReta, 10, rLinhaAtual, 800, rLinhaAtual)

            rLinhaAtual += 3
            e.Graphics.DrawString("Total: ", FontePadraoNegrito, Brushes.Black, 410, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(tQte, FontePadrao2, Brushes.Black, 530, rLinhaAtual, CresceEsquerda)
            e.Graphics.DrawString(Format(tDescontoProd, "#0.00"), FontePadrao2, Brushes.Black, 705, rLinhaAtual, CresceEsquerda)
            e.Graphics.DrawString(Format(tValorProd, "#0.00"), FontePadrao2, Brushes.Black, 785, rLinhaAtual, CresceEsquerda)

            rLinhaAtual += 30

            'RESETA TOTAL PARA PRÓXIMA CONTA
            tQte = 0
            tDescontoProd = 0
            tValorProd = 0


        Loop

        'TOTAL GERAL


        If rLinhaAtual >= totalDeLinhas - 70 Then novaPage = True

        ' The last day never sees a later date, so its totals for d1 are printed here, followed by
        ' the period total.
        If Not novaPage And Not novaPageProd Then

            vTotalDia = 0
            sql = "SELECT caixa.recebimento, Sum(caixa.valor) AS [Valor] FROM Caixa WHERE data = # " & Format(d1, "MM/dd/yyyy") & "#"
            sql = sql & " GROUP BY caixa.recebimento"
            cmd = New OleDb.OleDbCommand(sql, conexao)
            myDr1 = cmd.ExecuteReader

            Do While myDr1.Read()
                Dim X_rec As String = myDr1("recebimento")
                Dim X_val As Decimal = myDr1("Valor")

                rLinhaAtual += 3
                e.Graphics.DrawString(X_rec & " :", FontePadrao, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                e.Graphics.DrawString(" R$ " & Format(X_val, "#0.00"), FontePadrao, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                rLinhaAtual += 20

                vTotalDia += X_val
            Loop

            e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)

            e.Graphics.DrawString("TOTAL DIA:", FontePadrao, Brushes.Black, 450, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(" R$ " & Format(vTotalDia, "#0.00"), FontePadrao, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
            rLinhaAtual += 60

            ' The period total is Sum(Valor) over impFiltro alone, so it covers every caixa row in
            ' the range, including those with blank Pedidos. A null sum prints as zero.
            sql = "SELECT Sum(Valor) AS vMes FROM caixa " & impFiltro
            cmd = New OleDb.OleDbCommand(sql, conexao)
            myDr1 = cmd.ExecuteReader
            If myDr1.Read() Then
                If IsDBNull(myDr1("vMes")) Then
                    vTotalGeral = 0
                Else
                    vTotalGeral = myDr1("vMes")
                End If
            End If

            e.Graphics.DrawString("TOTAL PERÍODO :", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(" R$ " & Format(vTotalGeral, "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
            ' Jumping to the footer skips both HasMorePages assignments, so this is the last page
            ' of the job.
            contaPagina += 1
            GoTo grava_Rodape

        End If

        ' Requests the extra page that will carry the final totals. continuaWhilePed keeps the
        ' finished reader from being queried again.
        If novaPage Then
            e.HasMorePages = True
            novaPage = False
            continuaWhilePed = True

            contaPagina += 1

        End If

' Page overflow in the order listing lands here, asking for another page that resumes the readers.
Prox_PagPro:
        If novaPageProd Then
            e.HasMorePages = True
            continuaWhilePed = True

            novaPageProd = False
            contaPagina += 1
            Linhas = 1
        End If


' The footer is drawn on every page at a fixed height of 1130, independent of the margins.
grava_Rodape:

        'RODAPÉ PARA EXIBIR EM TODAS AS PÁGINAS
        e.Graphics.DrawLine(LinhaReta, 15, 1130, 800, 1130)  '1 Coluna - Horizontal
        e.Graphics.DrawString("Relatório Caixa", FonteRodaPe, Brushes.Black, 15, 1133, CresceDireita)
        e.Graphics.DrawString(contaPagina, FonteRodaPe, Brushes.Black, 790, 1133, CresceDireita)

    End Sub


    ''' <summary>
    ''' Resets the resume flags, the date seed and the page counter so the next print job starts
    ''' with a fresh query. Without it, a second job would reuse the finished readers.
    ''' </summary>
    Public Sub End_Print()
        continuaWhilaProd = False
        continuaWhilePed = False
        atualizaData = True
        contaPagina = 0
    End Sub

End Class
