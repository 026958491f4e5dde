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
        mono_runtime_set_main_args(1, {"Caixa.ex"})
    End Sub

    Private Shared Sub Ini(seção As String, chave As String, valor As String)
        CaixaModulo.ArquivoIni = Dados.Pasta & "estoque.ini"
        CaixaModulo.WritePrivateProfileString(seção, chave, valor, CaixaModulo.ArquivoIni)
    End Sub

    ''' <summary>Fresh data: the sale operation, cash and card, a product; no XML prompt today.</summary>
    Public Sub New()
        Dados.Criar()
        Caixas.Responder()
        Ini("SAT", "DataEnvioXML", Today.ToShortDateString)
        Dados.Consultar("emp01.mdb", "insert into operação (códigooperação, descrOperação) values (1, 'VENDA')")
        Dados.Consultar("emp01.mdb", "insert into formapagto (descriçãopagto, valor, cupom, tipo) values ('dinheiro', 0, '01', 'DIN')")
        Dados.Consultar("emp01.mdb", "insert into formapagto (descriçãopagto, valor, cupom, tipo) values ('Cartão Crédito', 0, '03', 'CTC')")
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição, estoque_referência, estoque_anterior, entradas, saídas, estoque_customédio, estoque_desconto, " &
                        "estoque_ativo, comissionar, estoque_linha, estoque_setor, estoque_marca, estoque_local, estoque_margem, estoque_margem2, estoque_margem3, estoque_minimo, estoque_reserva, " &
                        "moeda, tipoproduto, ncm, sittributária, estoque_unidade, tributo) values ('P1', 'PARAFUSO', '', 0, 0, 0, 0, 0, 'S', 'N', 0, 0, 0, '', 0, 0, 0, 0, 0, 0, '', '73181500', '0102', 'UN', 10)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub

    ''' <summary>An order: its header (lançamento 0) and one item of qte x 10,00 of P1.</summary>
    Private Shared Sub Pedido(número As Integer, qte As Integer, Optional status As String = "0", Optional cliente As Integer = 0, Optional data As Date = Nothing)
        If data = Nothing Then data = Today
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, data, lançamento, produto, cliente, vendedor, qte, valor, desconto, status, cupom, operação) values (?, ?, 0, '00000', ?, 1, ?, ?, 0, ?, false, 1)", número, data, cliente, qte, qte * 10, status)
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, data, lançamento, produto, descrição, cliente, vendedor, qte, valor, desconto, status, cupom, operação) values (?, ?, 1, 'P1', 'PARAFUSO', ?, 1, ?, 10, 0, ?, false, 1)", número, data, cliente, qte, status)
    End Sub

    ''' <summary>The till as the Menu starts it, the day opened.</summary>
    Private Shared Function Abrir(Optional caixaAberto As Boolean = True) As Global.Caixa.Caixa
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
        Assert.Equal(1, f.DataGridView1.RowCount)
        Assert.Equal("Consumidor", f.DataGridView1.Rows(0).Cells(1).Value)
        Assert.Equal("PARAFUSO", f.dgvProdutos.Rows(0).Cells(1).Value)
        Assert.Equal("20,00", f.LabelValorTotal.Text)
        Assert.True(Directory.Exists(Dados.Pasta & "SAT/Autorizadas/" & Format(Today.Month, "00") & "-" & Today.Year))
        Assert.Empty(Caixas.Textos)
    End Sub

    <Fact>
    Public Sub ReceberGravaOCaixaOEstoqueEOStatus()
        Ini("caixa", "BaixaEstoqueCaixa", "S")
        Pedido(6, 1)
        Pedido(7, 2)
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(t) If TypeOf t Is TelaRecebimento Then CType(t, TelaRecebimento).cmdConfirmarPagamento.PerformClick()
        f.BtnReceber.PerformClick()
        f.BtnReceber.PerformClick()
        Assert.Equal(20D, CDec(Dados.Consultar("emp01.mdb", "select valor from caixa where documento='7' and recebimento='dinheiro'")))
        Assert.Equal(10D, CDec(Dados.Consultar("emp01.mdb", "select valor from caixa where documento='6' and recebimento='dinheiro'")))
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from caixa where recebimento not in ('dinheiro', 'Saldo Inicial')")))
        Assert.Equal(2, CInt(Dados.Consultar("emp01.mdb", "select count(*) from pedidos where status='1' and lançamento=0")))
        Assert.Equal(3.0, CDbl(Dados.Consultar("emp01.mdb", "select saídas from produtos where estoque_codigo='P1'")))
        Assert.Equal(2.0, CDbl(Dados.Consultar("emp01.mdb", "select qte from movimento where numdoc='7' and codpro='P1'")))
        Assert.Equal(0D, CDec(Dados.Consultar("emp01.mdb", "select sum(valor) from formapagto")))
        Assert.Equal(0, f.DataGridView1.RowCount)
        Assert.Empty(Caixas.Textos)
    End Sub

    <Fact>
    Public Sub AbrirOCaixaGravaOSaldoInicialELiberaOsBotões()
        Dim f = Abrir(caixaAberto:=False)
        Assert.False(f.BtnReceber.Enabled)
        Caixas.AoAbrir = Sub(t)
                             If TypeOf t Is frmAberturaCaixa Then
                                 CType(t, frmAberturaCaixa).TextSaldo.Text = "15000"
                                 CType(t, frmAberturaCaixa).cmdConfirmaAberturaCaixa.PerformClick()
                             End If
                         End Sub
        f.cmdAbreCaixa.PerformClick()
        Caixas.Esperar(1500)
        Assert.Equal(150D, CDec(Dados.Consultar("emp01.mdb", "select valor from caixa where recebimento='Saldo Inicial'")))
        Assert.True(f.BtnReceber.Enabled)
        Assert.Contains("Operação concluída.", Caixas.Textos)
    End Sub

    <Fact>
    Public Sub ExcluirPedidoRecebidoEstornaCaixaEEstoque()
        Ini("caixa", "BaixaEstoqueCaixa", "S")
        Pedido(7, 2, "1")
        Dados.Consultar("emp01.mdb", "update produtos set saídas = 2")
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'dinheiro', 20, '7', '7')", Today)
        Dim f = Abrir()
        f.BtnBaixados.PerformClick()
        Assert.Equal(1, f.DataGridView1.RowCount)
        Caixas.AoAbrir = Sub(t) If TypeOf t Is FrmSenhaMaster Then Partes.Chamar(t, "TxtSenhaDesconto_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        Partes.Chamar(f, "DataGridView1_KeyDown", Nothing, New KeyEventArgs(Keys.Delete))
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from caixa where documento='7'")))
        Assert.Equal("0", Dados.Consultar("emp01.mdb", "select status from pedidos where número=7 and lançamento=0"))
        Assert.Equal(0.0, CDbl(Dados.Consultar("emp01.mdb", "select saídas from produtos where estoque_codigo='P1'")))
        Assert.Contains("recebimento Excluído.", Caixas.Textos)
    End Sub

    <Fact>
    Public Sub ListasDoDiaDos90DiasEItensDoPedido()
        Pedido(7, 2)
        Pedido(8, 1, "1")
        Pedido(9, 3, data:=Today.AddDays(-30))
        Pedido(10, 1, data:=Today.AddDays(-120))
        Dim f = Abrir()
        Assert.Equal(3, f.DataGridView1.RowCount)
        f.BtnDoDia.PerformClick()
        Assert.Equal({7, 8}, f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells(0).Value)).OrderBy(Function(n) n))
        f.BtnTodos.PerformClick()
        Assert.Equal(3, f.DataGridView1.RowCount)
        f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells(0)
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
        Caixas.AoAbrir = Sub(t) If TypeOf t Is frmCpfCnpj Then Partes.Chamar(t, "frmCpfCnpj_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        f.cmdCFe.PerformClick()
        Assert.Contains(Caixas.Textos, Function(t) t.Contains("Dispositivo SAT não encontrado"))
        Assert.Contains("<CFe>", File.ReadAllText(Dados.Pasta & "SAT/xmlTempVenda.xml"))
    End Sub

    <Fact>
    Public Sub CupomPelaImpressoraFiscal()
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
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'dinheiro', 10, '8', '8')", Today)
        Dim f = Abrir()
        f.BtnBaixados.PerformClick()
        f.DataGridView1.SelectAll()
        Caixas.AoAbrir = Sub(t) If TypeOf t Is frmCpfCnpj Then Partes.Chamar(t, "frmCpfCnpj_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
        f.cmdCFe.PerformClick()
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
        Partes.Chamar(f, "Caixa_KeyDown", Nothing, New KeyEventArgs(Keys.F3))
        Assert.Equal(7, CInt(f.DataGridView1.CurrentRow.Cells(0).Value))
        Assert.Equal("20,00", f.LabelValorTotal.Text)
    End Sub

    <Fact>
    Public Sub LimpezaApagaCaixaEPedidosAntigos()
        Ini("caixa", "LimparRegistrosAuto", "S")
        Ini("caixa", "DataLimpezaRegistros", "01/01/2020")
        Pedido(7, 2, data:=Today.AddDays(-120))
        Pedido(8, 1)
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, valor, documento, pedidos) values (?, 'C', 'dinheiro', 20, '7', '7')", Today.AddDays(-120))
        Abrir()
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from pedidos where número=7")))
        Assert.Equal(2, CInt(Dados.Consultar("emp01.mdb", "select count(*) from pedidos where número=8")))
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from caixa where documento='7'")))
        Assert.Contains("operação concluída.", Caixas.Textos)
    End Sub

    <Fact>
    Public Sub PerguntaMensalDoEnvioDosXMLs()
        Ini("SAT", "DataEnvioXML", Today.AddMonths(-13).ToShortDateString)
        Caixas.Respostas.Enqueue(DialogResult.Cancel)
        Abrir()
        Assert.Contains(Caixas.Textos, Function(t) t.StartsWith("Deseja enviar os XMLS ref ao SAT Fiscal"))
        Assert.Equal(Today.ToShortDateString, CaixaModulo.Fu_le_Meuini("SAT", "DataEnvioXML", 20))
    End Sub

    <Fact>
    Public Sub ConfiguraçãoMostraAImpressoraDoSAT()
        Ini("SAT", "ImpPadraoSAT", "PDF")
        Dim f = Abrir()
        Dim impressora As String = Nothing
        Caixas.AoAbrir = Sub(t)
                             If TypeOf t Is SenhaConfigCaixa Then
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

    <Fact>
    Public Sub CancelarCupomEmitidoNoEquipamentoSAT()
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
        Assert.Equal(0, CInt(Dados.Consultar("SAT.mdb", "select count(*) from PedidosSAT where flag='2'")))
    End Sub

    <Fact>
    Public Sub SairFechaOCaixa()
        Dim f = Abrir()
        f.btnSair.PerformClick()
        Assert.False(f.Visible)
    End Sub

End Class
