' Prints an order's non-fiscal receipt and a second copy on a narrow layout, using
' System.Drawing.Printing with rows read through OleDb. ImprimiCupomPedido and ImprimirSegundaVia
' store the order number in PedidosSelecionados and wire a PrintDocument to their own BeginPrint,
' PrintPage and EndPrint handlers. BeginPrint opens Conexao and leaves the item reader in MyDR.
' Each PrintPage call draws the header, consumes MyDR until the page's line budget is spent, and
' sets HasMorePages to continue on another page. The last page draws the totals, client and
' seller, then resets the totals. EndPrint clears the item fields and closes the connection;
' Conexao, cmd, MyDR and xXx are shared variables, not fields of this class.
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Pedidos.ModuloPedidos


Public Class cImpressao_Cupom_Nao_Fiscal

    ''' <summary>
    ''' Each method here takes a parameter with this same name, which hides this field inside them,
    ''' so the order number they use always comes from the argument.
    ''' </summary>
    Public NúmeroDoPedido As Double
    Dim Produto As String
    Dim Descrição As String
    ''' <summary>
    ''' Quantity and unit price are kept as strings and turned into numbers with CDbl wherever they
    ''' are drawn or added up.
    ''' </summary>
    Dim Qte As String
    Dim Unitário As String
    Dim Data As String
    Dim Hora As String
    ''' <summary>
    ''' Discount of the current item row, added into TDesconto.
    ''' </summary>
    Dim Desconto As Double
    ''' <summary>
    ''' Running net total (quantity times unit price minus discount) summed across every page of one
    ''' print job; it is zeroed only after the totals are drawn.
    ''' </summary>
    Dim TCompra As Double
    ''' <summary>
    ''' Running discount total for the job; TCompra + TDesconto gives the gross subtotal shown above
    ''' the discount line.
    ''' </summary>
    Dim TDesconto As Double
    ''' <summary>
    ''' Order number kept as text; every query converts it back with CDbl before binding it to the
    ''' "?" parameter.
    ''' </summary>
    Dim PedidosSelecionados As String


    ''' <summary>
    ''' Prints the receipt for one order, choosing preview, confirm-then-print or direct print from
    ''' the settings Fu_le_Meuini returns under section Caixa. Errors raised while the dialog or
    ''' Print runs are shown in a message box, not rethrown.
    ''' </summary>
    Public Sub ImprimiCupomPedido(ByVal NúmeroDoPedido As Double)

        PedidosSelecionados = NúmeroDoPedido

        VerificarIni = Fu_le_Meuini("Caixa", "SelecionarImpressora", 3)

        If VerificarIni = "S" Then
        End If

        ' The three handlers drive the page cycle: Begin_Print opens the reader,
        ' ImprimeCupom_PrintPage draws each page, End_Print clears fields and closes the
        ' connection.
        Dim pd As PrintDocument = New PrintDocument()
        AddHandler pd.BeginPrint, AddressOf Begin_Print
        AddHandler pd.PrintPage, AddressOf ImprimeCupom_PrintPage
        AddHandler pd.EndPrint, AddressOf End_Print

        Dim pv As PrintPreviewDialog = New PrintPreviewDialog()
        Dim PageSetupDialog1 As PrintDocument = New PrintDocument()

        Try

            ' When VisualizarPedido is "S" the receipt is only previewed; the preview dialog runs
            ' the whole print cycle itself and the other keys are not read.
            VerificarIni = Fu_le_Meuini("Caixa", "VisualizarPedido", 3)

            If VerificarIni = "S" Then

                With pv
                    .Document = pd
                    .WindowState = FormWindowState.Maximized
                    .PrintPreviewControl.Zoom = 1
                    .Text = "Compras"

                    ' ShowDialog blocks until the preview window closes; xXx is not set on this
                    ' path.
                    .ShowDialog()
                End With

            Else

                ' Without preview, the receipt prints only when the imprime key is "S"; otherwise
                ' nothing is printed.
                VerificarIni = Fu_le_Meuini("Caixa", "imprime", 3)

                If VerificarIni = "S" Then

                    ' With PerguntarImprimir at "S" the user confirms through a Yes/No box; any
                    ' other value prints without asking.
                    VerificarIni = Fu_le_Meuini("Caixa", "PerguntarImprimir", 3)

                    If VerificarIni = "S" Then

                        If MsgBox("Deseja Imprimir o Cupom de Compra?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "NÃO-FISCAL") = MsgBoxResult.Yes Then

                            With pv
                                .Document = pd
                                ' Setting xXx to 1 before Print makes the first PrintPage call
                                ' reopen the connection and rerun the item query itself.
                                xXx = 1
                                .WindowState = FormWindowState.Maximized
                                .PrintPreviewControl.Zoom = 1
                                .Text = "Compras"
                                ' Print sends the document straight to the printer; the preview
                                ' dialog set up around it is not shown on this path.
                                pd.Print()

                            End With

                        End If

                    Else


                        With pv
                            .Document = pd
                            xXx = 1
                            .WindowState = FormWindowState.Maximized
                            .PrintPreviewControl.Zoom = 1
                            .Text = "Compras"
                            pd.Print()

                        End With

                    End If

                End If

            End If

        Catch ex As Exception
            ' Err.Description holds the text of the exception caught here.
            MsgBox("Erro Imprindo Cupom Pedido. " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Opens a new connection and runs the item query for the selected order, leaving the open
    ''' reader in MyDR for the PrintPage handler to consume across pages.
    ''' </summary>
    Public Sub Begin_Print(ByVal sender As Object, ByVal e As PrintEventArgs)

        Conexao = New OleDbConnection(ConnectionString)

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        MySql = "SELECT Produto, estoque_descrição, qte, valor, desconto,vendedor "

        MySql = MySql & "FROM Pedidos, produtos "

        ' Joins each order line to its product record and keeps only lines whose lançamento is
        ' nonzero.
        MySql = MySql & "WHERE (pedidos.número = ?) And lançamento <> 0  " & " And produtos.estoque_codigo = pedidos.produto"

        cmd = New OleDbCommand(MySql, Conexao)
        ' OleDb binds parameters by position, so the name given here does not matter; the single
        ' "?" receives the order number as a Double.
        cmd.Parameters.AddWithValue("?", CDbl(PedidosSelecionados))

        MyDR = cmd.ExecuteReader()

        paginaAtual = 1

    End Sub

    ''' <summary>
    ''' Draws one page of the receipt. The store header and column titles repeat on every page. Item
    ''' rows continue from wherever MyDR stopped on the previous page, and the totals and footer
    ''' appear only on the page where the rows run out.
    ''' </summary>
    Public Sub ImprimeCupom_PrintPage(sender As Object, e As Printing.PrintPageEventArgs)

        ' xXx is compared as text here, so the value 1 set before a direct print matches "1"; the
        ' branch reopens Conexao, repeats the Begin_Print query, and sets xXx to 0 so later pages
        ' reuse the same reader.
        If xXx = "1" Then

            If Conexao.State = ConnectionState.Open Then Conexao.Close()

            Conexao = New OleDbConnection(ConnectionString)

            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

            MySql = "SELECT Produto, estoque_descrição, qte, valor, desconto,vendedor "

            MySql = MySql & "FROM Pedidos, produtos "

            MySql = MySql & "WHERE (pedidos.número = ?) And lançamento <> 0  " & " And produtos.estoque_codigo = pedidos.produto"

            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", CDbl(PedidosSelecionados))

            MyDR = cmd.ExecuteReader()

            paginaAtual = 1
            xXx = 0

        End If

        Dim alturaDoTexto As Single = 0
        Dim qtdeDeLinhasPorPagina As Integer = 0


        'Declaração de fontes e obtenção da leitura do cadastro do produto
        Dim marginLeft As Single = e.MarginBounds.Left
        Dim marginTop As Single = e.MarginBounds.Top
        Dim marginRight As Single = e.MarginBounds.Right
        Dim marginBottom As Single = e.MarginBounds.Bottom

        Dim centerFormat As New StringFormat(StringFormat.GenericDefault)
        centerFormat.Alignment = StringAlignment.Center
        Dim LeftFormat As New StringFormat(StringFormat.GenericDefault)
        LeftFormat.Alignment = StringAlignment.Near
        Dim RightFormat As New StringFormat(StringFormat.GenericDefault)
        RightFormat.Alignment = StringAlignment.Far

        Dim caneta As New Pen(Color.Black, 1)

        Dim fonteTitulo As New Font("Arial", 7, FontStyle.Bold)
        Dim fonteDados As New Font("Arial", 12, FontStyle.Bold)
        Dim fonteTotais As New Font("Arial", 10, FontStyle.Bold)
        Dim fonteTraços As New Font("Arial", 6)
        Dim fonteCabeçalho As New Font("Arial", 7)
        Dim fonteTermica As New Font("Lucida Sans Unicode", 8)
        Dim fonteTermicaCab As New Font("Lucida Sans Unicode", 10)
        Dim fonteSubTotal As New Font("Lucida Sans Unicode", 9, FontStyle.Regular)
        Dim fonteTotal As New Font("Lucida Sans Unicode", 11, FontStyle.Regular)

        Dim linha As String = "--------------------------------------------"

        qtdeDeLinhasPorPagina = 9

        Dim ContaLinha As Integer = 0

        ' Five header lines come from Fu_le_Meuini keys CabPed1 to CabPed5 under section Pedido,
        ' each trimmed and centred on x = 145, which is about half of the 286-unit right edge used
        ' by the totals column.
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed1", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fonteTermicaCab, Brushes.Black, 145.0F, 30, centerFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed2", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fonteTermicaCab, Brushes.Black, 145.0F, 45, centerFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed3", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fonteTermicaCab, Brushes.Black, 145.0F, 60, centerFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed4", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fonteTermicaCab, Brushes.Black, 145.0F, 75, centerFormat)
        e.Graphics.DrawString(linha, fonteTermica, Brushes.Black, 144.0F, 95, centerFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed5", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fonteTermicaCab, Brushes.Black, 145.0F, 106, centerFormat)
        e.Graphics.DrawString(linha, fonteTermica, Brushes.Black, 144.0F, 120, centerFormat)

        'OBTEM A DATA E HORA DO PEDIDO
        Sql = "select * from Pedidos where número = ? and lançamento <> 0"

        ' A second reader on the same connection fetches the order's own row, giving its time for
        ' the header and the client shown in the footer.
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", CDbl(PedidosSelecionados))

        Dim DbReader As OleDbDataReader = cmd.ExecuteReader()

        If DbReader.Read() Then
            Data = DbReader("Data")
            Hora = DbReader("Hora")
        End If

        e.Graphics.DrawString("Pedido: " & PedidosSelecionados, fonteTermica, Brushes.Black, marginLeft - 95, 132, New StringFormat())
        ' The date printed here is the current date from Today; Data read above is not drawn on
        ' this receipt, while the second copy prints it.
        e.Graphics.DrawString("Data: " & Today, fonteTermica, Brushes.Black, marginLeft - 0, 132, New StringFormat())
        e.Graphics.DrawString(Hora, fonteTermica, Brushes.Black, marginLeft + 130, 132, New StringFormat())

        e.Graphics.DrawString(linha, fonteTermica, Brushes.Black, 144.0F, 144, centerFormat)

        ' Column titles sit at fixed x positions in hundredths of an inch. Item text starts at
        ' marginLeft - 95, which with the default 100-unit margin is x = 5, under "Produto".
        e.Graphics.DrawString("Produto", fonteTermica, Brushes.Black, 5, 157, New StringFormat())
        e.Graphics.DrawString("Descrição", fonteTermica, Brushes.Black, 65, 157, New StringFormat())
        e.Graphics.DrawString("Qte", fonteTermica, Brushes.Black, 140, 157, New StringFormat())
        e.Graphics.DrawString("Unitário", fonteTermica, Brushes.Black, 183, 157, New StringFormat())
        e.Graphics.DrawString("Valor", fonteTermica, Brushes.Black, 250, 157, New StringFormat())

        e.Graphics.DrawString(linha, fonteTermica, Brushes.Black, 144.0F, 168, centerFormat)


        ' The line budget is the printable height divided by the 8-point font height, rounded to
        ' an Integer; for example 900 / 13.5 = 66.67 becomes 67.
        qtdeDeLinhasPorPagina = (e.MarginBounds.Height / fonteTermica.GetHeight(e.Graphics))

        ' Item rows start just below the separator drawn at y = 168.
        PosicaoDaLinha = 180

        ' Stops when the page budget is reached or the reader has no more rows. With a budget of
        ' 67 and 2 lines per item, 34 items fit, because ContaLinha reaches 66 < 67 before the
        ' 34th row and 68 after it.
        Do While ContaLinha < qtdeDeLinhasPorPagina AndAlso MyDR.Read()

            Produto = MyDR("produto")
            Descrição = MyDR("estoque_descrição")
            Qte = MyDR("qte")
            Unitário = MyDR("Valor")
            Desconto = MyDR("Desconto")
            Vendedor = MyDR("vendedor")
            ' The client comes from the order row read through DbReader, so it stays the same for
            ' every item row.
            Cliente = DbReader("cliente")

            ' Rows described as DESCONTO are not drawn and do not use line budget, but they still
            ' add to the totals below.
            If Not Trim(Descrição) = "DESCONTO" Then

                Dim Lena As Integer = Len(Descrição)

                ' Long descriptions are split: the first 42 characters go on one line and up to 84
                ' more go on the next, moving the row down 12 units. For example, a 50-character
                ' text prints as 42 characters, then 8.
                If Lena >= 42 Then

                    Dim Str01 As String = Mid(Descrição, 1, 42)
                    Dim Str02 As String = Mid(Descrição, 43, 84)

                    e.Graphics.DrawString(Str01.ToString, fonteTermica, Brushes.Black, marginLeft - 95, PosicaoDaLinha, New StringFormat())
                    PosicaoDaLinha = PosicaoDaLinha + 12
                    e.Graphics.DrawString(Str02.ToString, fonteTermica, Brushes.Black, marginLeft - 95, PosicaoDaLinha, New StringFormat())

                ElseIf Lena >= 84 Then

                    Dim Str01 As String = Mid(Descrição, 85, 126)
                    PosicaoDaLinha = PosicaoDaLinha + 12
                    e.Graphics.DrawString(Str01.ToString, fonteTermica, Brushes.Black, marginLeft - 95, PosicaoDaLinha, New StringFormat())

                Else
                    e.Graphics.DrawString(Descrição.ToString, fonteTermica, Brushes.Black, marginLeft - 95, PosicaoDaLinha, New StringFormat())
                End If

                ' The code, quantity, unit price and line value go on the line under the
                ' description. The numbers are right-aligned at x = 163, 230 and 283, and the line
                ' value is quantity times unit price before any discount.
                e.Graphics.DrawString(Produto.ToString, fonteTermica, Brushes.Black, marginLeft - 95, PosicaoDaLinha + 12, New StringFormat())
                e.Graphics.DrawString(Qte.ToString, fonteTermica, Brushes.Black, 163, PosicaoDaLinha + 12, RightFormat)
                e.Graphics.DrawString(Format(CDbl(Unitário), "###,##0.00"), fonteTermica, Brushes.Black, 230, PosicaoDaLinha + 12, RightFormat)
                e.Graphics.DrawString(Format(CDbl(Qte) * CDbl(Unitário), "###,##0.00").ToString, fonteTermica, Brushes.Black, 283, PosicaoDaLinha + 12, RightFormat)

                ' Each drawn item counts as two lines against the budget and advances y by 24, two
                ' 12-unit lines.
                ContaLinha = ContaLinha + 2
                PosicaoDaLinha = PosicaoDaLinha + 24

            End If

            ' Example: 2 × 10.50 with discount 1 adds 20.00 to TCompra and 1 to TDesconto. A
            ' further 1 × 5.00 with no discount gives TCompra 25, TDesconto 1 and a subtotal of
            ' 26.
            TCompra += (CDbl(Qte) * CDbl(Unitário)) - CDbl(Desconto)
            TDesconto += CDbl(Desconto)

        Loop

        ' The page is full, so this page ends and PrintPage is called again, keeping MyDR and the
        ' running totals. If the last item exactly fills a page, the next page holds only the
        ' header and totals.
        If ContaLinha >= qtdeDeLinhasPorPagina Then
            DbReader.Close()
            Liberar(caneta, fonteTitulo, fonteDados, fonteTotais, fonteTraços, fonteCabeçalho, fonteTermica, fonteTermicaCab, fonteSubTotal, fonteTotal)
            e.HasMorePages = True
            Exit Sub
        End If

        e.Graphics.DrawString(linha, fonteTermica, Brushes.Black, 144.0F, PosicaoDaLinha + 5, centerFormat)

        ' When there is a discount, a subtotal (net plus discount), the negated discount and a
        ' rule are drawn before TOTAL, which moves TOTAL 48 units down instead of 15.
        If TDesconto <> "0,00" Then

            e.Graphics.DrawString("Sub Total", fonteTermicaCab, Brushes.Black, 5, PosicaoDaLinha + 13, New StringFormat())
            ' Format with "###,##0.00" uses the current culture's separators, so 1234.5 prints as
            ' 1.234,50 under a Portuguese (Brazil) culture.
            e.Graphics.DrawString(Format((TCompra + TDesconto), "###,##0.00"), fonteSubTotal, Brushes.Black, 284, PosicaoDaLinha + 13, RightFormat)
            e.Graphics.DrawString("Desconto", fonteTermicaCab, Brushes.Black, 5, PosicaoDaLinha + 28, New StringFormat())
            e.Graphics.DrawString(Format(-TDesconto, "###,##0.00"), fonteSubTotal, Brushes.Black, 284, PosicaoDaLinha + 28, RightFormat)
            e.Graphics.DrawLine(caneta, marginLeft + 50, PosicaoDaLinha + 45, marginRight + 93, PosicaoDaLinha + 45)
            PosicaoDaLinha = PosicaoDaLinha + 48

        Else

            PosicaoDaLinha = PosicaoDaLinha + 15

        End If


        ' TOTAL shows the net amount, since each row's discount was already taken off in TCompra.
        e.Graphics.DrawString("TOTAL", fonteTotal, Brushes.Black, 5, PosicaoDaLinha, New StringFormat())
        e.Graphics.DrawString(Format(TCompra, "###,##0.00"), fonteTotal, Brushes.Black, 286, PosicaoDaLinha, RightFormat)
        TCompra = 0

        e.Graphics.DrawString(linha, fonteTermica, Brushes.Black, 144.0F, PosicaoDaLinha + 33, centerFormat)

        e.Graphics.DrawString("Cliente:", fonteTermica, Brushes.Black, 5, PosicaoDaLinha + 42, New StringFormat())
        e.Graphics.DrawString(Cliente, fonteTermica, Brushes.Black, 52, PosicaoDaLinha + 42, LeftFormat)

        'BUSCA O NOME DO VENDEDOR 
        Sql = "Select nome from vendedores where código = ?"

        cmd = New OleDbCommand(Sql, Conexao)
        ' The seller code kept from the last item row read selects the seller's name. The query
        ' reuses MyDR, so the item reader is no longer referenced after this point.
        cmd.Parameters.AddWithValue("?", Vendedor)

        MyDR = cmd.ExecuteReader()

        If MyDR.Read() Then

            Dim NomeVendedor As String = MyDR("nome")

            e.Graphics.DrawString("Vendedor(a):", fonteTermica, Brushes.Black, 5, PosicaoDaLinha + 55, New StringFormat())
            e.Graphics.DrawString(NomeVendedor, fonteTermica, Brushes.Black, 82, PosicaoDaLinha + 55, LeftFormat)
            ' TimeOfDay prints the current time, next to the seller's name; the footer is drawn
            ' only when a matching seller exists.
            e.Graphics.DrawString(TimeOfDay, fonteTermica, Brushes.Black, 225, PosicaoDaLinha + 55, New StringFormat())

        End If

        ' Resetting both totals here keeps a later print job from starting with this job's sums.
        TDesconto = 0
        TCompra = 0

        If Conexao.State = ConnectionState.Open Then Conexao.Close()

        Liberar(caneta, fonteTitulo, fonteDados, fonteTotais, fonteTraços, fonteCabeçalho, fonteTermica, fonteTermicaCab, fonteSubTotal, fonteTotal)

    End Sub

    ''' <summary>
    ''' Clears the item fields and closes the shared connection after the last page. It has no
    ''' parameters, which VB allows for an EndPrint handler through relaxed delegate conversion.
    ''' </summary>
    Public Sub End_Print()
        Produto = ""
        Descrição = ""
        Qte = ""
        Unitário = ""
        Desconto = 0
        Vendedor = ""
        Cliente = ""
        If Conexao.State = ConnectionState.Open Then Conexao.Close()
    End Sub

    ''' <summary>
    ''' Builds a second copy of the receipt and always opens it in a maximized preview, with no
    ''' settings checks. Printing happens only if the user prints from the dialog.
    ''' </summary>
    Public Sub ImprimirSegundaVia(ByVal NúmeroDoPedido As Double)

        PedidosSelecionados = NúmeroDoPedido

        Dim pd As PrintDocument = New PrintDocument()
        Dim xprt As Object

        ' Set the printer name, so we use that one to print.
        pd.PrinterSettings.PrinterName = xprt
        AddHandler pd.BeginPrint, AddressOf Begin_Print2Via
        AddHandler pd.PrintPage, AddressOf ImprimeCupom2Via_PrintPage
        AddHandler pd.EndPrint, AddressOf End_Print2Via

        Dim pv As PrintPreviewDialog = New PrintPreviewDialog()

        Try

            With pv
                .Document = pd
                .WindowState = FormWindowState.Maximized
                .PrintPreviewControl.Zoom = 1
                .Text = "Cupom 2° Via"

                .ShowDialog()
            End With

        Catch ex As Exception
            MsgBox("Erro Imprimir Segunda Via. " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Like Begin_Print, but the item query also requires status = '1'.
    ''' </summary>
    Public Sub Begin_Print2Via(ByVal sender As Object, ByVal e As PrintEventArgs)

        Conexao = New OleDbConnection(ConnectionString)

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        MySql = "SELECT Produto,estoque_descrição,qte,valor,desconto,vendedor  "

        MySql = MySql & " FROM Pedidos, produtos  "

        MySql = MySql & " WHERE pedidos.número = ? and status = '1' And produtos.estoque_codigo = pedidos.produto and lançamento <> 0"

        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", CDbl(PedidosSelecionados))

        MyDR = cmd.ExecuteReader()

        paginaAtual = 1

    End Sub

    ''' <summary>
    ''' Same page cycle as ImprimeCupom_PrintPage, with these differences: there is no xXx reopen
    ''' step; the header gains a second-copy label; Data comes from the order row; long descriptions
    ''' are not wrapped; and the footer uses tighter offsets. Here qtdeDeLinhas holds the vertical
    ''' position, not a line count.
    ''' </summary>
    Public Sub ImprimeCupom2Via_PrintPage(sender As Object, e As Printing.PrintPageEventArgs)

        Dim alturaDoTexto As Single = 0
        Dim qtdeDeLinhasPorPagina As Integer
        Dim qtdeDeLinhas As Integer = 0


        'Declaração de fontes e obtenção da leitura do cadastro do produto
        Dim marginLeft As Single = e.MarginBounds.Left
        Dim marginTop As Single = e.MarginBounds.Top
        Dim marginRight As Single = e.MarginBounds.Right
        Dim marginBottom As Single = e.MarginBounds.Bottom

        Dim centerFormat As New StringFormat(StringFormat.GenericDefault)
        centerFormat.Alignment = StringAlignment.Center
        Dim LeftFormat As New StringFormat(StringFormat.GenericDefault)
        LeftFormat.Alignment = StringAlignment.Near
        Dim RightFormat As New StringFormat(StringFormat.GenericDefault)
        RightFormat.Alignment = StringAlignment.Far

        Dim caneta As New Pen(Color.Black, 1)

        Dim fonteTitulo As New Font("Arial", 7, FontStyle.Bold)
        Dim fonteDados As New Font("Arial", 12, FontStyle.Bold)
        Dim fonteTotais As New Font("Arial", 10, FontStyle.Bold)
        Dim fonteTraços As New Font("Arial", 6)
        Dim fonteCabeçalho As New Font("Arial", 7)
        Dim fonteTermica As New Font("Lucida Sans Unicode", 8)
        Dim fonteTermicaCab As New Font("Lucida Sans Unicode", 10)
        Dim fonteSubTotal As New Font("Lucida Sans Unicode", 9, FontStyle.Regular)
        Dim fonteTotal As New Font("Lucida Sans Unicode", 11, FontStyle.Regular)

        Dim linha As String = "--------------------------------------------"

        Dim ContaLinha As Integer = 0

        qtdeDeLinhasPorPagina = 9

        VerificarIni = Fu_le_Meuini("Pedido", "CabPed1", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fonteTermicaCab, Brushes.Black, 145.0F, 30, centerFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed2", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fonteTermicaCab, Brushes.Black, 145.0F, 45, centerFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed3", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fonteTermicaCab, Brushes.Black, 145.0F, 60, centerFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed4", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fonteTermicaCab, Brushes.Black, 145.0F, 75, centerFormat)
        e.Graphics.DrawString(linha, fonteTermica, Brushes.Black, 144.0F, 95, centerFormat)
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed5", 50)
        ' The fifth header line is followed by the "2° Via" label to mark the copy.
        e.Graphics.DrawString(Trim(VerificarIni) & "  2° Via", fonteTermicaCab, Brushes.Black, 145.0F, 106, centerFormat)

        e.Graphics.DrawString(linha, fonteTermica, Brushes.Black, 144.0F, 120, centerFormat)

        'OBTEM A DATA E HORA DO PEDIDO
        Sql = "select * from Pedidos where número = ? and lançamento <> 0"

        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", CDbl(PedidosSelecionados))

        Dim DbReader As OleDbDataReader = cmd.ExecuteReader()

        If DbReader.Read() Then
            Data = DbReader("Data")
            Hora = DbReader("Hora")
        End If

        e.Graphics.DrawString("Pedido: " & PedidosSelecionados, fonteTermica, Brushes.Black, marginLeft - 95, 132, New StringFormat())
        ' Unlike the first receipt, this prints the order's stored Data field.
        e.Graphics.DrawString("Data: " & Data, fonteTermica, Brushes.Black, marginLeft - 0, 132, New StringFormat())
        e.Graphics.DrawString(Hora, fonteTermica, Brushes.Black, marginLeft + 125, 132, New StringFormat())

        e.Graphics.DrawString(linha, fonteTermica, Brushes.Black, 144.0F, 144, centerFormat)

        e.Graphics.DrawString("Produto", fonteTermica, Brushes.Black, 5, 157, New StringFormat())
        e.Graphics.DrawString("Descrição", fonteTermica, Brushes.Black, 65, 157, New StringFormat())
        e.Graphics.DrawString("Qte", fonteTermica, Brushes.Black, 140, 157, New StringFormat())
        e.Graphics.DrawString("Unitário", fonteTermica, Brushes.Black, 183, 157, New StringFormat())
        e.Graphics.DrawString("Valor", fonteTermica, Brushes.Black, 250, 157, New StringFormat())

        e.Graphics.DrawString(linha, fonteTermica, Brushes.Black, 144.0F, 168, centerFormat)

        qtdeDeLinhasPorPagina = (e.MarginBounds.Height / fonteTermica.GetHeight(e.Graphics))

        ' qtdeDeLinhas is the y position in hundredths of an inch, starting below the separator at
        ' 168.
        qtdeDeLinhas = 180

        ' Loop and budget work as in the first receipt: each drawn item costs 2 lines and 24 units
        ' of height.
        Do While ContaLinha < qtdeDeLinhasPorPagina AndAlso MyDR.Read()

            Produto = MyDR("produto")
            Descrição = MyDR("estoque_descrição")
            Qte = MyDR("qte")
            Unitário = MyDR("Valor")
            Desconto = MyDR("Desconto")
            Vendedor = MyDR("vendedor")
            Cliente = DbReader("cliente")

            ' Descriptions are drawn on one line whatever their length, with the values on the
            ' line below.
            If Not Trim(Descrição) = "DESCONTO" Then

                e.Graphics.DrawString(Descrição.ToString, fonteTermica, Brushes.Black, marginLeft - 95, qtdeDeLinhas, New StringFormat())
                e.Graphics.DrawString(Produto.ToString, fonteTermica, Brushes.Black, marginLeft - 95, qtdeDeLinhas + 12, New StringFormat())
                e.Graphics.DrawString(Qte.ToString, fonteTermica, Brushes.Black, 163, qtdeDeLinhas + 12, RightFormat)
                e.Graphics.DrawString(Format(CDbl(Unitário), "###,##0.00"), fonteTermica, Brushes.Black, 230, qtdeDeLinhas + 12, RightFormat)
                e.Graphics.DrawString(Format(CDbl(Qte) * CDbl(Unitário), "###,##0.00").ToString, fonteTermica, Brushes.Black, 283, qtdeDeLinhas + 12, RightFormat)

                ContaLinha = ContaLinha + 2
                qtdeDeLinhas = qtdeDeLinhas + 24

            End If

            TCompra += (CDbl(Qte) * CDbl(Unitário)) - CDbl(Desconto)
            TDesconto += CDbl(Desconto)

        Loop

        ' When the budget is used up, another page is requested with MyDR and the totals kept, as
        ' in the first receipt.
        If ContaLinha >= qtdeDeLinhasPorPagina Then
            DbReader.Close()
            Liberar(caneta, fonteTitulo, fonteDados, fonteTotais, fonteTraços, fonteCabeçalho, fonteTermica, fonteTermicaCab, fonteSubTotal, fonteTotal)
            e.HasMorePages = True
            Exit Sub
        End If

        e.Graphics.DrawString(linha, fonteTermica, Brushes.Black, 144.0F, qtdeDeLinhas, centerFormat)

        ' The discount block and TOTAL follow the same rules as the first receipt; only the footer
        ' offsets after TOTAL differ (23/32/45 instead of 33/42/55).
        If TDesconto <> "0,00" Then

            e.Graphics.DrawString("Sub Total", fonteTermicaCab, Brushes.Black, 5, (qtdeDeLinhas + 13), New StringFormat())
            e.Graphics.DrawString(Format((TCompra + TDesconto), "###,##0.00"), fonteSubTotal, Brushes.Black, 284, (qtdeDeLinhas + 13), RightFormat)
            e.Graphics.DrawString("Desconto", fonteTermicaCab, Brushes.Black, 5, qtdeDeLinhas + 28, New StringFormat())
            e.Graphics.DrawString(Format(-TDesconto, "###,##0.00"), fonteSubTotal, Brushes.Black, 284, (qtdeDeLinhas + 28), RightFormat)
            e.Graphics.DrawLine(caneta, marginLeft + 50, (qtdeDeLinhas + 45), marginRight + 93, (qtdeDeLinhas + 45))
            qtdeDeLinhas = qtdeDeLinhas + 48

        Else

            qtdeDeLinhas = qtdeDeLinhas + 15

        End If

        e.Graphics.DrawString("TOTAL", fonteTotal, Brushes.Black, 5, qtdeDeLinhas, New StringFormat())
        e.Graphics.DrawString(Format(TCompra, "###,##0.00"), fonteTotal, Brushes.Black, 286, qtdeDeLinhas, RightFormat)

        TCompra = 0

        ' The separator, client and seller lines sit 10 units closer to TOTAL than on the first
        ' receipt.
        e.Graphics.DrawString(linha, fonteTermica, Brushes.Black, 144.0F, (qtdeDeLinhas + 23), centerFormat)

        e.Graphics.DrawString("Cliente:", fonteTermica, Brushes.Black, 5, (qtdeDeLinhas + 32), New StringFormat())
        e.Graphics.DrawString(Cliente, fonteTermica, Brushes.Black, 52, (qtdeDeLinhas + 32), LeftFormat)

        'BUSCA O NOME DO VENDEDOR 
        Sql = "Select * from vendedores where código = ?"

        cmd = New OleDbCommand(Sql, Conexao)
        ' Val turns the stored seller code into a number, and a non-numeric start gives 0, before
        ' binding it to the query.
        cmd.Parameters.AddWithValue("?", Val(Vendedor))

        MyDR = cmd.ExecuteReader()

        If MyDR.Read() Then

            Dim NomeVendedor As String = MyDR("nome")

            e.Graphics.DrawString("Vendedor(a):", fonteTermica, Brushes.Black, 5, (qtdeDeLinhas + 45), New StringFormat())
            e.Graphics.DrawString(NomeVendedor, fonteTermica, Brushes.Black, 82, (qtdeDeLinhas + 45), LeftFormat)
            e.Graphics.DrawString(TimeOfDay, fonteTermica, Brushes.Black, 225, (qtdeDeLinhas + 45), New StringFormat())

        End If

        ' Totals are cleared so the next copy starts from zero.
        TDesconto = 0
        TCompra = 0

        If Conexao.State = ConnectionState.Open Then Conexao.Close()

        Liberar(caneta, fonteTitulo, fonteDados, fonteTotais, fonteTraços, fonteCabeçalho, fonteTermica, fonteTermicaCab, fonteSubTotal, fonteTotal)

    End Sub

    ''' <summary>
    ''' Same cleanup as End_Print, with the full EndPrint handler signature.
    ''' </summary>
    Private Sub End_Print2Via(ByVal sender As Object, ByVal byvale As PrintEventArgs)
        Produto = ""
        Descrição = ""
        Qte = ""
        Unitário = ""
        Desconto = 0
        Vendedor = ""
        Cliente = ""
        If Conexao.State = ConnectionState.Open Then Conexao.Close()
    End Sub

    ''' <summary>
    ''' Disposes each pen and font passed in, in argument order; both page handlers call it before
    ''' leaving, whether they end the job or request another page.
    ''' </summary>
    Private Sub Liberar(ByVal ParamArray objetos() As IDisposable)
        For Each o As IDisposable In objetos
            o.Dispose()
        Next
    End Sub


End Class
