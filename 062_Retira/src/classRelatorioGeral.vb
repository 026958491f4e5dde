' Prints or previews a report of pickups grouped by order, with each order's product lines,
' quantity total and value total. RelatorioGeral wires three PrintDocument events, and the module
' value Função picks preview or direct printing. Cabecalho_Print opens Conexao and fills the
' shared order reader MyDrR. Each Corpo_PrintPage call draws one page, and ProdutosWhile reads
' each order's products through MyDR. NumeroDeLinhas (the vertical cursor), GOTOS (the flag for an
' order split across pages) and the totals are fields that persist between page events.
' Final_Print resets the cursor and page counter and closes the readers so the next run starts
' clean.
Option Explicit On
Imports Retira.RetiraModulo
Public Class classRelatorioGeral
    ''' <summary>
    ''' Centralizado, CresceDireita and CresceEsquerda get their alignments in the constructor;
    ''' CresceEsquerda (Far) right-aligns money columns at their X position.
    ''' </summary>
    Private Centralizado As New StringFormat(StringFormat.GenericDefault)
    Private CresceDireita As New StringFormat(StringFormat.GenericDefault)
    Private CresceEsquerda As New StringFormat(StringFormat.GenericDefault)
    Private CanetaDaImpressora As New Pen(Color.Black, 1)
    Private FonteNegrito As Font
    Private FonteTitulo As Font
    Private FonteTituloSB As Font
    Private FonteSubTitulo As Font
    Private FonteRodape As Font
    Private FonteNormal1 As Font
    Private FonteNormal2 As Font
    Private FonteNormal3 As Font
    Private FonteNormal4 As Font
    Private FonteSubTituloSB As Font
    Private FontePequena As Font
    Private FonteCupom As Font
    Private FonteCupomTitulo As Font

    ''' <summary>
    ''' LinhaReta is drawn in a large font to form horizontal rules; drawing it twice, 4 units
    ''' apart, gives a double rule.
    ''' </summary>
    Private LinhaPontilhada As String = "-------------------------------------------------"
    Private LinhaReta As String = "____________________________________________________________________"
    Private Pagina As String
    ''' <summary>
    ''' Vertical drawing cursor for the current page. It is held as a string, so every comparison
    ''' and addition relies on implicit numeric conversion. It starts at 180 below the page header
    ''' and is reset to 180 on each new page.
    ''' </summary>
    Public NumeroDeLinhas As String = 180
    ''' <summary>
    ''' "Sim" means the last page ended in the middle of an order's products, with MyDR left open to
    ''' resume on the next page.
    ''' </summary>
    Public GOTOS As String = "Não"
    Public TotalQte As String
    Public TotalV As Double

    Sub New()
        Centralizado.Alignment = StringAlignment.Center
        CresceDireita.Alignment = StringAlignment.Near
        CresceEsquerda.Alignment = StringAlignment.Far
        FonteTitulo = New Font("Times New Roman", 22, FontStyle.Bold)
        FonteTituloSB = New Font("Times New Roman", 22)
        FonteSubTitulo = New Font("Times New Roman", 19, FontStyle.Bold)
        FonteSubTituloSB = New Font("Times New Roman", 19)
        FonteNormal1 = New Font("Times New Roman", 7)
        FonteNormal2 = New Font("Times New Roman", 9.5)
        FonteNormal3 = New Font("Times New Roman", 11)
        FonteNormal4 = New Font("Times New Roman", 15)
        FonteNegrito = New Font("Times New Roman", 11, FontStyle.Bold)
        FonteRodape = New Font("Times New Roman", 6)
        FontePequena = New Font("Times New Roman", 7)
        FonteCupom = New Font("Lucida Sans Unicode", 8)
        FonteCupomTitulo = New Font("Lucida Sans Unicode", 10)

    End Sub
    ''' <summary>
    ''' Neither branch runs when Função is any value other than "Exibe" or "Imprime", so no print
    ''' events fire.
    ''' </summary>
    Public Sub RelatorioGeral()
        Dim Doc As New Printing.PrintDocument
        AddHandler Doc.BeginPrint, AddressOf Cabecalho_Print
        AddHandler Doc.PrintPage, AddressOf Corpo_PrintPage
        AddHandler Doc.EndPrint, AddressOf Final_Print
        Dim PrintDialog As New PrintPreviewDialog
        With PrintDialog
            .Document = Doc
            'Acessando as propriedades do form associado ao preview
            .WindowState = FormWindowState.Maximized
            .PrintPreviewControl.Zoom = 1.0
            'Alterando o titulo do form
            .Text = "Pedidos"
        End With

        If Função = "Exibe" Then
            PrintDialog.ShowDialog()
        ElseIf Função = "Imprime" Then
            Doc.Print()
        End If


    End Sub
    ''' <summary>
    ''' Runs once before the first page. Tipo and DataR are inserted verbatim ahead of the join
    ''' condition, so together they must form a valid leading part of the WHERE clause. The non-SQL
    ''' branch wraps cliente and pedido in Int(), which makes the join and the sort numeric. On
    ''' failure only a message box is shown, and printing still continues with MyDrR.
    ''' </summary>
    Sub Cabecalho_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Conexao = New OleDb.OleDbConnection(CStr(ConnectionString))
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        If TipoBcoDados = "SQL" Then
            Sql = " SELECT cliente,razaosocial, pedido, data FROM retirada,clientes where " & Tipo & DataR & " codigocliente = cliente "
            Sql &= " GROUP BY cliente,pedido,razaosocial,data ORDER BY Cliente asc,  pedido asc"
        Else
            Sql = " SELECT cliente,razaosocial, pedido, data FROM retirada,clientes where " & Tipo & DataR & " codigocliente = Int(cliente)"
            Sql &= " GROUP BY cliente,pedido,razaosocial,data ORDER BY int(Cliente) asc,  int(pedido) asc"
        End If
        Try
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            MyDrR = cmd.ExecuteReader()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Draws the fixed header and footer for every page, using the date and status filters read
    ''' straight from frmRelatorio. It also advances the page number. Pagina starts as Nothing or
    ''' "0", so the first page prints as 1.
    ''' </summary>
    Sub LayoutPagina(e As System.Drawing.Printing.PrintPageEventArgs)
        Dim Dti As String = frmRelatorio.datepInicial.Text
        Dim Dtf As String = frmRelatorio.datepFinal.Text
        Dim EmAberto As RadioButton = frmRelatorio.rdEmAberto
        Dim Baixado As RadioButton = frmRelatorio.rdBaixados
        e.Graphics.DrawString(nomeDaEmpresaRelatorio, FonteTituloSB, Brushes.Black, 355, 10, Centralizado)
        e.Graphics.DrawString("Relatório de Retiradas", FonteSubTituloSB, Brushes.Black, 288, 40)
        e.Graphics.DrawString("De " & Dti & " Até " & Dtf, FonteNormal3, Brushes.Black, 310, 70)
        e.Graphics.DrawString(LinhaReta, FonteSubTituloSB, Brushes.Black, 410, 67, Centralizado)
        e.Graphics.DrawString(LinhaReta, FonteSubTituloSB, Brushes.Black, 410, 71, Centralizado)
        If EmAberto.Checked = True Then
            e.Graphics.DrawString("Retiras Em Aberto", FonteNormal4, Brushes.Black, 413, 98, Centralizado)
        ElseIf Baixado.Checked = True Then
            e.Graphics.DrawString("Retiras Baixadas", FonteNormal4, Brushes.Black, 413, 98, Centralizado)
        Else
            e.Graphics.DrawString("Todas Retiras", FonteNormal4, Brushes.Black, 413, 98, Centralizado)
        End If

        e.Graphics.DrawString(LinhaReta, FonteSubTituloSB, Brushes.Black, 410, 93, Centralizado)
        e.Graphics.DrawString(LinhaReta, FonteSubTituloSB, Brushes.Black, 410, 97, Centralizado)


        Pagina += 1
        e.Graphics.DrawString(LinhaReta, FonteSubTituloSB, Brushes.Black, 410, 1050, Centralizado) 'linha
        e.Graphics.DrawString("Relatório de Retira", FonteNormal1, Brushes.Black, 10, 1080, CresceDireita)
        e.Graphics.DrawString("Página " & Pagina, FonteNormal1, Brushes.Black, 770, 1080, CresceDireita)


    End Sub
    ''' <summary>
    ''' Each iteration prints one order header, with its rows offset above NumeroDeLinhas, and then
    ''' the order's products. For example, with the cursor at 180 the client line is drawn at 145,
    ''' the pedido line at 160 and the column titles at 180. Product rows then start at 200.
    ''' </summary>
    Sub Corpo_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        LayoutPagina(e)
        ' When resuming a split order, the loop runs once without calling Read, so the same order
        ' header is repeated and its remaining products continue below it.
        Dim Continuando As Boolean = (GOTOS = "Sim")
        Dim NovaPagina As Boolean = False
        While Continuando OrElse (NumeroDeLinhas < 1100 AndAlso MyDrR.Read = True)
            Continuando = False
            e.Graphics.DrawString(LinhaReta, FonteSubTituloSB, Brushes.Black, 410, CDbl(NumeroDeLinhas) - 65, Centralizado)
            e.Graphics.DrawString("Cliente: ", FonteNegrito, Brushes.Black, 10, CDbl(NumeroDeLinhas) - 35)
            e.Graphics.DrawString(CStr(MyDrR("Cliente")), FonteNegrito, Brushes.Black, 80, CDbl(NumeroDeLinhas) - 35, CresceDireita)
            e.Graphics.DrawString(CStr(MyDrR("RazaoSocial")), FonteNegrito, Brushes.Black, 145, CDbl(NumeroDeLinhas) - 35, CresceDireita)
            e.Graphics.DrawString("Pedido: ", FonteNegrito, Brushes.Black, 10, CDbl(NumeroDeLinhas) - 20)
            e.Graphics.DrawString(CStr(MyDrR("Pedido")), FonteNegrito, Brushes.DarkRed, 80, CDbl(NumeroDeLinhas) - 20)
            e.Graphics.DrawString("Data: ", FonteNegrito, Brushes.Black, 600, CDbl(NumeroDeLinhas) - 20)
            e.Graphics.DrawString(CStr(MyDrR("Data")), FonteNegrito, Brushes.Black, 650, CDbl(NumeroDeLinhas) - 20)
            e.Graphics.DrawString(LinhaReta, FonteSubTituloSB, Brushes.Black, 410, CDbl(NumeroDeLinhas) - 30, Centralizado)

            e.Graphics.DrawString("Produto  Descrição                                                                                                                     Qte        Unitário       SubTotal", FonteNegrito, Brushes.Black, 13, NumeroDeLinhas)
            e.Graphics.DrawString(LinhaReta, FonteSubTituloSB, Brushes.Black, 410, CDbl(NumeroDeLinhas) - 10, Centralizado)
            ProdutosWhile(MyDrR("pedido"), e, FonteNormal2, CresceEsquerda, LinhaReta)
            ' Reaching 1060 either mid-order or after an order's totals ends the page. When MyDrR
            ' runs out instead, HasMorePages stays false and the job ends.
            If NumeroDeLinhas >= 1060 Then
                NovaPagina = True
                Exit While
            End If
        End While
        If NovaPagina OrElse GOTOS = "SIM" Then
            NumeroDeLinhas = 180
            e.HasMorePages = True
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Unless the call is resuming, this runs the product query for the order, passing Val(NumPed)
    ''' as a positional OleDb parameter. Each row moves the cursor down 20 and adds to TotalQte and
    ''' TotalV. DESCONTO rows show the negated discount in both price columns.
    ''' </summary>
    Sub ProdutosWhile(ByVal NumPed As String, e As System.Drawing.Printing.PrintPageEventArgs, ByVal FonteNormal2 As Font, _
                      ByVal CresceEsquerda As StringFormat, ByVal LinhaReta As String)
        'Como é o mesmo cabeçalho dos Produtos que é usado em duas rotinas, é feito dessa forma
        If GOTOS = "Não" Then
            If TipoBcoDados = "SQL" Then
                MySql = "SELECT produto, qte, valor, desconto, estoque_descrição FROM retirada,produtos WHERE pedido = ? And produto = estoque_codigo"
            Else
                MySql = "SELECT produto, qte, valor, desconto, estoque_descrição FROM retirada,produtos WHERE Int(pedido) = ? And produto = estoque_codigo"
            End If
            MySql &= " ORDER BY estoque_descrição"
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Val(NumPed))
            MyDR = cmd.ExecuteReader()
        ElseIf GOTOS = "Sim" Then
            GOTOS = "Não"
        End If

        ' Rows stop at 1060, so the last product row can sit at 1060 at most, above the footer
        ' rule at 1050+ offset.
        While NumeroDeLinhas < 1060 AndAlso MyDR.Read = True
            NumeroDeLinhas += 20
            e.Graphics.DrawString(CStr(MyDR("produto")), FonteNormal2, Brushes.Black, 25, NumeroDeLinhas) 'preenche a grade com os Produtos
            e.Graphics.DrawString(CStr(MyDR("estoque_descrição")), FonteNormal2, Brushes.Black, 75, NumeroDeLinhas) 'preenche a grade com os Produtos
            e.Graphics.DrawString(CStr(MyDR("qte")), FonteNormal2, Brushes.Black, 610, NumeroDeLinhas) 'preenche a grade com os Produtos
            If Trim(CStr(MyDR("estoque_descrição"))) = "DESCONTO" Then
                e.Graphics.DrawString(Format(-MyDR("desconto"), "###,##0.00"), FonteNormal2, Brushes.Black, 720, NumeroDeLinhas, CresceEsquerda) 'preenche a grade com os preços
                e.Graphics.DrawString(Format(-MyDR("desconto"), "###,##0.00"), FonteNormal2, Brushes.Black, 810, NumeroDeLinhas, CresceEsquerda)
            Else
                e.Graphics.DrawString(Format(MyDR("valor"), "###,##0.00"), FonteNormal2, Brushes.Black, 720, NumeroDeLinhas, CresceEsquerda) 'preenche a grade com os preços
                e.Graphics.DrawString(Format(MyDR("qte") * MyDR("valor"), "###,##0.00"), FonteNormal2, Brushes.Black, 810, NumeroDeLinhas, CresceEsquerda)
                End If
            TotalQte += MyDR("qte")
            ' The value total subtracts the discount on every row, not only on DESCONTO rows.
            TotalV += (MyDR("qte") * MyDR("valor")) - MyDR("desconto")
        End While
        ' When the page filled, totals are not drawn, and TotalQte and TotalV keep accumulating
        ' across the break.
        If NumeroDeLinhas >= 1060 Then
            GOTOS = "Sim"
        Else
            e.Graphics.DrawString(LinhaReta, FonteNormal2, Brushes.Black, 580, CDbl(NumeroDeLinhas) + 2)
            e.Graphics.DrawString(TotalQte, FonteNormal2, Brushes.Black, 610, CDbl(NumeroDeLinhas) + (20))
            e.Graphics.DrawString(Format(TotalV, "###,##0.00"), FonteNormal2, Brushes.Black, 810, CDbl(NumeroDeLinhas) + (20), CresceEsquerda)
            ' This gap leaves room for the next order's header offsets, which reach 65 above the
            ' cursor. For example, three rows from 180 end at 240, with totals at 260, and the
            ' next order starts at 340. From 1040, adding 80 gives 1120 instead of 1140. Both
            ' values are at least 1060, so the page still ends.
            If NumeroDeLinhas = 1040 Then
                NumeroDeLinhas += 80
            Else
                NumeroDeLinhas += 100
            End If
            ' Totals and the product reader are reset only after an order has printed completely.
            TotalQte = 0
            TotalV = 0
            MyDR.Close()
            Exit Sub

        End If
        Exit Sub

    End Sub
    ''' <summary>
    ''' Runs after the last page, or when printing ends. It restores the cursor and the page counter
    ''' so that a later preview or print starts again from 180 and page 1.
    ''' </summary>
    Sub Final_Print(ByVal sender As Object, ByVale As System.Drawing.Printing.PrintEventArgs)
        NumeroDeLinhas = 180
        Pagina = "0"
        If MyDrR IsNot Nothing AndAlso Not MyDrR.IsClosed Then MyDrR.Close()
        If Conexao IsNot Nothing Then Conexao.Close()
    End Sub

End Class
