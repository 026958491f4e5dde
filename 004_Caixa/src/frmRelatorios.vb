' Windows Forms screen for cash reports, whose Confirm button hands the work to
' ReportCaixa.RelatorioCaixa. RelatórioAnáliticoComPedidos builds a PDF report of orders for a
' date range. It reads the period's cash entries over OLE DB, then loads each order's items
' through the Pedidos BLL, its payments through the Caixa BLL and product descriptions through the
' Produtos BLL. It lays these out in millimetres and opens the PDF. The reader opened in the first
' Try is read in the second, whose Finally closes the connection and restores the cursor.
Imports System.Data.SqlClient
Imports Caixa.BLL
Imports System.Data.OleDb

Public Class frmRelatorios
    ''' <summary>
    ''' The fields from here down are reused as per-order holders: each pass of the report loop
    ''' overwrites ListadePedidos, Caixa and Produtos.
    ''' </summary>
    Private Opedidos As New Pedidos
    Private ListadePedidos As New List(Of Model.Pedidos)
    Private OProdutos As New BLL.Produtos
    Private Produtos As New Model.Produtos
    Private ocaixa As New BLL.Caixa
    Private Caixa As New List(Of Model.Caixa)

    Private Sub frmRelatorios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub cboxListaImpressoras_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboxListaImpressoras.SelectedValueChanged
    End Sub

    ''' <summary>
    ''' Runs ReportCaixa.RelatorioCaixa, not RelatórioAnáliticoComPedidos.
    ''' </summary>
    Private Sub cmdConfirma_Click(sender As Object, e As EventArgs) Handles cmdConfirma.Click
        Call ReportCaixa.RelatorioCaixa()

    End Sub

    Private Sub cmdCancela_Click(sender As Object, e As EventArgs) Handles cmdCancela.Click
        Me.Close()
    End Sub

    Public Sub RelatórioAnáliticoComPedidos()

        Dim line As Integer
        Dim rptInst1 As Root.Reports.Report
        Dim page1 As Root.Reports.Page
        Dim font0 As Root.Reports.FontDef
        Dim font1 As Root.Reports.FontDef
        Dim font2 As Root.Reports.FontProp
        Dim font2a As Root.Reports.FontProp
        Dim font3 As Root.Reports.FontProp
        Dim font3a As Root.Reports.FontProp
        Dim font5 As Root.Reports.FontProp
        Dim font6 As Root.Reports.FontProp
        Dim pen As Root.Reports.PenProp
        Dim pen1 As Root.Reports.PenProp
        Dim paperPage As Integer

        ' The wait cursor is reset to Default on every path that leaves the method.
        Me.Cursor = Cursors.WaitCursor
        Conexao = New OleDbConnection(ConnectionString)
        ' Jet/Access date literals are written between # signs in month/day/year order, so the
        ' range is formatted "MM/dd/yyyy" whatever the regional settings. Both bounds are
        ' inclusive.
        impFiltro = " where data >= #" & Format(impDataInicial, "MM/dd/yyyy") & "# and data <= #" & Format(impDataFinal, "MM/dd/yyyy") & "# "
        Sql = "SELECT Pedidos, Valor, Recebimento, Data FROM caixa " & impFiltro & " and lançamento=0 "
        cmd = New OleDbCommand(Sql, Conexao)
        Try
            If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
            MyDr1 = cmd.ExecuteReader
            ' An empty period ends the method before any report object is created, so no PDF is
            ' produced.
            If MyDr1.HasRows = False Then
                MsgBox("Não Existem Pedidos Para Este Período. ")
                Conexao.Close()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura de Pedidos do Período. " & Err.Description)
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        Me.Cursor = Cursors.WaitCursor

        '--- Create Report instance
        rptInst1 = New Root.Reports.Report(New Root.Reports.PdfFormatter)


        '--- Add page !!!
        page1 = New Root.Reports.Page(rptInst1)

        '--- Add font definitions
        font0 = New Root.Reports.FontDef(rptInst1, "Arial")
        font1 = New Root.Reports.FontDef(rptInst1, CType(3, Root.Reports.FontDef.StandardFont))

        font2 = New Root.Reports.FontPropMM(font0, 2.0)
        font2a = New Root.Reports.FontPropMM(font0, 4.0)
        font2a.bBold = True
        font3a = New Root.Reports.FontPropMM(font0, 2.0)
        font3a.bBold = True



        '--- Add pen definitions
        pen = New Root.Reports.PenPropMM(rptInst1, 0.2, System.Drawing.Color.Black)
        pen1 = New Root.Reports.PenPropMM(rptInst1, 0.4, System.Drawing.Color.Black)


        font3 = New Root.Reports.FontPropMM(font1, 1.8)
        font5 = New Root.Reports.FontPropMM(font1, 2.5)
        font6 = New Root.Reports.FontPropMM(font1, 3.2)

        paperPage = 0
        ' Vertical positions are millimetres from the top of the page. The header rule at 20 mm is
        ' where the running line really starts.
        line = 41

        page1.AddCB_MM(15.0, New Root.Reports.RepString(font6, "Relatório de Caixa - Analítico - Pedidos"))
        page1.AddCB_MM(18, New Root.Reports.RepString(font2, "Período de: " & Format(impDataInicial, "dd/MM/yyyy") & " a " & Format(impDataFinal, "dd/MM/yyyy")))
        page1.AddLT_MM(190, 7, New Root.Reports.RepString(font2, TimeOfDay))
        page1.AddLT_MM(190, 4, New Root.Reports.RepString(font2, Today))
        line = 20
        ' Period totals add up only the items whose product was found, summed over all orders
        ' read.
        page1.AddLT_MM(5, line, New Root.Reports.RepLineMM(pen, 200, 0))
        Dim pagamento As String = ""
        Dim totalValorPedido As Decimal = 0
        Dim totalQuantPedido As Decimal = 0
        Try
        While MyDr1.Read
            ' Per-order totals restart for each cash row read.
            Dim totalValor As Decimal = 0
            Dim totalQuant As Decimal = 0
            ListadePedidos = Opedidos.ConsultarPedidoItens(MyDr1("Pedidos"))
            ' When the order lookup fails, a message is shown and the row adds nothing to the
            ' period totals.
            If ListadePedidos Is Nothing Then
                MsgBox("Pedido: " & MyDr1("Pedidos") & ", Não Encontrado. " & Err.Description)
            Else
                Caixa = ocaixa.ConsultarcaixaPorDocumento(MyDr1("Pedidos"))
                ' Without matching cash entries, the order header is printed without the payment
                ' text.
                If Caixa Is Nothing Then
                    line = line + 5
                    page1.AddLT_MM(21, line, New Root.Reports.RepString(font2, "Pedido: " & ListadePedidos(0).número & " - " & ListadePedidos(0).data))
                Else
                    pagamento = ""
                    ' Concatenates every receipt type with its value, each set apart by five
                    ' spaces. For example, two entries become one long string on the header line.
                    For i = 0 To Caixa.Count - 1
                        pagamento = pagamento & Space(5) & Caixa.Item(i).Recebimento & " R$ " & FormatNumber(Caixa.Item(i).valor, 2) & Space(5)
                    Next
                    line = line + 5
                    page1.AddLT_MM(21, line, New Root.Reports.RepString(font2, "Pedido: " & ListadePedidos(0).número & " - " & ListadePedidos(0).data & Space(5) & pagamento))
                End If
                line = line + 7
                ' Item 0 of the list supplies the header's number and date, so the loop prints
                ' items from index 1 onward.
                For i = 1 To ListadePedidos.Count - 1
                    page1.AddLT_MM(21, line, New Root.Reports.RepString(font2, ListadePedidos(i).produto))
                    Produtos = OProdutos.ConsultarProdutoPorCódigo(ListadePedidos(i).produto)
                    If Produtos Is Nothing Then
                        page1.AddLT_MM(30, line, New Root.Reports.RepString(font2, "Produto Não Cadastrado"))
                    Else
                        page1.AddLT_MM(30, line, New Root.Reports.RepString(font2, Produtos.estoque_descrição))
                        page1.AddLT_MM(110, line, New Root.Reports.RepString(font2, Format(ListadePedidos(i).qte, "##0")))
                        ' Right-aligns the unit price by padding it to ten characters. For
                        ' example, "1.234,50" has 8 characters, so 2 spaces are added in front.
                        Dim texto As Integer = 10 - Len(FormatNumber(ListadePedidos(i).valor, 2))
                        page1.AddLT_MM(130, line, New Root.Reports.RepString(font2, Space(texto) & FormatNumber(ListadePedidos(i).valor, 2)))
                        totalQuant = totalQuant + ListadePedidos(i).qte
                        ' The line total is unit value times quantity. For example, 2 units at
                        ' 15,00 add 30,00 to totalValor.
                        totalValor = totalValor + (ListadePedidos(i).valor * ListadePedidos(i).qte)
                        texto = 10 - Len(FormatNumber(FormatNumber(ListadePedidos(i).valor * ListadePedidos(i).qte, 2), -1))
                        page1.AddLT_MM(160, line, New Root.Reports.RepString(font2, Space(texto) & FormatNumber(ListadePedidos(i).valor * ListadePedidos(i).qte, 2)))
                    End If
                    line = line + 5
                    ' Page breaks are checked only after item rows. When a break happens, the page
                    ' gets its bottom rule at 289 mm and its number at 292 mm, and the next page
                    ' starts at 6 mm.
                    If line > 260 Then
                        page1.AddLT_MM(5, 289, New Root.Reports.RepLineMM(pen, 200, 0))
                        paperPage = paperPage + 1
                        page1.AddCB_MM(197.0, 292, New Root.Reports.RepString(font2, "Página. " & paperPage))
                        page1 = New Root.Reports.Page(rptInst1)
                        line = 6
                    End If
                Next
                ' Prints the order's quantity and value totals under their columns, 2 mm below the
                ' last item, then draws a separating rule.
                line = line + 2
                page1.AddLT_MM(110, line, New Root.Reports.RepString(font2, Format(totalQuant, "##0")))
                Dim tamanho As Integer = 10 - Len(FormatNumber(totalValor, 2))
                page1.AddLT_MM(160, line, New Root.Reports.RepString(font2, Space(tamanho) & FormatNumber(totalValor, 2)))
                line = line + 5
                page1.AddLT_MM(5, line, New Root.Reports.RepLineMM(pen, 200, 0))
                totalValorPedido = totalValorPedido + totalValor
                totalQuantPedido = totalQuantPedido + totalQuant
            End If
        End While
        ' After the last order comes the period total, with its own rules. The final page gets the
        ' same footer and numbering as the pages broken inside the loop.
        line = line + 5
        page1.AddLT_MM(5, line, New Root.Reports.RepLineMM(pen, 200, 0))
        line = line + 5
        page1.AddLT_MM(80, line, New Root.Reports.RepString(font2, "Total do Período"))
        page1.AddLT_MM(110, line, New Root.Reports.RepString(font2, Format(totalQuantPedido, "##0")))
        ' The padding width comes from the FormatNumber text, while the value itself is printed
        ' with the "####0.00" pattern.
        Dim t As Integer = 10 - Len(FormatNumber(totalValorPedido, 2))
        page1.AddLT_MM(160, line, New Root.Reports.RepString(font2, Space(t) & Format(totalValorPedido, "####0.00")))
        page1.AddLT_MM(5, line + 5, New Root.Reports.RepLineMM(pen, 200, 0))
        page1.AddLT_MM(5, 289, New Root.Reports.RepLineMM(pen, 200, 0))
        paperPage = paperPage + 1
        page1.AddCB_MM(197.0, 292, New Root.Reports.RepString(font2, "Página. " & paperPage))
        line = 6

        '--- Produce reports
        Try
            ' Writes the report to CaixaAnaliticoPedidos.pdf and opens it in the viewer. A failure
            ' here only shows a message, and the Finally below still runs.
            Root.Reports.RT.ViewPDF(rptInst1, "CaixaAnaliticoPedidos.pdf")
        Catch ex As Exception
            MsgBox("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try
        Finally
            ' The Finally releases the connection and cursor after the loop, whether the loop
            ' finishes normally or throws.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
