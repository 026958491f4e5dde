' Tests the cash report program from its home form. Abrir recreates the database, stores the
' company code in the application settings and can write estoque.ini. It then seeds two sellers,
' one product, two orders with header and item rows, and four cash entries, all on one day. The
' analytic report is checked through the PDF it writes and opens. The synthetic report is checked
' through its print preview: the hook closes that dialog after reflection captures the object
' behind the document's PrintPage handler. Settings and the database are shared, so the tests run
' serially and the unknown-company test restores the setting.
Imports System.IO
Imports Xunit
Imports Relatorios_Caixa

<Collection("Serial")>
Public Class RelatoriosCaixaTests

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>
    ''' Every seeded order and cash entry falls on this one day, and Abrir sets both date filters to
    ''' it.
    ''' </summary>
    Private Shared ReadOnly Dia As New Date(2026, 3, 10)

    ''' <summary>Fresh data (two sellers, one product, orders 101 and 102 paid on Dia, an opening balance and an
    ''' expense) and the home form open as the program starts it.</summary>
    Private Function Abrir(Optional ini As String = "", Optional empresa As String = "1") As frmHome
        Dados.Criar()
        ' The company code written here is what the program reads when it opens; the default "1"
        ' leads to emp01.mdb, as the first test checks.
        SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", empresa)
        If ini <> "" Then File.WriteAllText(Dados.Pasta & "estoque.ini", ini)
        Dados.Consultar("emp01.mdb", "insert into vendedores (código, nome) values (1, 'BETO'), (2, 'ANA')")
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição) values ('P1', 'CANETA AZUL')")
        ' Fields are número, lançamento, produto, vendedor, qte and valor. Lançamento 0 is the
        ' order header with no product and 1 is its item. Order 101 sells 2 at 5 for seller 1, and
        ' order 102 sells 1 at 5 for seller 2.
        For Each p As Object() In {New Object() {101, 0, "", 1, 0, 0}, New Object() {101, 1, "P1", 1, 2, 5}, New Object() {102, 0, "", 2, 0, 0}, New Object() {102, 1, "P1", 2, 1, 5}}
            Dados.Consultar("emp01.mdb", "insert into pedidos (número, lançamento, produto, vendedor, qte, valor, data, cupom) values (?, ?, ?, ?, ?, ?, ?, False)", p(0), p(1), p(2), p(3), p(4), p(5), Dia)
        Next
        ' Fields are recebimento, documento, pedidos, valor and obs. The opening balance and the
        ' expense carry a single space where no order applies, and only the cash and card entries
        ' name orders 101 and 102.
        For Each c As Object() In {New Object() {"Saldo Inicial", " ", " ", 100, " "}, New Object() {"Dinheiro", "101", "101", 10, " "}, New Object() {"Cartão", "102", "102", 5, "CARTÃO CIELO"}, New Object() {"- Despesas", " ", " ", 3, " "}}
            Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, documento, pedidos, valor, obs) values (?, 'C', ?, ?, ?, ?, ?)", Dia, c(0), c(1), c(2), c(3), c(4))
        Next
        Caixas.Responder()
        Dim f = Partes.Formulário(Of frmHome)()
        f.Show()
        f.dateInicial.Value = Dia
        f.dateFinal.Value = Dia
        Return f
    End Function

    ''' <summary>The text drawn on the first page of the analytic PDF, which was opened.</summary>
    Private Function Analitico(f As frmHome) As String
        Dim pdf = Dados.Pasta & "CaixaAnaliticoPedidos.pdf"
        File.Delete(pdf)
        File.Delete(Dados.Pasta & "visualizador.log")
        f.rdbAnalitico.Checked = True
        f.cmdConfirma.PerformClick()
        ' Exactly one opened file is expected, and it must be the analytic PDF.
        Assert.EndsWith("/CaixaAnaliticoPedidos.pdf", Dados.Abertos().Single())
        Dim leitor As New iTextSharp.text.pdf.PdfReader(pdf)
        Analitico = Text.Encoding.GetEncoding(1252).GetString(leitor.GetPageContent(1))
        leitor.Close()
        ' The form is closed here, so callers must not use f afterwards.
        f.Close()
    End Function

    <Fact>
    Public Sub AbreNaEmpresaComOsVendedores()
        Dim f = Abrir()
        ' connectionString comes from the imported program namespace and shows which company
        ' database was opened.
        Assert.Contains("emp01.mdb", connectionString)
        ' The sellers are listed sorted by name with nothing preselected.
        Assert.Equal({"ANA", "BETO"}, f.cboxVendedores.Items.Cast(Of DataRowView).Select(Function(r) CStr(r("nome"))))
        Assert.Equal(-1, f.cboxVendedores.SelectedIndex)
        f.Close()
    End Sub

    <Fact>
    Public Sub EmpresaDesconhecidaAbreAEmpresaPadrao()
        Try
            ' The setting outlives the process, so Finally restores code 1 even when an assert
            ' fails.
            Dim f = Abrir(empresa:="9")
            Assert.Contains("Empresa 9 não localizada, configurando empresa padrão(1).", Caixas.Textos)
            Assert.DoesNotContain("Empresa não localizada.", Caixas.Textos)
            Assert.Equal(2, f.cboxVendedores.Items.Count)
            f.Close()
        Finally
            SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "1")
        End Try
    End Sub

    <Fact>
    Public Sub EscolheEGuardaAImpressora()
        Dim f = Abrir()
        ' With no saved printer, opening asks for one. Choosing the first entry stores it in
        ' estoque.ini, whose text is fed back into the second Abrir, so no prompt appears there.
        Assert.Contains("Por Favor, Selecione Uma Impressora Na Lista Para Visualizar o Relatório", Caixas.Textos)
        Assert.NotEmpty(f.cboxListaImpressoras.Items)
        f.cboxListaImpressoras.SelectedIndex = 0
        Dim impressora = CStr(f.cboxListaImpressoras.Items(0))
        Assert.Equal(impressora, f.lblImpressoraSelected.Text)
        f.Close()
        f = Abrir(File.ReadAllText(Dados.Pasta & "estoque.ini"))
        Assert.Equal(impressora, f.lblImpressoraSelected.Text)
        Assert.Empty(Caixas.Textos)
        f.Close()
    End Sub

    <Fact>
    Public Sub RecusaFiltroInvertido()
        Dim f = Abrir()
        f.txtPedInicial.Text = "102"
        f.txtPedFinal.Text = "101"
        ' The reversed order range is refused on confirm. After the range is fixed, a final date
        ' before the initial one must still fail, which is checked by calling validaData_e_Pedidos
        ' directly.
        f.cmdConfirma.PerformClick()
        Assert.Contains("Data ou Número Pedido Inicial não pode ser maior que o final!", Caixas.Textos)
        f.txtPedFinal.Text = "102"
        f.dateFinal.Value = Dia.AddDays(-1)
        Assert.False(f.validaData_e_Pedidos())
        f.Close()
    End Sub

    <Fact>
    Public Sub AnaliticoGeraOPdfComItensETotais()
        Dim texto = Analitico(Abrir())
        Assert.Contains("(EMPRESA DEMONSTRAÇÃO LTDA)", texto)
        Assert.Contains("(CANETA AZUL)", texto)
        Assert.Contains("(Pedido: 102 - 10/03/2026     Cartão - CARTÃO CIELO)", texto)
        ' Total Recebido: 10 + 5 - 3 of expenses; the opening balance is no receipt.
        Assert.Contains("(Total Recebido)", texto)
        ' The total is right-aligned in ten characters with a comma as decimal separator: five
        ' spaces, then 12,00.
        Assert.Contains("(     12,00)", texto)
        Assert.Contains("(CARTÃO CIELO)", texto)
    End Sub

    ''' <summary>A payment of order 100, which has no rows in pedidos, comes before those of 101 and 102.</summary>
    <Fact>
    Public Sub AnaliticoSegueDepoisDePedidoSemItens()
        Dim f = Abrir()
        ' Order 100 has a cash entry but no rows in pedidos; it is added after Abrir, so only this
        ' report run includes it.
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, documento, pedidos, valor, obs) values (?, 'C', 'Dinheiro', '100', '100', 7, ' ')", Dia)
        Dim texto = Analitico(f)
        ' The two spaces after the dash are the separator plus the single-space obs.
        Assert.Contains("(Pedido: 100 - 10/03/2026     Dinheiro -  )", texto)
        Assert.Contains("(Pedido: 101 - 10/03/2026     Dinheiro -  )", texto)
        Assert.Contains("(Pedido: 102 - 10/03/2026     Cartão - CARTÃO CIELO)", texto)
        Assert.Contains("(CANETA AZUL)", texto)
    End Sub

    <Fact>
    Public Sub AnaliticoDoVendedor()
        Dim f = Abrir()
        ' Value 2 is ANA's código, so only order 102, sold by seller 2, is listed.
        f.cboxVendedores.SelectedValue = 2
        Dim texto = Analitico(f)
        Assert.Contains("Pedido: 102", texto)
        Assert.DoesNotContain("Pedido: 101", texto)
    End Sub

    <Fact>
    Public Sub SinteticoMostraAPreviaComOsTotais()
        Dim f = Abrir()
        Dim relatório As Object = Nothing
        ' The PrintPageEventHandler field of PrintDocument is private, so it is found by its type,
        ' and its delegate's Target is the object that draws the pages.
        Caixas.AoAbrir = Sub(d)
                             If TypeOf d Is PrintPreviewDialog Then
                                 Try
                                     ' Waits so the preview has rendered before its document is
                                     ' read; Finally closes the dialog even if reflection throws,
                                     ' otherwise the modal preview would never return.
                                     Caixas.Esperar(1500)
                                     Dim documento = DirectCast(d, PrintPreviewDialog).Document
                                     Dim evento = GetType(Printing.PrintDocument).GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).First(Function(c) c.FieldType Is GetType(Printing.PrintPageEventHandler))
                                     relatório = CType(evento.GetValue(documento), [Delegate]).Target
                                 Finally
                                     d.Close()
                                 End Try
                             End If
                         End Sub
        f.cboxListaImpressoras.SelectedIndex = 0
        f.rdbSintetico.Checked = True
        f.txtPedInicial.Text = "101"
        f.txtPedFinal.Text = "102"
        f.cmdConfirma.PerformClick()
        Assert.IsType(Of cRelatorioSintetico)(relatório)
        ' Print_Page read the orders of the day and went on to the period totals.
        Assert.Equal(Dia, CDate(Partes.Membro(relatório, "d1")))
        ' sql, from the imported namespace, must hold the totals query grouped by receipt type
        ' once printing has finished.
        Assert.Contains("group by recebimento", sql)
        Assert.Empty(Caixas.Textos.Where(Function(t) t.Contains("Exception")))
        f.Close()
    End Sub

    <Fact>
    Public Sub SinteticoContinuaNaPaginaSeguinte()
        Dim f = Abrir()
        Dim documento As Printing.PrintDocument = Nothing
        Caixas.AoAbrir = Sub(d)
                             If TypeOf d Is PrintPreviewDialog Then
                                 Caixas.Esperar(1500)
                                 documento = DirectCast(d, PrintPreviewDialog).Document
                                 d.Close()
                             End If
                         End Sub
        f.cboxListaImpressoras.SelectedIndex = 0
        f.rdbSintetico.Checked = True
        f.cmdConfirma.PerformClick()
        ' The handler is captured after the dialog has closed, because the document object stays
        ' reachable and can be printed again.
        Dim evento = GetType(Printing.PrintDocument).GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).First(Function(c) c.FieldType Is GetType(Printing.PrintPageEventHandler))
        Dim relatório = CType(evento.GetValue(documento), [Delegate]).Target
        ' Order rows start at 205, 25 apart, while above 70 of the bottom margin: fill the first page with the day's orders.
        Dim folha = documento.DefaultPageSettings
        ' Rows start at 205 and need 70 above the bottom margin, so 275 is subtracted. With a page
        ' height of 1169 and a margin of 100, (1169 − 100 − 275) / 25 = 31.76, rounded up to 32
        ' rows.
        Dim cabem = CInt(Math.Ceiling((folha.PaperSize.Height - folha.Margins.Bottom - 275) / 25))
        ' The cabem − 2 new orders plus 101 and 102 make exactly cabem orders on the first day.
        For n = 1 To cabem - 2
            Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, documento, pedidos, valor) values (?, 'C', 'Dinheiro', ?, ?, 1)", Dia, CStr(200 + n), CStr(200 + n))
        Next
        ' Order 900 falls on the next day, so it counts only once dateFinal moves forward.
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, documento, pedidos, valor) values (?, 'C', 'Dinheiro', '900', '900', 1)", Dia.AddDays(1))
        ' Each call reprints the captured document with a fresh preview controller and returns its
        ' page count, without reopening the dialog.
        Dim páginas = Function()
                          Dim controle As New Printing.PreviewPrintController
                          documento.PrintController = controle
                          documento.Print()
                          Return controle.GetPreviewPageInfo().Length
                      End Function
        ' The order read as the first page filled up is the next day's, printed on the second page.
        f.dateFinal.Value = Dia.AddDays(1)
        Assert.Equal(2, páginas())
        ' d1 ends on the date of the last order read, which is the next day.
        Assert.Equal(Dia.AddDays(1), CDate(Partes.Membro(relatório, "d1")))
        ' One order more than the page holds, all on the final date: the last goes on to the second page.
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, documento, pedidos, valor) values (?, 'C', 'Dinheiro', '299', '299', 1)", Dia)
        f.dateFinal.Value = Dia
        Assert.Equal(2, páginas())
        f.Close()
    End Sub

    <Fact>
    Public Sub FechaComEsc()
        Dim f = Abrir()
        ' KeyDown is called by reflection with an Escape KeyEventArgs, so no real keystroke
        ' reaches the form.
        Partes.Chamar(f, "frmHome_KeyDown", f, New KeyEventArgs(Keys.Escape))
        Assert.False(f.Visible)
    End Sub
End Class
