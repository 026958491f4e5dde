' Tests the till form: loading open orders, receiving payments, opening the day, deleting a
' receipt, grouping orders, and issuing SAT coupons, fiscal-printer coupons and NFC-e. The
' constructor rebuilds the databases with a sale operation, two payment methods and one product.
' Ini writes settings to estoque.ini in the test folder, Pedido adds orders, and Abrir shows the
' till's default instance. Dialogs the till opens are driven through Caixas.AoAbrir and answered
' from Caixas.Respostas, and the messages are checked in Caixas.Textos. Monitor starts an external
' monitor whose LOG.TXT, read by Comandos, records the commands it got, and Dispose disposes every
' open form and stops the monitors.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Xunit
Imports Caixa
Imports TestSupport

''' <summary>The cash desk's jobs, on the main form as Caixa.ex starts it (its default instance, Load run by Show).</summary>
<Collection("Serial")>
Public Class CaixaTests
    Implements IDisposable

    ''' <summary>Mono's runtime: the command line Environment.GetCommandLineArgs gives.</summary>
    <DllImport("__Internal")>
    Private Shared Function mono_runtime_set_main_args(argc As Integer, argv As String()) As Integer
    End Function

    ''' <summary>The Menu starts Caixa.ex without arguments (Caixa_Load reads a company/user pair from them).</summary>
    Shared Sub New()
        Dados.AjustarPasta()
        ' argc 1 holding only the program name leaves Caixa_Load no company/user pair to read.
        mono_runtime_set_main_args(1, {"Caixa.ex"})
    End Sub

    Private Shared Sub Ini(seção As String, chave As String, valor As String)
        ' The module's ini path is set before every write, so the till and this helper read and
        ' write the same estoque.ini in the test folder.
        CaixaModulo.ArquivoIni = Dados.Pasta & "estoque.ini"
        CaixaModulo.WritePrivateProfileString(seção, chave, valor, CaixaModulo.ArquivoIni)
    End Sub

    ''' <summary>Fresh data: the sale operation, cash and card, a product; no XML prompt today.</summary>
    Public Sub New()
        ' xUnit makes a new instance for each fact, so this runs before every one of them and
        ' Dispose runs after.
        Dados.Criar()
        Caixas.Responder()
        ' Today's date as the last XML send keeps the monthly question from opening. The facts
        ' about that question overwrite it with a date 13 months back.
        Ini("SAT", "DataEnvioXML", Today.ToShortDateString)
        Dados.Consultar("emp01.mdb", "insert into operação (códigooperação, descrOperação) values (1, 'VENDA')")
        ' The cupom codes 01 and 03 are what the coupon writes as cMP (see
        ' CupomSATDeMilReaisEmDuasFormas). The value 0 is checked again after receiving.
        Dados.Consultar("emp01.mdb", "insert into formapagto (descriçãopagto, valor, cupom, tipo) values ('dinheiro', 0, '01', 'DIN')")
        Dados.Consultar("emp01.mdb", "insert into formapagto (descriçãopagto, valor, cupom, tipo) values ('Cartão Crédito', 0, '03', 'CTC')")
        ' P1 starts with no stock movement (0 before, 0 in, 0 out), so saídas read after a sale
        ' equals the quantity taken out.
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição, estoque_referência, estoque_anterior, entradas, saídas, estoque_customédio, estoque_desconto, " &
                        "estoque_ativo, comissionar, estoque_linha, estoque_setor, estoque_marca, estoque_local, estoque_margem, estoque_margem2, estoque_margem3, estoque_minimo, estoque_reserva, " &
                        "moeda, tipoproduto, ncm, sittributária, estoque_unidade, tributo) values ('P1', 'PARAFUSO', '', 0, 0, 0, 0, 0, 'S', 'N', 0, 0, 0, '', 0, 0, 0, 0, 0, 0, '', '73181500', '0102', 'UN', 10)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList copies the collection first, because disposing a form removes it from
        ' Application.OpenForms while the loop walks it.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        ' The monitors this test started: its own, and those the till started by Shell (F12, and Verificar_ACBR).
        Dados.PararMonitores()
    End Sub

    ''' <summary>The ACBrMonitor stand-in in this folder (where ACBrMonitor.exe lands), checked at start with the SAT.</summary>
    Private Shared Sub Monitor()
        ' Both the [caixa] and [NotaFiscal] keys point to the test folder, without its trailing
        ' slash.
        Ini("caixa", "PathAcBrNfeMonitor", Dados.Pasta.TrimEnd("/"c))
        Ini("NotaFiscal", "PathAcBrNfeMonitor", Dados.Pasta.TrimEnd("/"c))
        Ini("SAT", "Ativo", "S")
        Ini("caixa", "VerificarStatusOperacional", "S")
        ' A pid file left by an earlier run is removed, so F12ReiniciaOMonitor reads only pids
        ' this monitor writes.
        File.Delete(Dados.Pasta & "ACBrMonitor.pid")
        Dim info As New ProcessStartInfo("mono", """" & Dados.Pasta & "ACBrMonitor.exe""") With {.UseShellExecute = False}
        ' MONO_IOMAP=all makes Mono resolve the process's file paths case-insensitively and accept
        ' backslashes.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Process.Start(info)
        Dim fim As Date = Now.AddSeconds(30)
        ' The appearance of ACBrMonitor.ini marks the monitor as started. The wait gives up after
        ' 30 seconds without failing, and the fact goes on.
        While Not File.Exists(Dados.Pasta & "ACBrMonitor.ini") AndAlso Now < fim
            Threading.Thread.Sleep(100)
        End While
    End Sub

    ''' <summary>What the monitor was asked (its LOG.TXT).</summary>
    Private Shared Function Comandos() As String
        Return File.ReadAllText(Dados.Pasta & "LOG.TXT")
    End Function

    ''' <summary>An order: its header (lançamento 0) and one item of qte x 10,00 of P1.</summary>
    Private Shared Sub Pedido(número As Integer, qte As Integer, Optional status As String = "0", Optional cliente As Integer = 0, Optional data As Date = Nothing)
        ' A Date parameter cannot default to Today, so Nothing (the first moment of year 1) is
        ' replaced by it here.
        If data = Nothing Then data = Today
        ' The header row holds product '00000' and the order total qte x 10 in valor, so Pedido(7,
        ' 2) writes 20.
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, data, lançamento, produto, cliente, vendedor, qte, valor, desconto, status, cupom, operação) values (?, ?, 0, '00000', ?, 1, ?, ?, 0, ?, false, 1)", número, data, cliente, qte, qte * 10, status)
        ' The item row holds P1 at unit price 10, with the same date, customer and status as the
        ' header.
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, data, lançamento, produto, descrição, cliente, vendedor, qte, valor, desconto, status, cupom, operação) values (?, ?, 1, 'P1', 'PARAFUSO', ?, 1, ?, 10, 0, ?, false, 1)", número, data, cliente, qte, status)
    End Sub

    ''' <summary>The till as the Menu starts it, the day opened.</summary>
    Private Shared Function Abrir(Optional caixaAberto As Boolean = True) As Global.Caixa.Caixa
        ' A Saldo Inicial of 100 dated today marks the day as opened. With caixaAberto:=False the
        ' day stays closed, for the facts that open it.
        If caixaAberto Then Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'Saldo Inicial', 100, ' ', ' ')", Today)
        Dim f = Partes.Formulário(Of Global.Caixa.Caixa)()
        f.Show()
        Caixas.Esperar()
        Return f
    End Function

    <Fact>
    Public Sub AbrirListaOsPedidosEmAberto()
        Pedido(7, 2)
        Pedido(8, 1, "1")
        Dim f = Abrir()
        ' Order 8 has status 1 (received), so only order 7 is listed. Its customer 0 shows as
        ' Consumidor, and its total is 2 x 10,00 = 20,00.
        Assert.Equal(1, f.DataGridView1.RowCount)
        Assert.Equal("Consumidor", f.DataGridView1.Rows(0).Cells(1).Value)
        Assert.Equal("PARAFUSO", f.dgvProdutos.Rows(0).Cells(1).Value)
        Assert.Equal("20,00", f.LabelValorTotal.Text)
        ' Loading creates this month's folder for authorised SAT XML, named MM-yyyy.
        Assert.True(Directory.Exists(Dados.Pasta & "SAT/Autorizadas/" & Format(Today.Month, "00") & "-" & Today.Year))
        Assert.Empty(Caixas.Textos)
    End Sub

    <Fact>
    Public Sub ReceberGravaOCaixaOEstoqueEOStatus()
        ' With BaixaEstoqueCaixa=S, receiving also takes the items out of stock.
        Ini("caixa", "BaixaEstoqueCaixa", "S")
        Pedido(6, 1)
        Pedido(7, 2)
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(t) If TypeOf t Is TelaRecebimento Then CType(t, TelaRecebimento).cmdConfirmarPagamento.PerformClick()
        ' Two clicks receive both open orders, each confirmed by the handler with nothing else
        ' entered, and both end up recorded as cash.
        f.BtnReceber.PerformClick()
        f.BtnReceber.PerformClick()
        Assert.Equal(20D, CDec(Dados.Consultar("emp01.mdb", "select valor from caixa where documento='7' and recebimento='dinheiro'")))
        Assert.Equal(10D, CDec(Dados.Consultar("emp01.mdb", "select valor from caixa where documento='6' and recebimento='dinheiro'")))
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from caixa where recebimento not in ('dinheiro', 'Saldo Inicial')")))
        Assert.Equal(2, CInt(Dados.Consultar("emp01.mdb", "select count(*) from pedidos where status='1' and lançamento=0")))
        ' saídas 3 is 1 from order 6 plus 2 from order 7.
        Assert.Equal(3.0, CDbl(Dados.Consultar("emp01.mdb", "select saídas from produtos where estoque_codigo='P1'")))
        Assert.Equal(2.0, CDbl(Dados.Consultar("emp01.mdb", "select qte from movimento where numdoc='7' and codpro='P1'")))
        ' Every payment method's value is expected back at 0 after the receipts.
        Assert.Equal(0D, CDec(Dados.Consultar("emp01.mdb", "select sum(valor) from formapagto")))
        ' With both orders received, no open order remains in the list.
        Assert.Equal(0, f.DataGridView1.RowCount)
        Assert.Empty(Caixas.Textos)
    End Sub

    ''' <summary>Down on the receipt grid carries the total from cash to the card row, and Enter receives it there.</summary>
    <Fact>
    Public Sub SetaParaBaixoEEnterRecebemNaFormaSeguinte()
        Pedido(7, 2)
        Dim f = Abrir()
        Dim erro As Exception = Nothing
        Caixas.AoAbrir = Sub(t)
                             If TypeOf t IsNot TelaRecebimento Then Return
                             Dim grade = CType(t, TelaRecebimento).DataGridViewTelaRecebimento
                             Try
                                 ' OnKeyDown is protected, so it is reached through Partes.Chamar
                                 ' by name, the way keys typed in the grid arrive.
                                 Partes.Chamar(grade, "OnKeyDown", New KeyEventArgs(Keys.Down))
                                 Partes.Chamar(grade, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                             Catch ex As Exception
                                 erro = ex
                                 ' An exception is kept for the assert, and the screen is closed
                                 ' so the fact does not wait on it.
                                 t.Close()
                             End Try
                         End Sub
        f.BtnReceber.PerformClick()
        Assert.Null(erro)
        Assert.Equal(20D, CDec(Dados.Consultar("emp01.mdb", "select valor from caixa where documento='7' and recebimento='Cartão Crédito'")))
        ' Only one caixa row exists for order 7, so no cash row was written beside the card row.
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from caixa where documento='7'")))
        Assert.Empty(Caixas.Textos)
    End Sub

    ''' <summary>Cash above the total, confirmed without Enter: the order is paid its total, not the cash plus it.</summary>
    <Fact>
    Public Sub DinheiroAcimaDoTotalGravaOTotalDoPedido()
        Pedido(7, 2)
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(t)
                             If TypeOf t Is frmTelaValorDinheiro Then
                                 CType(t, frmTelaValorDinheiro).txtValorDinheiro.Text = "50,00"
                                 CType(t, frmTelaValorDinheiro).cmdConfirmarPagDinheiro.PerformClick()
                             ElseIf TypeOf t Is TelaRecebimento Then
                                 ' Double-clicking row 0, the cash row, opens the cash entry
                                 ' screen. There the branch above types 50,00 against an order of
                                 ' 20,00.
                                 CType(t, TelaRecebimento).DataGridViewTelaRecebimento_cellDoubleClick(Nothing, New DataGridViewCellEventArgs(0, 0))
                                 CType(t, TelaRecebimento).cmdConfirmarPagamento.PerformClick()
                                 ' The screen is closed only if confirming left it open.
                                 If t.Visible Then t.Close()
                             End If
                         End Sub
        f.BtnReceber.PerformClick()
        ' The expected value is 20,00, not 50,00 or 70,00.
        Assert.Equal(20D, CDec(Dados.Consultar("emp01.mdb", "select valor from caixa where documento='7' and recebimento='dinheiro'")))
    End Sub

    <Fact>
    Public Sub AbrirOCaixaGravaOSaldoInicialELiberaOsBotões()
        Dim f = Abrir(caixaAberto:=False)
        ' There is no Saldo Inicial today, so receiving starts disabled.
        Assert.False(f.BtnReceber.Enabled)
        Caixas.AoAbrir = Sub(t)
                             If TypeOf t Is frmAberturaCaixa Then
                                 ' The box is read in cents: 15000 typed is expected to be stored
                                 ' as 150,00.
                                 CType(t, frmAberturaCaixa).TextSaldo.Text = "15000"
                                 CType(t, frmAberturaCaixa).cmdConfirmaAberturaCaixa.PerformClick()
                             End If
                         End Sub
        f.cmdAbreCaixa.PerformClick()
        ' The pause lets the work after the confirmation finish before the checks.
        Caixas.Esperar(1500)
        Assert.Equal(150D, CDec(Dados.Consultar("emp01.mdb", "select valor from caixa where recebimento='Saldo Inicial'")))
        Assert.True(f.BtnReceber.Enabled)
        Assert.Contains("Operação concluída.", Caixas.Textos)
    End Sub

    ''' <summary>The day opened on another till while the form is up: Enter in the balance box writes no second balance.</summary>
    <Fact>
    Public Sub EnterNoSaldoComOCaixaJáAbertoNãoDuplica()
        Dim f = Abrir(caixaAberto:=False)
        Caixas.AoAbrir = Sub(t)
                             If TypeOf t Is frmAberturaCaixa Then
                                 ' The balance row is written after the opening screen appeared
                                 ' and before Enter, so only a check made at save time can find
                                 ' it.
                                 Dados.Consultar("emp01.mdb", "insert into caixa (lançamento, data, DC, recebimento, valor, documento, pedidos) values (1, ?, 'C', 'Saldo Inicial', 100, ' ', ' ')", Today)
                                 CType(t, frmAberturaCaixa).TextSaldo.Text = "15000"
                                 Partes.Chamar(t, "TextSaldo_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
                                 If t.Visible Then t.Close()
                             End If
                         End Sub
        f.cmdAbreCaixa.PerformClick()
        Caixas.Esperar(1500)
        ' There is still one Saldo Inicial: the 100 just written, not the typed 150.
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from caixa where recebimento='Saldo Inicial'")))
        Assert.Contains("Atenção! Caixa para esta data, já esta aberto, operação cancelada.", Caixas.Textos)
    End Sub

    <Fact>
    Public Sub ExcluirPedidoRecebidoEstornaCaixaEEstoque()
        Ini("caixa", "BaixaEstoqueCaixa", "S")
        Pedido(7, 2, "1")
        ' Status 1, saídas already at 2 and a cash row of 20 together make order 7 look received
        ' with BaixaEstoqueCaixa=S.
        Dados.Consultar("emp01.mdb", "update produtos set saídas = 2")
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'dinheiro', 20, '7', '7')", Today)
        Dim f = Abrir()
        ' BtnBaixados lists received orders, and order 7 is the only one.
        f.BtnBaixados.PerformClick()
        Assert.Equal(1, f.DataGridView1.RowCount)
        ' The master password screen is answered with Enter in its password box.
        Caixas.AoAbrir = Sub(t) If TypeOf t Is FrmSenhaMaster Then Partes.Chamar(t, "TxtSenhaDesconto_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        Partes.Chamar(f, "DataGridView1_KeyDown", Nothing, New KeyEventArgs(Keys.Delete))
        ' The delete undoes the receipt: no cash row is left, the status goes back to 0, and
        ' saídas goes back to 0.
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from caixa where documento='7'")))
        Assert.Equal("0", Dados.Consultar("emp01.mdb", "select status from pedidos where número=7 and lançamento=0"))
        Assert.Equal(0.0, CDbl(Dados.Consultar("emp01.mdb", "select saídas from produtos where estoque_codigo='P1'")))
        Assert.Contains("recebimento Excluído.", Caixas.Textos)
    End Sub

    <Fact>
    Public Sub ListasDoDiaDos90DiasEItensDoPedido()
        Pedido(7, 2)
        Pedido(8, 1, "1")
        ' Order 9 is 30 days old, order 10 is 120 days old, and order 8 is received.
        Pedido(9, 3, data:=Today.AddDays(-30))
        Pedido(10, 1, data:=Today.AddDays(-120))
        Dim f = Abrir()
        ' At load only open orders are listed: 7, 9 and 10, whatever their age.
        Assert.Equal(3, f.DataGridView1.RowCount)
        f.BtnDoDia.PerformClick()
        ' BtnDoDia lists today's orders of any status: 7 and 8.
        Assert.Equal({7, 8}, f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells(0).Value)).OrderBy(Function(n) n))
        f.BtnTodos.PerformClick()
        ' BtnTodos lists three orders: 7, 8 and 9, leaving out the 120-day-old order 10.
        Assert.Equal(3, f.DataGridView1.RowCount)
        f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells(0)
        ' F1 on the first row loads its items. The expected qte 3 and total 3 x 10,00 = 30,00 make
        ' that row order 9.
        Partes.Chamar(f, "DataGridView1_KeyUp", Nothing, New KeyEventArgs(Keys.F1))
        Assert.Equal(3.0, CDbl(f.dgvProdutos.Rows(0).Cells("qte").Value))
        Assert.Equal("30,00", f.LabelValorTotal.Text)
    End Sub

    <Fact>
    Public Sub ImprimeONãoFiscalAoReceber()
        Ini("caixa", "imprime", "S")
        Pedido(7, 2)
        Dim f = Abrir()
        Dim documento As String = Nothing
        Caixas.AoAbrir = Sub(t)
                             If TypeOf t Is TelaRecebimento Then CType(t, TelaRecebimento).cmdConfirmarPagamento.PerformClick()
                             ' The preview's document name identifies the order, and closing the
                             ' preview lets the receipt finish.
                             If TypeOf t Is PrintPreviewDialog Then documento = CType(t, PrintPreviewDialog).Document.DocumentName : t.Close()
                         End Sub
        f.BtnReceber.PerformClick()
        Assert.Equal("Pedido 7", documento)
        Assert.True(f.cmdSegundaVia.Enabled)
    End Sub

    ''' <summary>Without ACBrMonitor the coupon goes to the SAT device's library (its stand-in answers that no SAT responds).</summary>
    <Fact>
    Public Sub CupomSATPelaBibliotecaDoEquipamento()
        Ini("caixa", "SATEcfAtivo", "S")
        Ini("Geral", "Pis", "0,65")
        Ini("Geral", "Cofins", "3,00")
        Pedido(7, 2, "1")
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'dinheiro', 20, '7', '7')", Today)
        Dim f = Abrir()
        f.BtnBaixados.PerformClick()
        ' Enter on the CPF/CNPJ screen with nothing typed issues the coupon without a buyer's
        ' document.
        Caixas.AoAbrir = Sub(t) If TypeOf t Is frmCpfCnpj Then Partes.Chamar(t, "frmCpfCnpj_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        f.cmdCFe.PerformClick()
        Assert.Contains(Caixas.Textos, Function(t) t.Contains("Dispositivo SAT não encontrado"))
        ' The coupon XML is expected on disk even though no device answered.
        Assert.Contains("<CFe>", File.ReadAllText(Dados.Pasta & "SAT/xmlTempVenda.xml"))
    End Sub

    ''' <summary>With no PIS/COFINS rate set, a description with an ampersand: the CF-e is made and its XML loads.</summary>
    <Fact>
    Public Sub CupomSATComEComercialNaDescrição()
        Ini("caixa", "SATEcfAtivo", "S")
        Dados.Consultar("emp01.mdb", "update produtos set estoque_descrição='PORCA & PARAFUSO'")
        Pedido(7, 2, "1")
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'dinheiro', 20, '7', '7')", Today)
        Dim f = Abrir()
        f.BtnBaixados.PerformClick()
        Caixas.AoAbrir = Sub(t) If TypeOf t Is frmCpfCnpj Then Partes.Chamar(t, "frmCpfCnpj_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        f.cmdCFe.PerformClick()
        ' XDocument.Load rejects a bare ampersand, so loading proves it was escaped, and the value
        ' comes back with a plain &.
        Assert.Equal("PORCA & PARAFUSO", XDocument.Load(Dados.Pasta & "SAT/xmlTempVenda.xml").Descendants("xProd").Single().Value)
        Assert.Contains(Caixas.Textos, Function(t) t.Contains("Dispositivo SAT não encontrado"))
    End Sub

    ''' <summary>A sale of 1.000,00 paid in cash and by card: one MP a method, numbers with a decimal point alone.</summary>
    <Fact>
    Public Sub CupomSATDeMilReaisEmDuasFormas()
        Ini("caixa", "SATEcfAtivo", "S")
        Ini("Geral", "Pis", "0,65")
        Ini("Geral", "Cofins", "3,00")
        Pedido(7, 1, "1")
        ' Both the header and the item of order 7 go to 1000, so the sale totals 1.000,00.
        Dados.Consultar("emp01.mdb", "update pedidos set valor=1000 where número=7")
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'dinheiro', 400, '7', '7')", Today)
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'Cartão Crédito', 600, '7', '7')", Today)
        Dim f = Abrir()
        f.BtnBaixados.PerformClick()
        Caixas.AoAbrir = Sub(t) If TypeOf t Is frmCpfCnpj Then Partes.Chamar(t, "frmCpfCnpj_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        f.cmdCFe.PerformClick()
        Dim xml = XDocument.Load(Dados.Pasta & "SAT/xmlTempVenda.xml")
        ' There is one MP per cash row. Its cMP is the method's cupom code (01 cash, 03 card), and
        ' its vMP uses a dot and no thousands separator.
        Assert.Equal({"01 400.00", "03 600.00"}, xml.Descendants("MP").Select(Function(m) m.Element("cMP").Value & " " & m.Element("vMP").Value))
        Assert.Equal("1000.00", xml.Descendants("PIS").Descendants("vBC").Single().Value)
        ' The PIS base is the 1000 sale, and the ini's 0,65 appears as 0.6500, with four decimals.
        Assert.Equal("0.6500", xml.Descendants("PIS").Descendants("pPIS").Single().Value)
    End Sub

    ''' <summary>A product of CST 060 with PIS/COFINS CST 01: ICMS40 of origin 0 and CST 60, PIS and COFINS not taxed (CST 06).</summary>
    <Fact>
    Public Sub CupomSATLevaOCSTDoProduto()
        Ini("caixa", "SATEcfAtivo", "S")
        Ini("Geral", "CSTPis", "01")
        Ini("Geral", "CSTCofins", "01")
        Dados.Consultar("emp01.mdb", "update produtos set sittributária='060'")
        Pedido(7, 2, "1")
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'dinheiro', 20, '7', '7')", Today)
        Dim f = Abrir()
        f.BtnBaixados.PerformClick()
        Caixas.AoAbrir = Sub(t) If TypeOf t Is frmCpfCnpj Then Partes.Chamar(t, "frmCpfCnpj_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        f.cmdCFe.PerformClick()
        Dim icms = XDocument.Load(Dados.Pasta & "SAT/xmlTempVenda.xml").Descendants("ICMS").Single()
        ' The product's 060 is expected to split into origin 0 and CST 60 under ICMS40.
        Assert.Equal("0 60", icms.Element("ICMS40")?.Element("Orig")?.Value & " " & icms.Element("ICMS40")?.Element("CST")?.Value)
        ' PIS and COFINS are siblings of ICMS in the same item, so they are read through
        ' icms.Parent.
        Assert.Equal("06", icms.Parent.Element("PIS").Element("PISNT")?.Element("CST")?.Value)
        Assert.Equal("06", icms.Parent.Element("COFINS").Element("COFINSNT")?.Element("CST")?.Value)
    End Sub

    ''' <summary>An order of a return operation (Devolução) gets no coupon.</summary>
    <Fact>
    Public Sub CupomNãoSaiParaDevolução()
        Ini("caixa", "SATEcfAtivo", "S")
        ' The XML is removed first, so its absence afterwards shows no coupon was built.
        File.Delete(Dados.Pasta & "SAT/xmlTempVenda.xml")
        Dados.Consultar("emp01.mdb", "insert into operação (códigooperação, descrOperação) values (2, 'Devolução')")
        Pedido(7, 2, "1")
        ' Both rows of order 7 move to the Devolução operation.
        Dados.Consultar("emp01.mdb", "update pedidos set operação=2 where número=7")
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'dinheiro', 20, '7', '7')", Today)
        Dim f = Abrir()
        f.BtnBaixados.PerformClick()
        Caixas.AoAbrir = Sub(t) If TypeOf t Is frmCpfCnpj Then Partes.Chamar(t, "frmCpfCnpj_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        f.cmdCFe.PerformClick()
        Assert.Contains("Pedido Cancelado, Ação Não Permitida!", Caixas.Textos)
        Assert.False(File.Exists(Dados.Pasta & "SAT/xmlTempVenda.xml"))
    End Sub

    <Fact>
    Public Sub CupomPelaImpressoraFiscal()
        ' With a fiscal printer named in the ini, the coupon goes to that printer instead of the
        ' SAT, and with none attached the till reports a communication error.
        Ini("caixa", "ImpressoraFiscal", "Bematech")
        Pedido(7, 2, "1")
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'dinheiro', 20, '7', '7')", Today)
        Dim f = Abrir()
        f.BtnBaixados.PerformClick()
        Caixas.AoAbrir = Sub(t) If TypeOf t Is frmCpfCnpj Then Partes.Chamar(t, "frmCpfCnpj_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        f.cmdCFe.PerformClick()
        Assert.Contains("Erro de comunicação com a impressora.", Caixas.Textos)
    End Sub

    <Fact>
    Public Sub CupomDeVáriosPedidosAgrupaNoMaior()
        Ini("caixa", "SATEcfAtivo", "S")
        Ini("Geral", "Pis", "0,65")
        Ini("Geral", "Cofins", "3,00")
        Pedido(7, 2, "1")
        Pedido(8, 1, "1")
        ' Order 8's receipt is 10, and order 7 has no caixa row.
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'dinheiro', 10, '8', '8')", Today)
        Dim f = Abrir()
        f.BtnBaixados.PerformClick()
        ' Both received orders are selected before issuing.
        f.DataGridView1.SelectAll()
        Caixas.AoAbrir = Sub(t) If TypeOf t Is frmCpfCnpj Then Partes.Chamar(t, "frmCpfCnpj_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        f.cmdCFe.PerformClick()
        ' Order 7's rows are gone and its item moved to order 8, which now has two items. Order
        ' 8's header and cash row become 20 + 10 = 30.
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from pedidos where número=7")))
        Assert.Equal(2, CInt(Dados.Consultar("emp01.mdb", "select count(*) from pedidos where número=8 and lançamento>0")))
        Assert.Equal(30D, CDec(Dados.Consultar("emp01.mdb", "select valor from pedidos where número=8 and lançamento=0")))
        Assert.Equal(30D, CDec(Dados.Consultar("emp01.mdb", "select valor from caixa where documento='8'")))
    End Sub

    <Fact>
    Public Sub FechamentoDoCaixaEm40Colunas()
        Ini("Caixa", "Fechamento40Colunas", "S")
        Pedido(7, 2, "1")
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'dinheiro', 20, '7', '7')", Today)
        Dim f = Abrir()
        f.cmdRelatorios.PerformClick()
        ' The exact one-element list means the report's question is the only message shown.
        Assert.Equal({"Imprimir Analítico/Detalhes ?"}, Caixas.Textos)
    End Sub

    <Fact>
    Public Sub LocalizarPedidoSelecionaALinha()
        Pedido(7, 2)
        Pedido(8, 1)
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(t)
                             If TypeOf t Is LocalizarPedidos Then
                                 CType(t, LocalizarPedidos).txtNumPedido.Text = "7"
                                 Partes.Chamar(t, "TextBox1_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
                             End If
                         End Sub
        ' F3 on the till opens the order search. The number 7 and Enter there select order 7 and
        ' show its total of 20,00.
        Partes.Chamar(f, "Caixa_KeyDown", Nothing, New KeyEventArgs(Keys.F3))
        Assert.Equal(7, CInt(f.DataGridView1.CurrentRow.Cells(0).Value))
        Assert.Equal("20,00", f.LabelValorTotal.Text)
    End Sub

    <Fact>
    Public Sub ComandaSelecionaALinha()
        Pedido(7, 2)
        Pedido(8, 1)
        Dados.Consultar("emp01.mdb", "update pedidos set comanda='15' where número=7")
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(t)
                             If TypeOf t Is Comanda Then
                                 CType(t, Comanda).TxtComanda.Text = "15"
                                 Partes.Chamar(t, "Comanda_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
                             End If
                         End Sub
        ' Enter on the till opens the comanda screen, and comanda 15 belongs to order 7.
        Partes.Chamar(f, "Caixa_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        Assert.Equal(7, CInt(f.DataGridView1.CurrentRow.Cells(0).Value))
        Assert.Empty(Caixas.Textos)
    End Sub

    <Fact>
    Public Sub LimpezaApagaCaixaEPedidosAntigos()
        Ini("caixa", "LimparRegistrosAuto", "S")
        ' A last-cleanup date far behind today makes the automatic cleanup run at load.
        Ini("caixa", "DataLimpezaRegistros", "01/01/2020")
        Pedido(7, 2, data:=Today.AddDays(-120))
        Pedido(8, 1)
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'dinheiro', 20, '7', '7')", Today.AddDays(-120))
        Abrir()
        ' Order 7 and its cash row, both 120 days old, are deleted, while today's order 8 keeps
        ' its header and item.
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from pedidos where número=7")))
        Assert.Equal(2, CInt(Dados.Consultar("emp01.mdb", "select count(*) from pedidos where número=8")))
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from caixa where documento='7'")))
        Assert.Contains("operação concluída.", Caixas.Textos)
    End Sub

    <Fact>
    Public Sub PerguntaMensalDoEnvioDosXMLs()
        ' A last send 13 months back makes the till ask at load, and Cancel is the queued answer.
        Ini("SAT", "DataEnvioXML", Today.AddMonths(-13).ToShortDateString)
        Caixas.Respostas.Enqueue(DialogResult.Cancel)
        Abrir()
        Assert.Contains(Caixas.Textos, Function(t) t.StartsWith("Deseja enviar os XMLS ref ao SAT Fiscal"))
        ' Even after Cancel, the last-send date moves to today, so the question does not come
        ' back.
        Assert.Equal(Today.ToShortDateString, CaixaModulo.Fu_le_Meuini("SAT", "DataEnvioXML", 20))
    End Sub

    ''' <summary>Yes opens 047's XML check on the till's database: last month's NF-e is listed and its missing XML named.</summary>
    <Fact>
    Public Sub SimAbreAConferênciaDosXMLs()
        Ini("SAT", "DataEnvioXML", Today.AddMonths(-13).ToShortDateString)
        Dados.Consultar("emp01.mdb", "insert into natureza (código, descrição) values ('5102', 'VENDA')")
        Dados.Consultar("emp01.mdb", "insert into clientes (codigocliente, razaosocial) values (10, 'ALFA LTDA')")
        ' Today.AddDays(-Today.Day) is the last day of the previous month: on the 15th it goes
        ' back 15 days. The invoice's XML is expected to be missing from the folder.
        Dados.Consultar("emp01.mdb", "insert into fatura (número, emissão, cliente, estado, natureza, totalnota, flag, chave) values ('00000001', ?, 10, 'SP', '5102', 10, '0', '35261211222333000181550010000000011000000010')", Today.AddDays(-Today.Day))
        Caixas.Respostas.Enqueue(DialogResult.Yes)
        ' Yes opens the check, and Cancel answers the question when it is asked again.
        Caixas.Respostas.Enqueue(DialogResult.Cancel)
        ' The check form is matched by its type name and closed as soon as it opens.
        Caixas.AoAbrir = Sub(t) If t.GetType.Name = "GerenciarXML" Then t.Close()
        Abrir()
        Assert.Contains(Caixas.Textos, Function(t) t.StartsWith("Atenção!! Foram verificados 1 notas, sendo que 1 XMLs não foram encontrados"))
    End Sub

    ''' <summary>Yes with no NF-e last month: 047's XML check opens on its empty list, finds nothing missing and looks for the packer.</summary>
    <Fact>
    Public Sub SimSemNotasNoMêsAnterior()
        Ini("SAT", "DataEnvioXML", Today.AddMonths(-13).ToShortDateString)
        ' With the packer removed, the till is expected to report it missing.
        File.Delete(Dados.Pasta & "compactarpasta.ex")
        Caixas.Respostas.Enqueue(DialogResult.Yes)
        Caixas.Respostas.Enqueue(DialogResult.OK)
        ' Three answers are queued: Yes opens the check, OK answers its message, and Cancel
        ' answers the question when it is asked again.
        Caixas.Respostas.Enqueue(DialogResult.Cancel)
        Dim aberta As Boolean = False
        Caixas.AoAbrir = Sub(t)
                             If t.GetType.Name <> "GerenciarXML" Then Return
                             aberta = True
                             t.Close()
                         End Sub
        Abrir()
        Assert.True(aberta)
        ' The question is asked twice, so it is offered again after the check has run.
        Assert.Equal(2, Caixas.Textos.Where(Function(t) t.StartsWith("Deseja enviar os XMLS ref ao SAT Fiscal")).Count())
        Assert.Contains("Verificar compactarpasta.ex", Caixas.Textos)
    End Sub

    ''' <summary>The payment-method register (036) started from the payment screen by its name, FormaPagto.ex.</summary>
    <Fact>
    Public Sub RecebimentoAbreOCadastroDeFormasDePagamento()
        ' The shell script, named after the program, creates a marker file beside itself
        ' ($0.iniciado) when run, which shows the till started it.
        File.WriteAllText(Dados.Pasta & "FormaPagto.ex", "#!/bin/sh" & vbLf & "touch ""$0.iniciado""" & vbLf)
        ' chmod +x makes the script executable, so it can be started by name.
        Process.Start("chmod", "+x """ & Dados.Pasta & "FormaPagto.ex""").WaitForExit()
        ' An old marker is removed, so only this run counts.
        File.Delete(Dados.Pasta & "FormaPagto.ex.iniciado")
        Pedido(7, 2)
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(t)
                             If TypeOf t Is TelaRecebimento Then
                                 CType(t, TelaRecebimento).cmdChamaFormaPagto.PerformClick()
                                 t.Close()
                             End If
                         End Sub
        f.BtnReceber.PerformClick()
        Dim fim As Date = Now.AddSeconds(10)
        ' The program is started without waiting for it, so the marker is polled for up to 10
        ' seconds.
        While Not File.Exists(Dados.Pasta & "FormaPagto.ex.iniciado") AndAlso Now < fim
            Threading.Thread.Sleep(100)
        End While
        File.Delete(Dados.Pasta & "FormaPagto.ex")
        Assert.True(File.Exists(Dados.Pasta & "FormaPagto.ex.iniciado"))
    End Sub

    <Fact>
    Public Sub ConfiguraçãoMostraAImpressoraDoSAT()
        Ini("SAT", "ImpPadraoSAT", "PDF")
        Dim f = Abrir()
        Dim impressora As String = Nothing
        Caixas.AoAbrir = Sub(t)
                             If TypeOf t Is SenhaConfigCaixa Then
                                 ' The configuration password screen is passed first. The
                                 ' configuration screen that follows is then read and closed.
                                 CType(t, SenhaConfigCaixa).txtSenha.Text = "SenhaNova"
                                 CType(t, SenhaConfigCaixa).cmdOk.PerformClick()
                             ElseIf TypeOf t Is frmConfigCaixa Then
                                 impressora = CType(t, frmConfigCaixa).lblImpSATDefault.Text
                                 t.Close()
                             End If
                         End Sub
        f.cmdConfigCaixa.PerformClick()
        Assert.Equal("PDF", impressora)
    End Sub

    ''' <summary>The device refuses the new activation code (its stand-in answers that no SAT responds): the current one stays.</summary>
    <Fact>
    Public Sub TrocaDoCódigoRecusadaMantémOCódigoAtual()
        Ini("SAT", "SenhaSAT", "12345678")
        Abrir()
        ' A new frmConfigSAT is made, not the default instance, and shown after the till loaded.
        ' The code-change fields are on TabPage2.
        Dim c As New frmConfigSAT
        c.Show()
        c.tabcontrolConfigSAT.SelectedTab = c.TabPage2
        c.txtSenhaAtual.Text = "12345678"
        c.txtNovaSenha.Text = "87654321"
        c.txtConfirmaSenha.Text = "87654321"
        c.cmdAlterarSenha.PerformClick()
        Assert.Contains("Dispositivo SAT não encontrado", c.rtxtRetornoOutros.Text)
        ' Both the ini and ModuloSAT.SenhaSAT still hold the current code.
        Assert.Equal("12345678", CaixaModulo.Fu_le_Meuini("SAT", "SenhaSAT", 100))
        Assert.Equal("12345678", ModuloSAT.SenhaSAT)
    End Sub

    <Fact>
    Public Sub CancelarCupomEmitidoNoEquipamentoSAT()
        ' One coupon of order 7 exists, with flag 0, issued today.
        Dados.Consultar("SAT.mdb", "insert into PedidosSAT (Pedido, contador, Data, Hora, Flag, Motivo, Chave, nCFe, Valor, CPF) values (7, 1, ?, '10:00', '0', 'Emitido com sucesso', '35261211111111111111590000000000010000000017', 1, '20', '')", Today)
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(t)
                             If TypeOf t Is frmSATExplore Then
                                 CType(t, frmSATExplore).cmdCancelarCupom.PerformClick()
                                 t.Close()
                             End If
                         End Sub
        f.cmdSATCFe.PerformClick()
        Assert.Contains("Cancelar o cupom do pedido 7?", Caixas.Textos)
        ' No row gets flag 2, so the cancellation is not recorded.
        Assert.Equal(0, CInt(Dados.Consultar("SAT.mdb", "select count(*) from PedidosSAT where flag='2'")))
    End Sub

    ''' <summary>A coupon already cancelled (its cancellation row holds the cancellation's own number) is not sent again.</summary>
    <Fact>
    Public Sub CupomJáCanceladoNãoVaiAoEquipamento()
        Dados.Consultar("SAT.mdb", "insert into PedidosSAT (Pedido, contador, Data, Hora, Flag, Motivo, Chave, nCFe, Valor, CPF) values (7, 2, ?, '10:00', '0', 'Emitido com sucesso', '35261211111111111111590000000000010000000017', 1, '20', '')", Today)
        ' The cancellation row has flag 2 and its own nCFe 2, apart from the coupon's nCFe 1.
        Dados.Consultar("SAT.mdb", "insert into PedidosSAT (Pedido, contador, Data, Hora, Flag, Motivo, Chave, nCFe, Valor, CPF) values (7, 1, ?, '10:05', '2', 'Cancelado', '35261211111111111111590000000000020000000013', 2, '0', '')", Today)
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(t)
                             If TypeOf t Is frmSATExplore Then
                                 CType(t, frmSATExplore).cmdCancelarCupom.PerformClick()
                                 t.Close()
                             End If
                         End Sub
        f.cmdSATCFe.PerformClick()
        Assert.Contains("Pedido Já Cancelado em SAT.mdb !", Caixas.Textos)
    End Sub

    <Fact>
    Public Sub AberturaVerificaOMonitorEOSAT()
        Monitor()
        Abrir()
        ' At load the till asks the monitor for the SAT's operational status and records today as
        ' the last check.
        Assert.Contains("SAT.ConsultarStatusOperacional", Comandos())
        Assert.Equal(Today.ToShortDateString, CaixaModulo.Fu_le_Meuini("sat", "UltimaVerificacao", 20))
        Assert.Empty(Caixas.Textos)
    End Sub

    <Fact>
    Public Sub F12ReiniciaOMonitor()
        Monitor()
        Dim f = Abrir()
        ' The pid is read before F12. The loop then waits up to 20 seconds for the file to hold a
        ' different pid, written by a newly started monitor.
        Dim antes As String = File.ReadAllText(Dados.Pasta & "ACBrMonitor.pid")
        Partes.Chamar(f, "Caixa_KeyDown", Nothing, New KeyEventArgs(Keys.F12))
        Dim fim As Date = Now.AddSeconds(20)
        While (Not File.Exists(Dados.Pasta & "ACBrMonitor.pid") OrElse File.ReadAllText(Dados.Pasta & "ACBrMonitor.pid") = antes) AndAlso Now < fim
            Threading.Thread.Sleep(100)
        End While
        Assert.Contains("NFE.EncerrarMonitor", Comandos())
        Assert.NotEqual(antes, File.ReadAllText(Dados.Pasta & "ACBrMonitor.pid"))
        ' The restart message is the only one shown.
        Assert.Equal({"Monitor reiniciado."}, Caixas.Textos)
    End Sub

    ''' <summary>The CF-e through ACBrMonitor ([Caixa]VerificarACBR=S), then sent by e-mail from "Emitidos" with the monitor's PDF.</summary>
    <Fact>
    Public Sub CupomSATPeloMonitorEEnvioPorEmail()
        Monitor()
        Ini("Caixa", "VerificarACBR", "S")
        Pedido(7, 2, "1")
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'dinheiro', 20, '7', '7')", Today)
        Dim f = Abrir()
        f.BtnBaixados.PerformClick()
        Caixas.AoAbrir = Sub(t) If TypeOf t Is frmCpfCnpj Then Partes.Chamar(t, "frmCpfCnpj_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        f.cmdCFe.PerformClick()
        Assert.Contains("SAT.ImprimirExtratoVenda", Comandos())
        ' The key of the issued coupon, read from SAT.mdb, must also be in the order header marked
        ' cupom=1 and in the XML name under this month's Autorizadas folder.
        Dim chave As String = CStr(Dados.Consultar("SAT.mdb", "select Chave from PedidosSAT where Pedido=7 and Motivo='Emitido com sucesso'"))
        Assert.Equal(chave, Dados.Consultar("emp01.mdb", "select chave from pedidos where número=7 and lançamento=0 and cupom=1"))
        Assert.True(File.Exists(Dados.Pasta & "SAT/Autorizadas/" & Format(Today.Month, "00") & "-" & Today.Year & "/AD" & chave & ".xml"))

        Dim porta As Integer, mensagens As String = Dados.Pasta & "mensagens"
        ' A local SMTP server writes the messages it gets into the mensagens folder, and porta
        ' holds the port used below.
        Dim smtp As Process = Correio.Iniciar(mensagens, porta)
        Try
            Ini("SAT", "smtp", "127.0.0.1")
            Ini("SAT", "porta", CStr(porta))
            Ini("SAT", "email", "caixa@empresa.com.br")
            Caixas.AoAbrir = Sub(t)
                                 If TypeOf t Is frmSATExplore Then
                                     CType(t, frmSATExplore).cmdEmail.PerformClick()
                                     t.Close()
                                 ElseIf TypeOf t Is EnvioEmail Then
                                     CType(t, EnvioEmail).txtDestino.Text = "cliente@cliente.com.br"
                                     CType(t, EnvioEmail).btnEnvia.PerformClick()
                                     t.Close()
                                 End If
                             End Sub
            f.cmdSATCFe.PerformClick()
            Assert.Contains("E-mail Enviado Com Sucesso", Caixas.Textos)
            Dim eml As String = File.ReadAllText(Directory.GetFiles(mensagens, "*.eml").Single())
            Assert.Contains("cliente@cliente.com.br", eml)
            ' An attachment named after the key with .pdf shows the monitor's PDF was sent.
            Assert.Contains("AD" & chave & ".pdf", eml)
        Finally
            ' Killing the server in Finally keeps it from outliving a failing assert.
            smtp.Kill()
        End Try
    End Sub

    ''' <summary>A product with no SAT tax rule while [Produtos]PIS is set: its PIS and COFINS go at zero and the coupon is issued.</summary>
    <Fact>
    Public Sub CupomSATSemRegraComPisNoIni()
        Monitor()
        Ini("Caixa", "VerificarACBR", "S")
        ' The rates are set under [Produtos], not [Geral] as in the other SAT facts.
        Ini("Produtos", "PIS", "0,65")
        Ini("Produtos", "COFINS", "3,00")
        Pedido(7, 2, "1")
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'dinheiro', 20, '7', '7')", Today)
        Dim f = Abrir()
        f.BtnBaixados.PerformClick()
        Caixas.AoAbrir = Sub(t) If TypeOf t Is frmCpfCnpj Then Partes.Chamar(t, "frmCpfCnpj_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        f.cmdCFe.PerformClick()
        Assert.Equal(1, CInt(Dados.Consultar("SAT.mdb", "select count(*) from PedidosSAT where Pedido=7 and Motivo='Emitido com sucesso'")))
    End Sub

    ''' <summary>The NFC-e ([Caixa]NFCe=S): model 65 built (026), signed with an A1 test certificate and sent to the SEFAZ
    ''' stand-in (066's tests), its receipt printed through ACBrMonitor.</summary>
    <Fact>
    Public Sub NFCeAutorizadaEImpressaPeloMonitor()
        ' Using disposes the environment at the end of the block, even when an assert fails.
        Using ambiente As New ValvoDorTests.Ambiente()
            Monitor()
            ' The monitor's folder set under [caixa] alone.
            Ini("NotaFiscal", "PathAcBrNfeMonitor", "")
            Ini("Caixa", "NFCe", "S")
            Ini("NotaFiscal", "Homologacao", "S")
            Ini("NotaFiscal", "SerialCert", ambiente.Certificado.SerialNumber)
            Ini("NFC", "CSC", "ABC123")
            Ini("NFC", "idCSC", "000001")
            Dados.Consultar("empresa.mdb", "update empresa set cgc=?, IEstadual=?, Endereço=?, Numero=?, Bairro=?, Cep=?, Fone=?, IBGE=?, Estado='RJ', Cidade='RIO DE JANEIRO' where código='1'",
                            "11.222.333/0001-81", "11222333", "RUA UM", "10", "CENTRO", "20000-000", "(21) 3333-4444", "3304557")
            Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial, CgcCpf, Pessoa) values ('1', 'CLIENTE TESTE', '123.456.789-09', 'F')")
            Dados.Consultar("emp01.mdb", "insert into Enderecos (codcli, codigo, descricao, rua, numero, complemento, bairro, cidade, cep, estado, codmunicípio) values (1, 1, 'COMERCIAL', 'RUA DOIS', '20', '', 'CENTRO', 'RIO DE JANEIRO', '20000-000', 'RJ', '3304557')")
            Dados.Consultar("emp01.mdb", "insert into Telefones (CodCli, Codigo, Descricao, Telefone) values (1, 1, 'COMERCIAL', '(21) 5555-6666')")
            ' NúmeroConsumo 00000010 is the last number used, so the NFC-e is expected as 00000011
            ' and the counter as 11 afterwards.
            Dados.Consultar("emp01.mdb", "update status set NúmeroConsumo='00000010'")
            ' This is the NFC-e rule for RJ, person F, regime 1, CFOP 5102. Without it the invoice
            ' is not made (see NFCeSemRegraNãoDeixaNotaParcial).
            Dados.Consultar("nfe01.mdb", "insert into sittributaria (natureza, estado, pessoa, regime, operacaopropria, sittributaria, sittributarianfe, cfop, codigoNFE, permiteicms, compoetotal, pis, cofins, tipopis, tipocofins, sitTribIpi) " &
                            "values ('NFC-e', 'RJ', 'F', '1', true, '0102 ', '0102', '5102', 1, false, 'S', 'N', 'N', '07', '07', '')")
            ' The monitor's folder that the authorised XML is copied to.
            Directory.CreateDirectory(Dados.Pasta & "respostasdanfe/Autorizadas")
            Pedido(7, 2, cliente:=1)
            Pedido(8, 1) ' Gerar_NFCe goes on only while the list, refreshed after receiving, still has a row.
            Dim f = Abrir()
            ' Order 7, the one with customer 1, is selected for the invoice.
            f.DataGridView1.CurrentCell = f.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = 7).Cells(0)
            Caixas.AoAbrir = Sub(t) If TypeOf t Is TelaRecebimento Then CType(t, TelaRecebimento).cmdConfirmarPagamento.PerformClick()
            f.cmdCFe.PerformClick()
            ' Status 100 in the fatura row of model 65 is what the fact checks for the authorised
            ' NFC-e.
            Assert.Equal("100", Dados.Consultar("emp01.mdb", "select status from fatura where número='00000011' and modelo='65'"))
            Dim chave As String = CStr(Dados.Consultar("emp01.mdb", "select chave from fatura where número='00000011'"))
            Assert.Contains("OK: DANFE da NF-e " & chave, Comandos())
            Assert.Equal(11, CInt(Dados.Consultar("emp01.mdb", "select NúmeroConsumo from status")))
        End Using
    End Sub

    ''' <summary>An NFC-e whose product has no NFC-e tax rule leaves no part of the invoice in fatura.</summary>
    <Fact>
    Public Sub NFCeSemRegraNãoDeixaNotaParcial()
        Monitor()
        Ini("Caixa", "NFCe", "S")
        ' No sittributaria row is written to nfe01.mdb, so there is no NFC-e rule to find.
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial, CgcCpf, Pessoa) values ('1', 'CLIENTE TESTE', '123.456.789-09', 'F')")
        Dados.Consultar("emp01.mdb", "insert into Enderecos (codcli, codigo, descricao, rua, numero, complemento, bairro, cidade, cep, estado, codmunicípio) values (1, 1, 'COMERCIAL', 'RUA DOIS', '20', '', 'CENTRO', 'RIO DE JANEIRO', '20000-000', 'RJ', '3304557')")
        Dados.Consultar("emp01.mdb", "update status set NúmeroConsumo='00000010'")
        Pedido(7, 2, cliente:=1)
        Pedido(8, 1)
        Dim f = Abrir()
        f.DataGridView1.CurrentCell = f.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = 7).Cells(0)
        Caixas.AoAbrir = Sub(t) If TypeOf t Is TelaRecebimento Then CType(t, TelaRecebimento).cmdConfirmarPagamento.PerformClick()
        f.cmdCFe.PerformClick()
        Assert.Contains(Caixas.Textos, Function(t) t.StartsWith("Regras não encontradas para NFC-e"))
        ' The number the invoice would have taken, 00000011, has no fatura row at all.
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from fatura where número='00000011'")))
    End Sub

    ''' <summary>A customer with no Pessoa whose CPF is stored with dots and dash is a person: the NFC-e looks for the rule of "F".</summary>
    <Fact>
    Public Sub NFCeDeClienteSemPessoaComCpfFormatado()
        Monitor()
        Ini("Caixa", "NFCe", "S")
        ' Pessoa is left out of this insert.
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial, CgcCpf) values ('1', 'CLIENTE TESTE', '123.456.789-09')")
        Dados.Consultar("emp01.mdb", "insert into Enderecos (codcli, codigo, descricao, rua, numero, complemento, bairro, cidade, cep, estado, codmunicípio) values (1, 1, 'COMERCIAL', 'RUA DOIS', '20', '', 'CENTRO', 'RIO DE JANEIRO', '20000-000', 'RJ', '3304557')")
        Pedido(7, 2, cliente:=1)
        Pedido(8, 1)
        Dim f = Abrir()
        f.DataGridView1.CurrentCell = f.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = 7).Cells(0)
        Caixas.AoAbrir = Sub(t) If TypeOf t Is TelaRecebimento Then CType(t, TelaRecebimento).cmdConfirmarPagamento.PerformClick()
        f.cmdCFe.PerformClick()
        Assert.Contains(Caixas.Textos, Function(t) t.StartsWith("Regras não encontradas para NFC-e, pessoa & F,"))
    End Sub

    <Fact>
    Public Sub SairFechaOCaixa()
        Dim f = Abrir()
        f.btnSair.PerformClick()
        ' btnSair is expected to leave the till no longer visible.
        Assert.False(f.Visible)
    End Sub

End Class
