' Prints a summary cash report. It lists cash entries with order, value, payment method and date,
' and adds per-day subtotals by payment method, a period total and period totals by payment
' method. OrganizaRelatorio_Sintetico builds a PrintDocument and shows it in a preview dialog,
' which drives the print events. Begin_Print reads the order and date range from frmHome and
' builds the WHERE clause impFiltro, Print_Page draws each page, and End_Print closes the data
' reader and connection and resets the state. The main reader myDr stays open across pages, so
' each Print_Page call resumes where the previous page stopped.
Imports System.Data
Imports System.Data.OleDb

Imports Relatorios_Caixa.Model
Imports Relatorios_Caixa.BLL

Public Class cRelatorioSintetico
    Dim OPedidos As New Relatorios_Caixa.BLL.Pedidos
    Dim ListadePedidos As New List(Of Relatorios_Caixa.Model.Pedidos)

    Dim Centralizado As New StringFormat(StringFormat.GenericDefault)
    ''' <summary>
    ''' Near alignment makes text start at the given x and grow to the right; CresceEsquerda gets
    ''' Far alignment, so text ends at x, which right-aligns the money columns at x = 220 and 780.
    ''' </summary>
    Dim CresceDireita As New StringFormat(StringFormat.GenericDefault)
    Dim CresceEsquerda As New StringFormat(StringFormat.GenericDefault)
    Dim LinhaReta As New Pen(Color.Black, 1)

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
    ''' d1 is the date of the day group being listed and d2 the date of the row just read; when a
    ''' row's date is later than d1, the totals for d1 are printed before that row.
    ''' </summary>
    Dim d1 As Date
    Dim d2 As Date
    ''' <summary>
    ''' True until the first row sets d1; End_Print sets it back so the next print run starts a
    ''' fresh day group.
    ''' </summary>
    Dim atualizaData As Boolean = True

    Dim impFiltro As String
    Dim impPedInicial As String
    Dim impPedFinal As String
    Dim impDataInicial As Date
    Dim impDataFinal As Date

    ''' <summary>
    ''' Vertical drawing position on the current page, reset to 205 below the column header on every
    ''' page.
    ''' </summary>
    Dim rLinhaAtual As Integer = 0
    ''' <summary>
    ''' Bottom of the margin bounds; the listing stops 70 units above it.
    ''' </summary>
    Dim totalDeLinhas As Integer
    Dim novaPage As Boolean
    ''' <summary>
    ''' True when the previous page ended in the middle of the listing: the next Print_Page then
    ''' skips the query and keeps reading the same myDr.
    ''' </summary>
    Dim continuaWhilePed As Boolean

    ''' <summary>
    ''' ShowDialog blocks until the preview closes; rendering the preview raises BeginPrint,
    ''' PrintPage once per page and EndPrint, in that order.
    ''' </summary>
    Sub OrganizaRelatorio_Sintetico()

        ' Set back to the default in End_Print.
        Cursor.Current = Cursors.WaitCursor

        Dim pd As New Printing.PrintDocument
        pd.PrinterSettings.PrinterName = frmHome.lblImpressoraSelected.Text


        ' All three handlers share this instance's fields, so they must stay on the same object.
        AddHandler pd.BeginPrint, AddressOf Begin_Print
        AddHandler pd.PrintPage, AddressOf Print_Page
        AddHandler pd.EndPrint, AddressOf End_Print

        Dim pd_preview As New PrintPreviewDialog
        Try
            With pd_preview
                .Document = pd
                .WindowState = FormWindowState.Maximized
            End With

            With pd_preview.PrintPreviewControl
                .Zoom = 1
            End With
            pd_preview.Text = "Relatório Caixa"
            pd_preview.ShowDialog()

        Catch e As Exception
            MessageBox.Show(e.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Runs once per print run, before the first page; the dates come from the controls' text
    ''' through Visual Basic's implicit String-to-Date conversion.
    ''' </summary>
    Sub Begin_Print()
        With frmHome
            impPedInicial = .txtPedInicial.Text
            impPedFinal = .txtPedFinal.Text
            impDataInicial = .dateInicial.Text
            impDataFinal = .dateFinal.Text
        End With

        ' The order range applies only when the initial order field is filled. An empty final order
        ' field leaves the range without an upper bound.
        If impPedInicial <> "" Then
            ' OleDb binds ? placeholders by position, not by name. These must stay first in
            ' the filter to match the order in AdicionaParametrosFiltro.
            impFiltro = " where val(documento) >= val(?) "
            ' val() makes the comparison numeric: with a range of 9 to 10, '10' passes
            ' val(documento) >= val('9') even though '10' sorts before '9' as text.
            If impPedFinal <> "" Then
                impFiltro += " and val(documento) <= val(?) "
            End If
            ' Access SQL reads #...# date literals as month/day/year, hence this format order;
            ' both ends of the range are inclusive.
            impFiltro += " and data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# "
        Else
            impFiltro = " where data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# "
        End If


    End Sub

    ''' <summary>
    ''' Adds the values under the same conditions and in the same order as the ? placeholders in
    ''' impFiltro, since OleDb ignores the names. Every command built from impFiltro needs this
    ''' call, or its placeholders get no values.
    ''' </summary>
    Private Sub AdicionaParametrosFiltro(ByVal comando As OleDbCommand)
        If impPedInicial <> "" Then
            comando.Parameters.AddWithValue("@pedInicial", impPedInicial)
            If impPedFinal <> "" Then
                comando.Parameters.AddWithValue("@pedFinal", impPedFinal)
            End If
        End If
    End Sub

    ''' <summary>
    ''' On the first page it opens the connection and runs the main query; later pages resume the
    ''' same reader. The document ends once the closing totals are printed, either after the last
    ''' listed row or on an extra page with no rows.
    ''' </summary>
    Public Sub Print_Page(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim rPedido As String = Nothing
        Dim rData As Date

        Centralizado.Alignment = StringAlignment.Center
        CresceDireita.Alignment = StringAlignment.Near
        CresceEsquerda.Alignment = StringAlignment.Far
        ' The page area and the fixed coordinates below share the same page units.
        totalDeLinhas = e.MarginBounds.Bottom

        e.Graphics.DrawLine(LinhaReta, 10, 170, 800, 170)
        e.Graphics.DrawString("Pedido" & Space(20) & "Valor" & Space(20) & "Forma Pagto" & Space(60) & "Data", FontePadraoNegrito, Brushes.Black, 20, 170, CresceDireita)
        e.Graphics.DrawLine(LinhaReta, 10, 190, 800, 190)
        rLinhaAtual = 205

        e.Graphics.DrawString("Relatório Caixa", FonteTituloNegrito, Brushes.Black, 415, 30, Centralizado)

        e.Graphics.DrawString("Sintético", FonteSubTituloNegrito, Brushes.Black, 415, 63, Centralizado)

        e.Graphics.DrawString("Data: " & impDataInicial & " a " & impDataFinal, FonteSubTituloNegrito, Brushes.Black, 415, 100, Centralizado)


        ' The order line appears only when an initial order was entered; an empty final order
        ' prints as "N a ".
        If impPedInicial <> "" Then
            e.Graphics.DrawString("Pedido: ", FontePadraoNegrito, Brushes.Black, 345, 130, Centralizado)
            e.Graphics.DrawString(impPedInicial & " a " & impPedFinal, FontePadraoNegrito, Brushes.Black, 380, 130, CresceDireita)
        End If

        e.Graphics.DrawLine(LinhaReta, 10, 170, 800, 170)
        e.Graphics.DrawString("Pedido" & Space(20) & "Valor" & Space(20) & "Forma Pagto" & Space(60) & "Data", FontePadraoNegrito, Brushes.Black, 20, 170, CresceDireita)
        e.Graphics.DrawLine(LinhaReta, 10, 190, 800, 190)
        rLinhaAtual = 205


        ' The query runs only once per print run, because continuaWhilePed is False on the first
        ' page and after End_Print.
        If continuaWhilePed = False Then

            ' Appending " and Pedidos <> ''" works because both branches of Begin_Print start
            ' impFiltro with "where". Ascending date order is required, because the day grouping
            ' only checks whether a row's date is later than d1.
            sql = "SELECT Pedidos, Valor, Recebimento, Data FROM caixa " & impFiltro & " and Pedidos <> '' ORDER BY Data asc, Pedidos desc"
            conexao = New System.Data.OleDb.OleDbConnection(connectionString)
            If conexao.State = ConnectionState.Closed Then
                conexao.Open()
            End If

            cmd = New System.Data.OleDb.OleDbCommand(sql, conexao)
            AdicionaParametrosFiltro(cmd)
            myDr = cmd.ExecuteReader()

        End If

        ' The space test comes first, so AndAlso skips Read when the page is full and the unread
        ' row becomes the first one drawn on the next page.
        While rLinhaAtual < totalDeLinhas - 70 AndAlso myDr.Read()
            rPedido = myDr("Pedidos")
            Dim rValor As Decimal = Format(myDr("Valor"), "##,##0.00")
            Dim rRecebimento As String = myDr("Recebimento")
            rData = myDr("Data")

            If atualizaData = True Then
                d1 = rData
                atualizaData = False
            Else
                d2 = rData
                ' Rows arrive sorted by date, so d1 < d2 means the previous day has ended.
                ' Example: rows dated 05/03, 05/03, 06/03 print the 05/03 totals just before the
                ' 06/03 row.
                If d1 < d2 Then
                    Dim tDiaAnterior As Decimal = 0

                    ' Day totals group every cash row of that date by payment method, without the
                    ' order range or the Pedidos test of the listing.
                    sql = "SELECT caixa.recebimento, Sum(caixa.valor) AS [Valor] FROM Caixa WHERE data = # " & Format(d1, "MM/dd/yyyy") & "#"
                    sql = sql & " GROUP BY caixa.recebimento"

                    cmd = New System.Data.OleDb.OleDbCommand(sql, conexao)
                    myDr1 = cmd.ExecuteReader()
                    rLinhaAtual += 10
                    e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)

                    While myDr1.Read
                        Dim eDXrecebimento As String = myDr1("recebimento")
                        Dim vDXrecebimento As Decimal = myDr1("Valor")

                        rLinhaAtual += 3
                        e.Graphics.DrawString(eDXrecebimento & " :", FontePadrao, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                        e.Graphics.DrawString(" R$ " & Format(vDXrecebimento, "#0.00"), FontePadrao, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                        rLinhaAtual += 20
                        ' Example: 100.00 in one method and 50.00 in another give TOTAL DIA R$
                        ' 150.00.
                        tDiaAnterior += vDXrecebimento
                    End While
                    myDr1.Close()

                    e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)
                    e.Graphics.DrawString("TOTAL DIA:", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                    e.Graphics.DrawString(" R$ " & Format(tDiaAnterior, "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                    rLinhaAtual += 40

                    ' Starts the new day group with the date of the row about to be drawn.
                    d1 = rData
                End If

            End If

            e.Graphics.DrawString(rPedido, FontePadrao, Brushes.Black, 30, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(rValor, FontePadrao, Brushes.Black, 220, rLinhaAtual, CresceEsquerda)
            e.Graphics.DrawString(rRecebimento, FontePadrao, Brushes.Black, 310, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(rData, FontePadrao, Brushes.Black, 670, rLinhaAtual, CresceDireita)

            rLinhaAtual += 25
            ' Cleared after each drawn row; it is set again below only when this page ends with a
            ' page break.
            continuaWhilePed = False

        End While


        ' rPedido stays Nothing only when the first Read on this page returned False. That means
        ' the query had no rows, or the previous page drew the last row and asked for another page
        ' because its last date was not the final date of the range.
        If rPedido Is Nothing Then

            rLinhaAtual += 100
            ' Ends the document; Exit Sub below returns before the footer, so this page has no
            ' footer.
            e.HasMorePages = False
            novaPage = False
            continuaWhilePed = False

            Dim tDiaFinal As Decimal = 0

            ' d1 still holds the last listed date; with no rows at all it keeps the default Date
            ' value.
            sql = "SELECT caixa.recebimento, Sum(caixa.valor) AS [Valor] FROM Caixa WHERE data = # " & Format(d1, "MM/dd/yyyy") & "#"
            sql = sql & " GROUP BY caixa.recebimento"

            cmd = New System.Data.OleDb.OleDbCommand(sql, conexao)
            myDr1 = cmd.ExecuteReader()
            rLinhaAtual += 10
            e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)

            While myDr1.Read
                Dim eDXrecebimento As String = myDr1("recebimento")
                Dim vDXrecebimento As Decimal = myDr1("Valor")

                rLinhaAtual += 3
                e.Graphics.DrawString(eDXrecebimento & " :", FontePadrao, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                e.Graphics.DrawString(" R$ " & Format(vDXrecebimento, "#0.00"), FontePadrao, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                rLinhaAtual += 20
                tDiaFinal += vDXrecebimento
            End While
            myDr1.Close()

            e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)
            e.Graphics.DrawString("TOTAL DIA:", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(" R$ " & Format(tDiaFinal, "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
            rLinhaAtual += 40
            d1 = rData

            'EXIBE TOTAL DO PERÍODO
            Dim vTotalPeriodo As Decimal
            ' The period total uses impFiltro and its parameters, so it covers the listing's order
            ' and date range and also rows with an empty Pedidos.
            sql = "SELECT Sum(Valor) AS vMes FROM caixa " & impFiltro

            cmd = New System.Data.OleDb.OleDbCommand(sql, conexao)
            AdicionaParametrosFiltro(cmd)
            myDr1 = cmd.ExecuteReader()

            e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)

            If myDr1.Read Then
                ' Sum over no rows gives NULL, printed as 0.00.
                If IsDBNull(myDr1("vMes")) Then
                    vTotalPeriodo = 0
                Else
                    vTotalPeriodo = myDr1("vMes")
                End If
            End If
            myDr1.Close()

            e.Graphics.DrawString("TOTAL PERÍODO :", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)
            e.Graphics.DrawString(" R$ " & Format(vTotalPeriodo, "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
            rLinhaAtual += 20

            ' Totals by payment method use only the date range, not the order range, and skip rows
            ' with an empty Pedidos.
            sql = "SELECT sum(Valor) as valor,recebimento  FROM caixa " _
                & " where data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# " _
                & " and Pedidos <> '' group by recebimento  "

            cmd = New System.Data.OleDb.OleDbCommand(sql, conexao)
            myDr1 = cmd.ExecuteReader

            If myDr1.HasRows Then

                While myDr1.Read

                    rLinhaAtual += 20
                    e.Graphics.DrawString(myDr1("recebimento") & " :", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                    e.Graphics.DrawString(" R$ " & Format(myDr1("valor"), "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                End While

            End If
            myDr1.Close()
            Exit Sub
        Else

            ' When the last listed date is not the final date of the range, or the page is full,
            ' another page is requested instead of printing the totals here.
            If d1 <> impDataFinal OrElse rLinhaAtual >= totalDeLinhas - 70 Then
                novaPage = True
            End If


            ' Reached when the last drawn row is on the final date and space remains, so the same
            ' closing totals as in the branch above are printed on this page.
            If novaPage = False Then
                rLinhaAtual += 100
                Dim tDiaAtual As Decimal = 0

                sql = "SELECT caixa.recebimento, Sum(caixa.valor) AS [Valor] FROM Caixa WHERE data = # " & Format(d1, "MM/dd/yyyy") & "#"
                sql = sql & " GROUP BY caixa.recebimento"

                cmd = New System.Data.OleDb.OleDbCommand(sql, conexao)
                myDr1 = cmd.ExecuteReader()
                rLinhaAtual += 10
                e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)

                While myDr1.Read
                    Dim eDXrecebimento As String = myDr1("recebimento")
                    Dim vDXrecebimento As Decimal = myDr1("Valor")

                    rLinhaAtual += 3
                    e.Graphics.DrawString(eDXrecebimento & " :", FontePadrao, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                    e.Graphics.DrawString(" R$ " & Format(vDXrecebimento, "#0.00"), FontePadrao, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                    rLinhaAtual += 20
                    tDiaAtual += vDXrecebimento
                End While
                myDr1.Close()

                e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)
                e.Graphics.DrawString("TOTAL DIA:", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                e.Graphics.DrawString(" R$ " & Format(tDiaAtual, "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                rLinhaAtual += 40

                d1 = rData

                'EXIBE TOTAL DO PERÍODO
                Dim vTotalPeriodo As Decimal
                sql = "SELECT Sum(Valor) AS vMes FROM caixa " & impFiltro

                cmd = New System.Data.OleDb.OleDbCommand(sql, conexao)
                AdicionaParametrosFiltro(cmd)
                myDr1 = cmd.ExecuteReader()

                e.Graphics.DrawLine(LinhaReta, 450, rLinhaAtual, 800, rLinhaAtual)

                If myDr1.Read Then
                    If IsDBNull(myDr1("vMes")) Then
                        vTotalPeriodo = 0
                    Else
                        vTotalPeriodo = myDr1("vMes")
                    End If
                End If
                myDr1.Close()

                e.Graphics.DrawString("TOTAL PERÍODO :", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                e.Graphics.DrawString(" R$ " & Format(vTotalPeriodo, "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                rLinhaAtual += 20

                sql = "SELECT sum(Valor) as valor,recebimento  FROM caixa " _
                    & " where data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# " _
                    & " and Pedidos <> '' group by recebimento  "

                cmd = New System.Data.OleDb.OleDbCommand(sql, conexao)
                myDr1 = cmd.ExecuteReader

                If myDr1.HasRows Then

                    While myDr1.Read

                        rLinhaAtual += 20
                        e.Graphics.DrawString(myDr1("recebimento") & " :", FontePadraoNegrito, Brushes.Black, 450, rLinhaAtual, CresceDireita)
                        e.Graphics.DrawString(" R$ " & Format(myDr1("valor"), "#0.00"), FontePadraoNegrito, Brushes.Black, 780, rLinhaAtual, CresceEsquerda)
                    End While

                End If
                myDr1.Close()

                ' contaPagina is incremented before the footer is drawn, so each footer shows its
                ' own page number; the first page shows 1 because End_Print resets the count to 0.
                contaPagina += 1

            End If

            ' Requests another page while leaving myDr open; continuaWhilePed makes the next call
            ' skip the query.
            If novaPage = True Then
                e.HasMorePages = True
                novaPage = False
                contaPagina += 1
                continuaWhilePed = True
            End If

            ' The footer sits at fixed coordinates, not relative to the margins.
            e.Graphics.DrawLine(LinhaReta, 15, 1130, 800, 1130)
            e.Graphics.DrawString("Relatório Caixa", FonteRodaPe, Brushes.Black, 15, 1133, CresceDireita)
            e.Graphics.DrawString(contaPagina, FonteRodaPe, Brushes.Black, 790, 1133, CresceDireita)

        End If

    End Sub

    ''' <summary>
    ''' Resets the shared state so the next print run starts with a new query, a new first day group
    ''' and page 1.
    ''' </summary>
    Sub End_Print()
        If myDr IsNot Nothing Then myDr.Close()
        If conexao IsNot Nothing Then conexao.Close()
        continuaWhilePed = False
        atualizaData = True
        contaPagina = 0
        Cursor.Current = Cursors.Default
    End Sub

End Class
