' Prints an analytical cash report through a print preview. It lists rows from the caixa table
' within a date range, and optionally an order-number range, each followed by its items, with
' per-day subtotals by payment method and period totals at the end. OrganizaRelatorio_Analitico2
' wires the print events. Begin_Print turns the form's filters into a SQL where-clause, Print_Page
' draws one page per call from a data reader left open between calls, and End_Print resets the
' shared state and closes readers and connection. Continuation across pages rests on the class
' fields below and on the names sql, conexao, cmd, myDr, myDr1 and contaPagina, which are not
' fields of this class.
Imports Relatorios_Caixa.mVariaveis
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Relatorios_Caixa.Model
Imports Relatorios_Caixa.DAL
Imports Relatorios_Caixa.BLL

Public Class cRelatorioAnalitico2


    Private OPedidos As New BLL.Pedidos
    ''' <summary>
    ''' Holds the item list of the order being printed; it is replaced for every order row.
    ''' </summary>
    Private ListadePedidos As List(Of Model.Pedidos) = New List(Of Model.Pedidos)()


    ''' <summary>
    ''' The three formats differ only by Alignment, set on each page: Centralizado centers text on
    ''' x, CresceDireita starts text at x, CresceEsquerda ends text at x so amounts line up on their
    ''' right edge.
    ''' </summary>
    Private Centralizado As New StringFormat(StringFormat.GenericDefault)
    Private CresceDireita As New StringFormat(StringFormat.GenericDefault)
    Private CresceEsquerda As New StringFormat(StringFormat.GenericDefault)
    Private LinhaReta As New Pen(Color.Black, 1)
    Private FonteRodaPe As New Font("Arial", 8)
    Private FontePadrao2 As New Font("Arial", 10)
    Private FontePadrao As New Font("Arial", 12)
    Private FontePadraoNegrito As New Font("Arial", 12, FontStyle.Bold)
    Private FonteTitulo As New Font("Arial", 20)
    Private FonteTituloNegrito As New Font("Arial", 20, FontStyle.Bold)
    Private FonteSubTitulo As New Font("Arial", 16)
    Private FonteSubTituloNegrito As New Font("Arial", 16, FontStyle.Bold)
    Private LinhaPontilhada As String = "--------------------------------------------"

    ''' <summary>
    ''' d1 is the day whose orders are being printed and whose subtotal is still pending; d2 is the
    ''' current row's date. atualizaData stays True until the first row of a print run sets d1, and
    ''' End_Print sets it back.
    ''' </summary>
    Private d1, d2 As Date
    Private atualizaData As Boolean = True


    ''' <summary>
    ''' Copied from frmHome once per print run in Begin_Print, so every page uses the same range
    ''' even if the form changes while the preview is open.
    ''' </summary>
    Private impFiltro As String
    Private impPedInicial As String
    Private impPedFinal As String
    Private impDataInicial As Date
    Private impDataFinal As Date


    ''' <summary>
    ''' rLinhaAtual is the y position of the next line, restarted at 210 on each page. novaPage asks
    ''' for another page. continuaWhilePed tells the next page to keep reading the open myDr instead
    ''' of running the query again.
    ''' </summary>
    Private rLinhaAtual As Integer = 0
    Private totalDeLinhas As Integer
    Private novaPage, continuaWhilePed As Boolean


    ''' <summary>
    ''' Builds the print document, attaches the three event handlers and shows it in a maximized
    ''' preview; rendering the preview is what calls Begin_Print, Print_Page and End_Print.
    ''' </summary>
    Public Sub OrganizaRelatorio_Analitico2()

        Dim PrintDocument As New System.Drawing.Printing.PrintDocument
        PrintDocument.PrinterSettings.PrinterName = frmHome.lblImpressoraSelected.Text

        AddHandler PrintDocument.BeginPrint, AddressOf Begin_Print
        AddHandler PrintDocument.PrintPage, AddressOf Print_Page
        AddHandler PrintDocument.EndPrint, AddressOf End_Print

        Dim printPreviewDialog As New PrintPreviewDialog

        ' Any exception from setting up or showing the dialog is shown in full in a message box.
        Try
            printPreviewDialog.Document = PrintDocument
            printPreviewDialog.WindowState = FormWindowState.Maximized


            With printPreviewDialog
                .PrintPreviewControl.Zoom = 1
                .Text = "Relatório Caixa"
                .ShowDialog()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Runs before the first page and builds impFiltro, which always starts with "where" so later
    ''' queries can append conditions with "and".
    ''' </summary>
    Public Sub Begin_Print()
        With frmHome
            impPedInicial = .txtPedInicial.Text
            impPedFinal = .txtPedFinal.Text
            ' The control text is converted to Date by implicit VB conversion, using the current
            ' culture.
            impDataInicial = .dateInicial.Text
            impDataFinal = .dateFinal.Text
        End With

        ' The two ? placeholders are positional in OleDb, so each command using impFiltro must add
        ' the initial order before the final one. val() compares numerically, so order 9 sorts
        ' before 10.
        If impPedInicial <> "" Then
            impFiltro = " where val(documento) >= val(?) and val(documento) <= val(?) "
            ' Access date literals inside # take month before day, hence MM/dd/yyyy whatever the
            ' machine culture.
            impFiltro = impFiltro & " and data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# "
        Else
            impFiltro = " where data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# "
        End If
    End Sub
    ''' <summary>
    ''' Called once per page: draws the header, continues the order listing from the open reader,
    ''' then either asks for another page or draws the closing totals.
    ''' </summary>
    Public Sub Print_Page(sender As Object, e As Printing.PrintPageEventArgs)

        Centralizado.Alignment = StringAlignment.Center
        CresceDireita.Alignment = StringAlignment.Near
        CresceEsquerda.Alignment = StringAlignment.Far
        ' Example: if MarginBounds.Bottom is 1000, a new order starts only while y is below 880,
        ' and item lines past 900 flag a new page.
        totalDeLinhas = e.MarginBounds.Bottom

        e.Graphics.DrawLine(LinhaReta, 10, 170, 800, 170)
        e.Graphics.DrawString("Pedido" & Space(20) & "Valor" & Space(20) & "Forma Pagto" & Space(60) & "Data", FontePadraoNegrito, Brushes.Black, 20, 170, CresceDireita)
        e.Graphics.DrawLine(LinhaReta, 10, 190, 800, 190)

        e.Graphics.DrawString("Relatório Caixa", FonteTituloNegrito, Brushes.Black, 415, 30, Centralizado)
        e.Graphics.DrawString("Analitico", FonteSubTituloNegrito, Brushes.Black, 415, 63, Centralizado)
        e.Graphics.DrawString("Data: " & impDataInicial & " a " & impDataFinal, FonteSubTituloNegrito, Brushes.Black, 415, 100, Centralizado)

        If impPedInicial <> "" Then
            e.Graphics.DrawString("Pedido: ", FontePadraoNegrito, Brushes.Black, 345, 130, Centralizado)
            e.Graphics.DrawString(impPedInicial & " a " & impPedFinal, FontePadraoNegrito, Brushes.Black, 380, 130, CresceDireita)
        End If

        e.Graphics.DrawLine(LinhaReta, 10, 170, 800, 170)
        e.Graphics.DrawString("Pedido" & Space(20) & "Valor" & Space(20) & "Forma Pagto" & Space(60) & "Data", FontePadraoNegrito, Brushes.Black, 20, 170, CresceDireita)
        e.Graphics.DrawLine(LinhaReta, 10, 190, 800, 190)

        ' Data rows start just below the header line at y 190.
        rLinhaAtual = 210
        ' The counter feeds the footer page number and is reset in End_Print.
        contaPagina = contaPagina + 1

        Dim PedAtual As String
        Dim pedTipo As String
        Dim pedData As Date
        Dim pedValor As Decimal


        ' Only the first page runs the query. Later pages find continuaWhilePed True and keep
        ' reading the same myDr, so the connection must stay open until End_Print.
        If continuaWhilePed = False Then

            ' Ordering by Data first keeps all rows of a day together with dates only growing,
            ' which the day-break test below needs.
            sql = "SELECT Pedidos, Valor, Recebimento, Data FROM caixa " & impFiltro & " and Pedidos <> '' ORDER BY Data asc, Pedidos asc,lançamento asc "
            conexao = New OleDbConnection(connectionString)

            If conexao.State = ConnectionState.Closed Then conexao.Open()

            cmd = New OleDbCommand(sql, conexao)
            If impPedInicial <> "" Then
                cmd.Parameters.AddWithValue("@pedInicial", impPedInicial)
                cmd.Parameters.AddWithValue("@pedFinal", impPedFinal)
            End If
            myDr = cmd.ExecuteReader()
        End If
        ' Position is tested before Read, so a full page does not consume a row it cannot draw;
        ' that row is read on the next page.
        While rLinhaAtual < totalDeLinhas - 120 AndAlso myDr.Read

            PedAtual = myDr("Pedidos")
            pedTipo = myDr("Recebimento")
            pedData = myDr("Data")
            pedValor = Format(myDr("Valor"), "##,##0.00")


            ' The first row of the run only sets d1; there is no earlier day to close.
            If atualizaData = True Then
                d1 = pedData
                atualizaData = False
            Else
                d2 = pedData
                ' Example: rows dated day 3, day 3, day 4. The first sets d1, the second matches
                ' d1, and the third draws the day-3 subtotal above its own line, then moves d1 to
                ' day 4.
                If d1 < d2 Then ' Pedido com data diferente do que esta nas variaveis
                    Dim Tdia As Decimal = 0

                    ' Groups every caixa row of day d1 by payment method; neither the order range
                    ' nor the Pedidos condition applies here.
                    sql = "SELECT caixa.recebimento, Sum(caixa.valor) AS [Valor] FROM Caixa WHERE data = # " & Format(d1, "MM/dd/yyyy") & "#"
                    sql = sql & " GROUP BY caixa.recebimento"
                    cmd = New OleDbCommand(sql, conexao)
                    myDr1 = cmd.ExecuteReader()


                    ' Subtotal blocks use the right half of the page: labels start at x 450,
                    ' amounts end at x 780.
                    rLinhaAtual += 20
                    e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)

                    ' Every payment method of the day is drawn and added to Tdia.
                    Do While myDr1.Read
                        Dim recebimento As String = myDr1("recebimento")
                        Dim valor As Decimal = myDr1("Valor")

                        rLinhaAtual += 20
                        e.Graphics.DrawString(recebimento & " :", FontePadrao, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                        e.Graphics.DrawString(" R$ " & Format(valor, "#0.00"), FontePadrao, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                        Tdia = Tdia + valor

                    Loop

                    rLinhaAtual += 20
                    e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)
                    rLinhaAtual += 10
                    e.Graphics.DrawString("TOTAL DIA:", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                    e.Graphics.DrawString(" R$ " & Format(Tdia, "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                    d1 = pedData
                End If


            End If

            rLinhaAtual += 20
            e.Graphics.DrawString(PedAtual, FontePadrao, Brushes.Black, 30, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(pedValor, FontePadrao, Brushes.Black, 220, rLinhaAtual, CresceEsquerda)
            e.Graphics.DrawString(pedTipo, FontePadrao, Brushes.Black, 310, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(pedData, FontePadrao, Brushes.Black, 670, rLinhaAtual, CresceDireita)

            ' The order's items come from the BLL layer, one call per printed order.
            ListadePedidos = OPedidos.ConsultarPedidoItens(PedAtual)

            ' With no item list, a message box is shown and the order line stays on the page
            ' without items.
            If ListadePedidos Is Nothing Then
                MsgBox("Itens do Pedido, não encontrado: " & PedAtual)
            Else
                For i As Integer = 1 To ListadePedidos.Count - 1
                    ' Items never move to the next page: crossing the limit only flags novaPage,
                    ' and the rest of this order's items are still drawn here.
                    If rLinhaAtual > totalDeLinhas - 100 Then
                        novaPage = True
                    End If

                    rLinhaAtual += 20
                    e.Graphics.DrawString(ListadePedidos(i).produto & " - " & Mid(ListadePedidos(i).Descrição, 1, 60), FontePadrao, Brushes.Black, 50, rLinhaAtual, CresceDireita)
                    e.Graphics.DrawString(ListadePedidos(i).qte, FontePadrao, Brushes.Black, 600, rLinhaAtual, CresceEsquerda)
                    ' Unit net is valor minus desconto, and the line total is that times qte.
                    ' Example: valor 10, desconto 2, qte 3 prints 8,00 and 24,00.
                    e.Graphics.DrawString(FormatNumber((ListadePedidos(i).valor - ListadePedidos(i).desconto), 2), FontePadrao, Brushes.Black, 700, rLinhaAtual, CresceEsquerda)
                    e.Graphics.DrawString(FormatNumber(((ListadePedidos(i).valor - ListadePedidos(i).desconto) * ListadePedidos(i).qte), 2), FontePadrao, Brushes.Black, 800, rLinhaAtual, CresceEsquerda)

                Next
            End If
            rLinhaAtual += 20
            e.Graphics.DrawLine(LinhaReta, 1, rLinhaAtual, 800, rLinhaAtual)

            ' Cleared after each order; the end of the page sets it True again if another page is
            ' requested.
            continuaWhilePed = False


        End While


        ' PedAtual is local and set only when a row is read, so Nothing means this page read no
        ' row and the reader was already exhausted, as on the extra page requested below. This
        ' page prints the last day's subtotal and the period totals, then ends the job.
        If PedAtual Is Nothing Then 'Fim..
            novaPage = True
            e.HasMorePages = False
            novaPage = False
            continuaWhilePed = False

            Dim Tdia As Decimal = 0

            ' d1 still holds the last day printed, whose subtotal has not been drawn yet.
            sql = "SELECT caixa.recebimento, Sum(caixa.valor) AS [Valor] FROM Caixa WHERE data = # " & Format(d1, "MM/dd/yyyy") & "#"
            sql = sql & " GROUP BY caixa.recebimento"
            cmd = New OleDbCommand(sql, conexao)
            myDr1 = cmd.ExecuteReader()


            rLinhaAtual += 20
            e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)

            Do While myDr1.Read
                Dim recebimento As String = myDr1("recebimento")
                Dim valor As Decimal = myDr1("Valor")

                rLinhaAtual += 20
                e.Graphics.DrawString(recebimento & " :", FontePadrao, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                e.Graphics.DrawString(" R$ " & Format(valor, "#0.00"), FontePadrao, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                Tdia = Tdia + valor

            Loop

            rLinhaAtual += 20
            e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)
            rLinhaAtual += 20
            e.Graphics.DrawString("TOTAL DIA:", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(" R$ " & Format(Tdia, "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
            d1 = pedData


            Dim vMes As Decimal
            ' Sums over the same filter as the listing, with the same parameters, but without the
            ' Pedidos condition. Sum returns DBNull when no row matches, which is read as 0.
            sql = "SELECT Sum(Valor) AS vMes FROM caixa " & impFiltro

            cmd = New OleDbCommand(sql, conexao)
            If impPedInicial <> "" Then
                cmd.Parameters.AddWithValue("@pedInicial", impPedInicial)
                cmd.Parameters.AddWithValue("@pedFinal", impPedFinal)
            End If
            myDr1 = cmd.ExecuteReader()
            rLinhaAtual += 20
            e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)


            If myDr1.Read Then
                If IsDBNull(myDr1("vMes")) Then
                    vMes = 0
                Else
                    vMes = myDr1("vMes")
                End If
            End If

            rLinhaAtual += 20
            e.Graphics.DrawString("TOTAL PERÍODO ", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)


            ' Per-method totals use only the date range and the Pedidos condition, not the order
            ' range.
            sql = "SELECT sum(Valor) as valor,recebimento " &
                    " FROM caixa " &
                    " where data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# " &
                    " and Pedidos <> ''" &
                    " group by recebimento  "

            cmd = New OleDbCommand(sql, conexao)
            myDr1 = cmd.ExecuteReader()

            If myDr1.HasRows Then

                While myDr1.Read
                    rLinhaAtual += 20
                    e.Graphics.DrawString(myDr1("recebimento") & " :", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                    e.Graphics.DrawString(" R$ " & Format(myDr1("valor"), "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                End While

            End If


            rLinhaAtual += 20
            e.Graphics.DrawString(" R$ " & Format(vMes, "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)

            ' Leaving here skips the footer on this closing page.
            Exit Sub
        End If


        ' If the page filled up, or the rows ran out before the last printed day reached the final
        ' date, one more page is requested. A page that reads no rows prints the totals through the
        ' branch above.
        If d1 <> impDataFinal OrElse rLinhaAtual >= totalDeLinhas - 120 Then
            novaPage = True
        End If

        ' Reached with room left, the reader exhausted and the last printed day equal to the final
        ' date, so the closing block goes on this page. Here the period label and amount share one
        ' line.
        If novaPage = False Then

            Dim Tdia As Decimal = 0

            sql = "SELECT caixa.recebimento, Sum(caixa.valor) AS [Valor] FROM Caixa WHERE data = # " & Format(d1, "MM/dd/yyyy") & "#"
            sql = sql & " GROUP BY caixa.recebimento"
            cmd = New OleDbCommand(sql, conexao)
            myDr1 = cmd.ExecuteReader()


            rLinhaAtual += 20
            e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)

            Do While myDr1.Read
                Dim recebimento As String = myDr1("recebimento")
                Dim valor As Decimal = myDr1("Valor")

                rLinhaAtual += 20
                e.Graphics.DrawString(recebimento & " :", FontePadrao, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                e.Graphics.DrawString(" R$ " & Format(valor, "#0.00"), FontePadrao, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                Tdia = Tdia + valor

            Loop

            rLinhaAtual += 20
            e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)
            rLinhaAtual += 20
            e.Graphics.DrawString("TOTAL DIA:", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(" R$ " & Format(Tdia, "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
            d1 = pedData

            Dim vMes As Decimal
            sql = "SELECT Sum(Valor) AS vMes FROM caixa " & impFiltro

            cmd = New OleDbCommand(sql, conexao)
            If impPedInicial <> "" Then
                cmd.Parameters.AddWithValue("@pedInicial", impPedInicial)
                cmd.Parameters.AddWithValue("@pedFinal", impPedFinal)
            End If
            myDr1 = cmd.ExecuteReader()
            rLinhaAtual += 20
            e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)

            If myDr1.Read Then
                If IsDBNull(myDr1("vMes")) Then
                    vMes = 0
                Else
                    vMes = myDr1("vMes")
                End If
            End If

            sql = "SELECT sum(Valor) as valor,recebimento " &
             " FROM caixa " &
             " where data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# " &
             " and Pedidos <> ''" &
             " group by recebimento  "

            cmd = New OleDbCommand(sql, conexao)
            myDr1 = cmd.ExecuteReader()

            If myDr1.HasRows Then

                While myDr1.Read
                    rLinhaAtual += 20
                    e.Graphics.DrawString(myDr1("recebimento") & " :", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                    e.Graphics.DrawString(" R$ " & Format(myDr1("valor"), "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                End While

            End If

            rLinhaAtual += 20
            e.Graphics.DrawString("TOTAL PERÍODO :", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(" R$ " & Format(vMes, "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
        End If

        ' The next call keeps reading the same reader instead of querying again.
        If novaPage = True Then
            e.HasMorePages = True
            novaPage = False
            continuaWhilePed = True

        End If

        rLinhaAtual += 20
        ' The footer sits at fixed y 1130 and 1133, whatever rLinhaAtual holds; the increments
        ' around it do not move it.
        e.Graphics.DrawLine(LinhaReta, 15, 1130, 800, 1130)


        rLinhaAtual += 20
        e.Graphics.DrawString("Relatório Caixa", FonteRodaPe, Brushes.Black, 15, 1133, CresceDireita)
        rLinhaAtual += 20
        e.Graphics.DrawString(contaPagina, FonteRodaPe, Brushes.Black, 790, 1133, CresceDireita)

        Exit Sub

    End Sub

    ''' <summary>
    ''' Runs after the last page. It resets continuation state, first-row handling and the page
    ''' count so a new run, such as printing from the preview, queries again from the first row,
    ''' then closes both readers and the connection.
    ''' </summary>
    Public Sub End_Print()

        continuaWhilePed = False
        atualizaData = True
        contaPagina = 0
        If myDr1 IsNot Nothing Then myDr1.Close()
        If myDr IsNot Nothing Then myDr.Close()
        If conexao IsNot Nothing Then conexao.Close()
    End Sub
End Class
