Imports System.IO
Imports TestSupport
Imports Xunit
Imports NotaFiscal

' The ACBrMonitor stand-in in the test's folder (where ACBrMonitor.exe lands); every stand-in serving the folder is
' stopped before it starts and at the end.
Public Class Monitor
    Implements IDisposable
    Public Shared Processo As Process

    Public Shared Sub Iniciar(Optional programa As String = "mono")
        If Processo IsNot Nothing AndAlso Not Processo.HasExited AndAlso File.Exists(Dados.Pasta & "ACBrMonitor.ini") Then Return
        Dados.PararMonitores()
        File.Delete(Dados.Pasta & "ACBrMonitor.pid")
        Dim info As New ProcessStartInfo(programa, """" & Dados.Pasta & "ACBrMonitor.exe"" """ & Dados.Pasta.TrimEnd("/"c) & """") With {.UseShellExecute = False}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Processo = Process.Start(info)
        Dim fim As Date = Now.AddSeconds(30)
        While Not File.Exists(Dados.Pasta & "ACBrMonitor.ini") AndAlso Now < fim
            Threading.Thread.Sleep(100)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dados.PararMonitores()
    End Sub
End Class

<Collection("Serial")>
Public Class NotaFiscalTests
    Implements IDisposable, IClassFixture(Of Monitor)

    Private Const Chave As String = "35261211222333000181550010000001011000001010"

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Public Sub New()
        ' The set-up's folders afresh (NFE and the other spellings the code uses of it, arquivos), none of the monitor's.
        Executar("rm", "-rf NFE nfe NFe Nfe arquivos Arquivos Eventos PDF Logs")
        Dados.Criar()
        Caixas.Responder()
    End Sub

    ' The part's forms (My.Forms) and the connections its module keeps open end with the test, so the next one starts
    ' the program afresh on new database files.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim parte = GetType(ProcuraNotas).Assembly
        Dim forms = parte.GetTypes().First(Function(x) x.Name = "MyProject").GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        For Each campo In forms.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            Dim tela = TryCast(campo.GetValue(forms), Form)
            If tela IsNot Nothing Then tela.Dispose() : campo.SetValue(forms, Nothing)
        Next
        For Each campo In parte.GetType("NotaFiscal.NotaFiscalEletronica").GetFields(Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            Dim valor = campo.GetValue(Nothing)
            If TypeOf valor Is IDisposable AndAlso Not TypeOf valor Is ComponentModel.Component Then CType(valor, IDisposable).Dispose()
        Next
    End Sub

    Private Shared Sub Executar(comando As String, argumentos As String)
        Process.Start(New ProcessStartInfo(comando, argumentos) With {.UseShellExecute = False, .WorkingDirectory = Dados.Pasta}).WaitForExit()
    End Sub

    Private Shared Function C(Of T As Control)(f As Form, nome As String) As T
        Return Partes.Controle(Of T)(f, nome)
    End Function

    ' The invoice form as the program starts it (My.Forms.NotaFiscal): Load reads the company, opens the databases,
    ' checks the user and fills the combos.
    Private Shared Function Tela() As Global.NotaFiscal.NotaFiscal
        Dim f = Partes.Formulário(Of Global.NotaFiscal.NotaFiscal)()
        f.Show()
        Caixas.Esperar()
        Return f
    End Function

    <Fact>
    Public Sub Iniciar()
        Dados.Consultar("emp01.mdb", "insert into natureza (código, descrição, entrsaída) values ('5102', 'VENDA', 'S')")
        Dim f = Tela()
        Dim natureza = C(Of ComboBox)(f, "ComboNatureza")
        Assert.Contains("VENDA", natureza.Items.Cast(Of Object).Select(Function(i) natureza.GetItemText(i)))
        Assert.Contains("MASTER", f.Text)
        f.Dispose()
    End Sub

    ' A customer in São Paulo (the company's state), a product with its NCM, the sale nature, its tax rule and
    ' order 100 (header row plus two items), paid "A VISTA".
    Private Shared Sub Pedido()
        Dados.Consultar("emp01.mdb", "insert into natureza (código, descrição, entrsaída, CalcularIcms, CalcularIPI, IcmsSobreIPI, AtualizarEstoque, CalcularPis, calcularCofins, calcularIBPT, CalcularICMSST, PermitirICMS, CalcularPartilhaICMS, ZonaFranca, MensagemDifal, NotaRefer, VerificarFaturar, VerificarFaturado, AtualizarNFeNoPedido, FormaPagto) values ('5102', 'VENDA', 'S', 'S', 'S', 'N', true, false, false, false, false, true, false, false, '0', false, false, false, true, '')")
        Dados.Consultar("emp01.mdb", "insert into clientes (codigocliente, razaosocial, cgccpf, rg_inscr, pessoa, email) values (10, 'ALFA LTDA', '11222333000181', '110042490114', 'J', 'alfa@exemplo.com')")
        Dados.Consultar("emp01.mdb", "insert into enderecos (codcli, codigo, descricao, rua, numero, complemento, bairro, cidade, estado, cep, codmunicípio) values (10, 1, 'Principal', 'RUA UM', '10', '', 'CENTRO', 'SANTOS', 'SP', '11010000', '3548500')")
        Dados.Consultar("emp01.mdb", "insert into telefones (codcli, codigo, descricao, telefone) values (10, 1, 'COMERCIAL', '(13) 3222-1111')")
        Dados.Consultar("emp01.mdb", "insert into estados (sigla, estado, icms, aliqinterna, FCP, Transporte, margem, Protocolo) values ('SP', 'SAO PAULO', 12, 18, 0, 0, 0, '')")
        Dados.Consultar("emp01.mdb", "insert into syneza (codigo, descricao, ipi, iva) values ('1', '84713012', 10, 0)")
        Dados.Consultar("emp01.mdb", "insert into condições (código, descrição, prazo1) values (1, 'A VISTA', '0')")
        For Each p In {"P1", "P2"}
            Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição, estoque_unidade, ncm, sittributária, saídas, entradas, estoque_anterior, estoque_ativo, comissionar, estoque_codbarras, estoque_local, moeda, tipoproduto, descANP, combustível) values (?, ?, 'UN', '84713012', '000', 0, 0, 0, '1', '0', '', '', 1, '00', '', '')", p, "PRODUTO " & p)
        Next
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, lançamento, produto, descrição, qte, valor, desconto, cliente, vendedor, condição, transporte, formapagto, faturar, faltas, faturado, numnota, cancelado, cupom, statuspedido, seupedido, obs) values (100, 0, '00000', 'PEDIDO', 0, 0, 0, 10, 1, 1, 0, 0, 0, 0, 0, '', false, false, '01', '', '')")
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, lançamento, produto, descrição, qte, valor, desconto, cliente, vendedor, condição, transporte, formapagto, faturar, faltas, faturado, numnota, cancelado, cupom, statuspedido, seupedido, obs) values (100, 1, 'P1', 'PRODUTO P1', 2, 50, 0, 10, 1, 1, 0, 0, 2, 0, 0, '', false, false, '01', '', '')")
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, lançamento, produto, descrição, qte, valor, desconto, cliente, vendedor, condição, transporte, formapagto, faturar, faltas, faturado, numnota, cancelado, cupom, statuspedido, seupedido, obs) values (100, 2, 'P2', 'PRODUTO P2', 1, 100, 0, 10, 1, 1, 0, 0, 1, 0, 0, '', false, false, '01', '', '')")
        Dados.Consultar("nfe01.mdb", "insert into SitTributaria (natureza, estado, pessoa, operacaopropria, sittributaria, sittributarianfe, cfop, cfopisento, pis, cofins, tipopis, tipocofins, compoetotal) values ('VENDA', 'SP', 'J', false, '000', '000', '5102', '', '1', '1', '01', '01', '')")
    End Sub

    ' Order 100 turned into invoice 00000001: items with ICMS/IPI, fatura, itensnota, receivable, order status, stock
    ' (also of an item whose description holds "MP" in a word, with no raw-material mark) and the ACBr INI of the note.
    <Fact>
    Public Sub FaturarPedido()
        Pedido()
        Dim f = Tela()
        C(Of ComboBox)(f, "ComboNatureza").Text = "VENDA"
        C(Of TextBox)(f, "NumPedido").Text = "100"
        C(Of Button)(f, "AbrirPedido").PerformClick()
        Caixas.Esperar()
        Dim grade = C(Of DataGridView)(f, "DataGridView1")
        Assert.Equal(2, grade.Rows.Count)
        Assert.Equal("200,00", C(Of TextBox)(f, "ValorProdutos").Text)
        Assert.Equal("36,00", C(Of TextBox)(f, "ValorIcms").Text)
        Assert.Equal("220,00", C(Of TextBox)(f, "TotalDaNota").Text)
        grade.Rows(0).Cells(2).Value = "LAMPADA LED"
        Partes.Chamar(f, "Gravar_Click", Nothing, EventArgs.Empty)
        Caixas.Esperar()
        Assert.Equal(220D, CDec(Dados.Consultar("emp01.mdb", "select totalnota from fatura where número='00000001'")))
        Assert.Equal(2L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from itensnota where númerodanota='00000001' and tipo='1'")))
        Assert.Equal("00000001", Dados.Consultar("emp01.mdb", "select numnota from pedidos where número=100 and lançamento=1"))
        Assert.Equal(2L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from movimento where numdoc='00000001'")))
        Assert.Equal(2D, CDec(Dados.Consultar("emp01.mdb", "select saídas from produtos where estoque_codigo='P1'")))
        Assert.Equal(220D, CDec(Dados.Consultar("emp01.mdb", "select sum(valor) from recebimento where notafiscal='00000001'")))
        Assert.True(File.Exists(Path.Combine(Dados.Pasta, "NFE", "00000001.txt")))
        f.Dispose()
    End Sub

    ' A user name longer than the log's 20-character column (the usuario column holds 50) pads with no spaces.
    <Fact>
    Public Sub FaturarComUsuárioDeNomeLongo()
        Pedido()
        Dados.Consultar("emp01.mdb", "update usuario set usuario='OPERADOR DE FATURAMENTO' where idusuario=1")
        Dim f = Tela()
        C(Of ComboBox)(f, "ComboNatureza").Text = "VENDA"
        C(Of TextBox)(f, "NumPedido").Text = "100"
        C(Of Button)(f, "AbrirPedido").PerformClick()
        Caixas.Esperar()
        Partes.Chamar(f, "Gravar_Click", Nothing, EventArgs.Empty)
        Caixas.Esperar()
        Assert.Equal(220D, CDec(Dados.Consultar("emp01.mdb", "select totalnota from fatura where número='00000001'")))
        f.Dispose()
    End Sub

    ' A product code with braces ("P{1}") is billed like any other: order, stock, receivable and log lines.
    <Fact>
    Public Sub FaturarProdutoComChavesNoCódigo()
        Pedido()
        Dados.Consultar("emp01.mdb", "update produtos set estoque_codigo='P{1}' where estoque_codigo='P1'")
        Dados.Consultar("emp01.mdb", "update pedidos set produto='P{1}' where produto='P1'")
        Dim f = Tela()
        C(Of ComboBox)(f, "ComboNatureza").Text = "VENDA"
        C(Of TextBox)(f, "NumPedido").Text = "100"
        C(Of Button)(f, "AbrirPedido").PerformClick()
        Caixas.Esperar()
        Partes.Chamar(f, "Gravar_Click", Nothing, EventArgs.Empty)
        Caixas.Esperar()
        Assert.Equal("00000001", Dados.Consultar("emp01.mdb", "select numnota from pedidos where número=100 and produto='P{1}'"))
        Assert.Equal(1L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from movimento where codpro='P{1}' and numdoc='00000001'")))
        Assert.Equal(220D, CDec(Dados.Consultar("emp01.mdb", "select sum(valor) from recebimento where notafiscal='00000001'")))
        Assert.Contains("Produto: P{1}", File.ReadAllText(Dados.Pasta & "LogNFeXML.dat"))
        f.Dispose()
    End Sub

    ' Text with an apostrophe (the message, the brand, an item's description and additional information) is saved as it
    ' was typed, on Access and on SQL Server; the invoice opened again (Abrir Nota), its payment condition chosen anew
    ' and its brand changed, is saved over itself with its header and items.
    <Theory>
    <InlineData("Access")>
    <InlineData("SQL")>
    Public Sub FaturarTextoComApóstrofo(banco As String)
        Pedido()
        If banco = "SQL" Then Dados.Consultar("empresa.mdb", "update empresa set tipobcodados='SQL', nomedobanco='emp01', servidor='localhost' where código='1'")
        Dim f = AbrirPedido100()
        C(Of TextBox)(f, "Mensagem").Text = "Entregar na Caixa D'Ávila"
        C(Of TextBox)(f, "Marca").Text = "D'ÁGUA"
        Dim grade = C(Of DataGridView)(f, "DataGridView1")
        grade.Rows(0).Cells(2).Value = "PÃO D'ÁGUA"
        grade.Rows(0).Cells("infadicional").Value = "Lote d'Oeste"
        Partes.Chamar(f, "Gravar_Click", Nothing, EventArgs.Empty)
        Caixas.Esperar()
        Assert.Contains("Entregar na Caixa D'Ávila", CStr(Dados.Consultar("emp01.mdb", "select obs from fatura where número='00000001'")))
        Assert.Equal("D'ÁGUA", Trim(CStr(Dados.Consultar("emp01.mdb", "select marcavolume from fatura where número='00000001'"))))
        Assert.Equal("Lote d'Oeste", Dados.Consultar("emp01.mdb", "select infadicional from itensnota where númerodanota='00000001' and descrição=?", "PÃO D'ÁGUA"))
        C(Of TextBox)(f, "NúmeroDaNota").Text = "1"
        C(Of Button)(f, "Button10").PerformClick()
        Dim condição = C(Of ComboBox)(f, "ComboCondPagto")
        condição.SelectedIndex = -1
        condição.SelectedIndex = condição.FindStringExact("A VISTA")
        C(Of TextBox)(f, "Marca").Text = "L'ÉTOILE"
        Partes.Chamar(f, "Gravar_Click", Nothing, EventArgs.Empty)
        Caixas.Esperar()
        Assert.Contains("Nota Fiscal Atualizada.", Caixas.Textos)
        Assert.DoesNotContain(Caixas.Textos, Function(t) t.StartsWith("Erro"))
        Assert.Equal("L'ÉTOILE", Trim(CStr(Dados.Consultar("emp01.mdb", "select marcavolume from fatura where número='00000001'"))))
        Assert.Equal(2L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from itensnota where númerodanota='00000001' and tipo='1'")))
        Assert.Equal("Lote d'Oeste", Dados.Consultar("emp01.mdb", "select infadicional from itensnota where númerodanota='00000001' and descrição=?", "PÃO D'ÁGUA"))
        f.Dispose()
    End Sub

    ' An invoice already saved (fatura row) for customer 10.
    Private Shared Sub Fatura(número As String, Optional status As String = Nothing, Optional chave As String = "")
        Dados.Consultar("emp01.mdb", "insert into fatura (número, controle, emissão, cliente, estado, natureza, totalprodutos, totalnota, flag, pedido, vendedor, tipo, status, chave, " &
                        "baseicms, valoricms, basesubst, icmsubst, frete, seguro, despesa, baseipi, valoripi, icmsisento, icmsoutras, ipiisento, ipioutras, condição) " &
                        "values (?, ?, ?, 10, 'SP', '5102', 200, 220, '0', 100, 1, 'S', ?, ?, 200, 36, 0, 0, 0, 0, 0, 200, 20, 0, 0, 0, 0, 1)", número, número, Today, status, chave)
    End Sub

    ' The invoice manager as the invoice form opens it (Localizar, "Gerenciar Notas").
    Private Shared Function Gerenciador(f As Global.NotaFiscal.NotaFiscal) As ProcuraNotas
        Partes.Controle(Of ToolStrip)(f, "ComboMenu").Items("Localizar").PerformClick()
        Caixas.Esperar()
        Return Partes.Formulário(Of ProcuraNotas)()
    End Function

    <Fact>
    Public Sub ProcurarNotas()
        Pedido()
        Fatura("00000001", "100")
        Fatura("00000002")
        File.WriteAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "[NotaFiscal]" & vbCrLf & "NFeDireto=S" & vbCrLf)
        Dim f = Tela()
        Dim g = Gerenciador(f)
        Dim barra = C(Of ToolStrip)(g, "Validar")
        CType(barra.Items("Filtrar"), ToolStripComboBox).Text = "Autorizadas"
        barra.Items("btProcurar").PerformClick()
        Dim grade = C(Of DataGridView)(g, "DataGridViewProcuraProduto")
        Assert.Equal(1, grade.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.Equal("00000001", grade.Rows(0).Cells("Número").Value)
        Assert.Equal("ALFA LTDA", grade.Rows(0).Cells("Nome").Value)
        g.Dispose()
        f.Dispose()
    End Sub

    ' A saved invoice's item (itensnota, tipo 1).
    Private Shared Sub Item(número As String, código As String, qtde As Decimal, valor As Decimal)
        Dados.Consultar("emp01.mdb", "insert into itensnota (númerodanota, código, descrição, qtde, un, unitário, total, baseicms, percicms, valicms, cfop, sittributária, seq, tipo, flag, " &
                        "lançamento, perIpi, baseipi, valipi, numpedido, percicmssubst, percredicmssubst, baseicmssubst) values (?, ?, ?, ?, 'UN', ?, ?, ?, 18, ?, '5102', '000', 1, '1', '', 1, 0, 0, 0, 100, 0, 0, 0)", número, código, "PRODUTO " & código, qtde, valor, qtde * valor, qtde * valor, qtde * valor * 18 / 100)
    End Sub

    ' Abrir Nota (Button10): the saved invoice comes back with its customer, nature and items.
    <Fact>
    Public Sub AbrirNotaSalva()
        Pedido()
        Fatura("00000007")
        Item("00000007", "P1", 2, 50)
        Item("00000007", "P2", 1, 100)
        Dim f = Tela()
        C(Of TextBox)(f, "NúmeroDaNota").Text = "7"
        C(Of Button)(f, "Button10").PerformClick()
        Assert.Equal("00000007", C(Of TextBox)(f, "NúmeroDaNota").Text)
        Assert.Equal("ALFA LTDA", C(Of TextBox)(f, "Nomecli").Text)
        Assert.Equal("VENDA", C(Of ComboBox)(f, "ComboNatureza").Text)
        Assert.Equal(2, C(Of DataGridView)(f, "DataGridView1").Rows.Count)
        Assert.Equal("200,00", C(Of TextBox)(f, "ValorProdutos").Text)
        f.Dispose()
    End Sub

    ' The next number (Button18, run by the start): one after the highest saved NF-e; on model 65 with no NFC-e yet,
    ' the first, told once a click.
    <Fact>
    Public Sub ProximaNota()
        Pedido()
        Fatura("00000041")
        Dim f = Tela()
        Assert.Equal("00000042", C(Of TextBox)(f, "NúmeroDaNota").Text)
        C(Of ComboBox)(f, "ComboModelo").Text = "65 - NFC-e"
        Caixas.Textos.Clear()
        C(Of Button)(f, "Button18").PerformClick()
        Caixas.Esperar()
        Assert.Single(Caixas.Textos, "Nf-e não encontrada.")
        Assert.Equal("00000001", C(Of TextBox)(f, "NúmeroDaNota").Text)
        f.Dispose()
    End Sub

    ' Destinatário tab (Button20): CNPJ/CPF, IE and e-mail go to clientes, the street to its main address.
    <Fact>
    Public Sub AtualizarCliente()
        Pedido()
        Dim f = Tela()
        C(Of TextBox)(f, "codcli").Text = "10"
        C(Of TextBox)(f, "DestinatárioNumDoc").Text = "99888777000166"
        C(Of TextBox)(f, "DestinatárioIE").Text = "ISENTO"
        C(Of TextBox)(f, "DestinatárioEmail").Text = "nfe@alfa.com"
        C(Of TextBox)(f, "DestinatárioRua").Text = "RUA DOIS"
        C(Of TextBox)(f, "DestinatárioIBGE").Text = "3550308"
        Partes.Chamar(f, "Button20_Click", Nothing, EventArgs.Empty)
        Assert.Equal("99888777000166", Dados.Consultar("emp01.mdb", "select cgccpf from clientes where codigocliente=10"))
        Assert.Equal("nfe@alfa.com", Dados.Consultar("emp01.mdb", "select email from clientes where codigocliente=10"))
        Assert.Equal("RUA DOIS", Dados.Consultar("emp01.mdb", "select rua from enderecos where codcli=10 and codigo=1"))
        Assert.Equal("3550308", Dados.Consultar("emp01.mdb", "select codmunicípio from enderecos where codcli=10 and codigo=1"))
        f.Dispose()
    End Sub

    ' The Destinatário tab shows the customer's main address (lowest code), also when it was saved after the second.
    <Fact>
    Public Sub DestinatarioComOEnderecoPrincipalSalvoDepois()
        Pedido()
        Dados.Consultar("emp01.mdb", "delete from enderecos")
        Dados.Consultar("emp01.mdb", "insert into enderecos (codcli, codigo, descricao, rua, numero, bairro, cidade, estado, cep) values (10, 2, 'ENTREGA', 'RUA DOIS', '7', 'CENTRO', 'SANTOS', 'SP', '11000000')")
        Dados.Consultar("emp01.mdb", "insert into enderecos (codcli, codigo, descricao, rua, numero, bairro, cidade, estado, cep) values (10, 1, 'Principal', 'RUA UM', '10', 'CENTRO', 'SANTOS', 'SP', '11010000')")
        Dim f = Tela()
        C(Of TextBox)(f, "codcli").Text = "10"
        Partes.Chamar(f, "Verifica_Cliente")
        Assert.Equal("RUA UM", C(Of TextBox)(f, "DestinatárioRua").Text)
        f.Dispose()
    End Sub

    ' Nota Referência tab: Incluir (Button3) adds the referenced NF-e to FaturaRef and lists it.
    <Fact>
    Public Sub IncluirNotaReferenciada()
        Pedido()
        Dim f = Tela()
        C(Of TextBox)(f, "TxtChaveRef").Text = "35141211222333000181550010000000011000000017"
        C(Of TextBox)(f, "TxtEstadoRef").Text = "SP"
        C(Of TextBox)(f, "TxtNúmeroRef").Text = "1"
        Partes.Chamar(f, "IncluirNotaReferência_Click", Nothing, EventArgs.Empty)
        Dim número = C(Of TextBox)(f, "NúmeroDaNota").Text
        Assert.Equal("35141211222333000181550010000000011000000017", Dados.Consultar("emp01.mdb", "select chave from faturaref where número=?", número))
        Assert.Equal(1, C(Of DataGridView)(f, "DataGridViewNFeRef").Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        f.Dispose()
    End Sub

    ' Excluir (a note not yet authorised): fatura and its items flagged 'C', receivable removed, order free again.
    <Fact>
    Public Sub CancelarNotaNaoAutorizada()
        Pedido()
        Fatura("00000003")
        Item("00000003", "P1", 2, 50)
        Dados.Consultar("emp01.mdb", "update pedidos set numnota='00000003' where número=100")
        Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, valor, numorigem, notafiscal) values ('00000003A', 10, 220, '00000003', '00000003')")
        Dim f = Tela()
        C(Of TextBox)(f, "NúmeroDaNota").Text = "00000003"
        Partes.Controle(Of ToolStrip)(f, "ComboMenu").Items("Excluir").PerformClick()
        Caixas.Esperar()
        Assert.Equal("C", Dados.Consultar("emp01.mdb", "select flag from fatura where número='00000003'"))
        Assert.Equal("C", Dados.Consultar("emp01.mdb", "select flag from itensnota where númerodanota='00000003'"))
        Assert.Equal(0L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from recebimento where numorigem='00000003'")))
        Assert.Equal("", Dados.Consultar("emp01.mdb", "select numnota from pedidos where número=100 and lançamento=1"))
        f.Dispose()
    End Sub

    ' Configurações: the password box (frmsenha) opens the settings screen, which shows the INI and saves it back.
    <Fact>
    Public Sub Configuracoes()
        Pedido()
        File.WriteAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "[NotaFiscal]" & vbCrLf & "NFeDireto=S" & vbCrLf & "smtp=smtp.exemplo.com" & vbCrLf)
        Dim f = Tela()
        Caixas.AoAbrir = Sub(x As Form)
                             If TypeOf x Is frmsenha Then
                                 Partes.Controle(Of TextBox)(x, "TxtSenha").Text = "SenhaNova"
                                 Partes.Controle(Of Button)(x, "Button1").PerformClick()
                             ElseIf TypeOf x Is FrmConfiguraçãoINI Then
                                 Assert.Equal("smtp.exemplo.com", Partes.Controle(Of Control)(x, "TxtSMTP").Text)
                                 Partes.Controle(Of CheckBox)(x, "checkHomologação").Checked = True
                                 Partes.Controle(Of Button)(x, "Button1").PerformClick()
                                 x.Close()
                             End If
                         End Sub
        Partes.Controle(Of ToolStrip)(f, "ComboMenu").Items("Configurações").PerformClick()
        Dim ini = File.ReadAllText(Path.Combine(Dados.Pasta, "estoque.ini"))
        Assert.Contains("homologacao=S", ini, StringComparison.OrdinalIgnoreCase)
        Assert.Contains("smtp=smtp.exemplo.com", ini, StringComparison.OrdinalIgnoreCase)
        Assert.Contains("NFeDireto=S", ini, StringComparison.OrdinalIgnoreCase)
        f.Dispose()
    End Sub

    ' The manager with the invoices found and the first one selected.
    Private Shared Function Selecionar(f As Global.NotaFiscal.NotaFiscal) As ProcuraNotas
        Dim g = Gerenciador(f)
        C(Of ToolStrip)(g, "Validar").Items("btProcurar").PerformClick()
        Dim grade = C(Of DataGridView)(g, "DataGridViewProcuraProduto")
        grade.ClearSelection()
        grade.Rows(0).Selected = True
        Return g
    End Function

    ' A condition of 30/60 days splits the total in two instalments (wduplicatas and its grid).
    <Fact>
    Public Sub Parcelas()
        Pedido()
        Dados.Consultar("emp01.mdb", "insert into condições (código, descrição, prazo1, prazo2) values (2, '30/60', '30', '60')")
        Dim f = Tela()
        C(Of ComboBox)(f, "ComboNatureza").Text = "VENDA"
        C(Of TextBox)(f, "NumPedido").Text = "100"
        C(Of Button)(f, "AbrirPedido").PerformClick()
        C(Of ComboBox)(f, "ComboCondPagto").Text = "30/60"
        Dim número = C(Of TextBox)(f, "NúmeroDaNota").Text
        Assert.Equal(2L, CLng(Dados.Consultar("emp01.mdb", "select count(*) from wduplicatas where notafiscal=?", número)))
        Assert.Equal(220D, CDec(Dados.Consultar("emp01.mdb", "select sum(valor) from wduplicatas where notafiscal=?", número)))
        Assert.Equal(2, C(Of DataGridView)(f, "DataGridView2").Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        f.Dispose()
    End Sub

    ' Events of the selected invoice: Incluir opens FrmEventos, which records a correction letter in Ocorrencias.
    <Fact>
    Public Sub IncluirEvento()
        Pedido()
        Fatura("00000001", "100")
        File.WriteAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "[NotaFiscal]" & vbCrLf & "NFeDireto=S" & vbCrLf)
        Dim f = Tela()
        Dim g = Selecionar(f)
        Partes.Definir(GetType(ProcuraNotas).Assembly.GetType("NotaFiscal.NotaFiscalEletronica"), "ws_nota", "00000001")
        Caixas.AoAbrir = Sub(x As Form)
                             If TypeOf x Is FrmEventos Then
                                 Partes.Controle(Of ComboBox)(x, "ComboTipoEvento").Text = "CCE"
                                 Partes.Controle(Of TextBox)(x, "txtSeq").Text = "01"
                                 Partes.Controle(Of TextBox)(x, "txtNumEvento").Text = "110110"
                                 Partes.Controle(Of TextBox)(x, "txtDescrição").Text = "CORRIGIR ENDERECO"
                                 Partes.Controle(Of Button)(x, "Button1").PerformClick()
                             End If
                         End Sub
        Partes.Chamar(g, "IncluirEvento_Click", Nothing, EventArgs.Empty)
        Caixas.Esperar(1000)
        Assert.Equal("CORRIGIR ENDERECO", Dados.Consultar("nfe01.mdb", "select ocorrencia from ocorrencias where númerodanota='00000001' and tipoevento='CCE'"))
        g.Dispose()
        f.Dispose()
    End Sub

    ' F8 records the payment of the selected invoice (FrmPagamernto).
    <Fact>
    Public Sub RegistrarPagamento()
        Pedido()
        Fatura("00000001", "100")
        File.WriteAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "[NotaFiscal]" & vbCrLf & "NFeDireto=S" & vbCrLf)
        Dim f = Tela()
        Dim g = Selecionar(f)
        Caixas.AoAbrir = Sub(x As Form)
                             If TypeOf x Is FrmPagamernto Then
                                 Partes.Controle(Of TextBox)(x, "txtDocumento").Text = "DOC123"
                                 Partes.Controle(Of Button)(x, "Button1").PerformClick()
                             End If
                         End Sub
        Partes.Chamar(g, "procuraprodutos_KeyDown", Nothing, New KeyEventArgs(Keys.F8))
        Assert.Equal("DOC123", Dados.Consultar("emp01.mdb", "select documentopago from fatura where número='00000001'"))
        g.Dispose()
        f.Dispose()
    End Sub

    ' F4 clears the SEFAZ reply of a rejected invoice, so it can be sent again.
    <Fact>
    Public Sub LimparRejeicao()
        Pedido()
        Fatura("00000001", "539", "35141211222333000181550010000000011000000017")
        Dados.Consultar("emp01.mdb", "update fatura set motivo='Rejeicao: Duplicidade de NF-e' where número='00000001'")
        File.WriteAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "[NotaFiscal]" & vbCrLf & "NFeDireto=S" & vbCrLf)
        Dim f = Tela()
        Dim g = Selecionar(f)
        Partes.Chamar(g, "procuraprodutos_KeyDown", Nothing, New KeyEventArgs(Keys.F4))
        Assert.True(IsDBNull(Dados.Consultar("emp01.mdb", "select chave from fatura where número='00000001'")))
        Assert.True(IsDBNull(Dados.Consultar("emp01.mdb", "select status from fatura where número='00000001'")))
        g.Dispose()
        f.Dispose()
    End Sub

    ' Recriar TXT writes the ACBr INI of the selected invoice again.
    <Fact>
    Public Sub RecriarTxt()
        Pedido()
        Fatura("00000001")
        Item("00000001", "P1", 2, 50)
        File.WriteAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "[NotaFiscal]" & vbCrLf & "NFeDireto=S" & vbCrLf)
        Dim f = Tela()
        Dim g = Selecionar(f)
        C(Of ToolStrip)(g, "Validar").Items("RecriarTXT").PerformClick()
        Dim txt = File.ReadAllText(Path.Combine(Dados.Pasta, "NFE", "00000001.txt"))
        Assert.Contains("[Produto001]", txt)
        Assert.Contains("cProd=P1", txt)
        g.Dispose()
        f.Dispose()
    End Sub

    ' Enviar with NFeDireto=S: the note is built (026), signed, validated and sent to SEFAZ (066, on its stand-in), and
    ' the authorisation goes to fatura and Ocorrencias.
    ' Invoice 00000001, not sent, whole for the XML of the direct path (NFeDireto=S, SEFAZ stand-in and test certificate).
    Private Shared Sub NotaDireta(ambiente As ValvoDorTests.Ambiente, ParamArray ini() As String)
        Pedido()
        Dados.Consultar("empresa.mdb", "update empresa set cgc=?, IEstadual=?, Endereço=?, Numero=?, Bairro=?, Cep=?, Fone=?, IBGE=? where código='1'",
                        "11.222.333/0001-81", "111.222.333.444", "RUA UM", "10", "CENTRO", "01000-000", "(11) 3333-4444", "3550308")
        Fatura("00000001")
        Dados.Consultar("emp01.mdb", "update fatura set saída=emissão, transportadora=0, quantidade=1, qtevolume=1, pesobruto=0, espécievolume='', marcavolume='', númerovolume='', endereço='', bairro='', cidade='', cep='', fone='', TranspPlaca='', vICMSUFDest=0, vICMSUFRemet=0, vFCPUFDest=0, finalidade='1', modelo='55', formadepagamento='01', tipofrete='9', consumidorfinal='0', compradorpresente='1', obs='' where número='00000001'")
        Item("00000001", "P1", 2, 50)
        Dados.Consultar("emp01.mdb", "update itensnota set classificação='84713012', cstpis='01', cstcofins='01', sittrib='000' where númerodanota='00000001'")
        Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, emissao, valor, vencimento, numorigem, vendedor) values ('00000001-1', 10, ?, 220, ?, '00000001', 1)", Today, Today.AddDays(30))
        File.WriteAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "[NotaFiscal]" & vbCrLf & "NFeDireto=S" & vbCrLf & "Homologacao=S" & vbCrLf &
                          "SerialCert=" & ambiente.Certificado.SerialNumber & vbCrLf & String.Join(vbCrLf, ini) & vbCrLf)
    End Sub

    <Fact>
    Public Sub TransmitirDireto()
        Using ambiente As New ValvoDorTests.Ambiente()
            NotaDireta(ambiente, "[Danfe]", "CaminhoXml=" & Dados.Pasta & "NFE/Xml/Autorizadas/", "ImprimirLogo=N")
            Dim f = Tela()
            Dim g = Selecionar(f)
            C(Of ToolStrip)(g, "Validar").Items("Enviar").PerformClick()
            Assert.Equal("100", Dados.Consultar("emp01.mdb", "select status from fatura where número='00000001'"))
            Assert.Equal(1L, CLng(Dados.Consultar("nfe01.mdb", "select count(*) from ocorrencias where númerodanota='00000001' and tipoevento='AUT'")))
            Dim chave = CStr(Dados.Consultar("emp01.mdb", "select chave from fatura where número='00000001'"))
            Assert.True(File.Exists(Path.Combine(Dados.Pasta, "NFE", "Xml", "Autorizadas", chave & "-nfe.xml")))
            ' The DANFE drawn by 040 from the authorised XML.
            Assert.True(File.Exists(Path.Combine(Dados.Pasta, "NFE", "pdf", chave & "-nfe.pdf")))
            g.Dispose()
            f.Dispose()
        End Using
    End Sub

    ' On the folders of a fresh set-up, the jobs that use NFE under its other spellings: the direct send copies the XML
    ' from nfe\ to NFE\Xml\Autorizadas, the correction letter saves in nfe\xml\Correção, Cancel reads
    ' NFE\XML\Autorizadas and saves in nfe\xml\Canceladas; then, on ACBrMonitor, Conferir XML copies last month's XML,
    ' found where the monitor keeps notes ([Arquivos]PathNFe, NFE by default), to Nfe\XML\MM-YYYY.
    <Fact>
    Public Sub NotaDiretaNasPastasDoSetup()
        Using ambiente As New ValvoDorTests.Ambiente()
            NotaDireta(ambiente)
            Dim f = Tela()
            Dim g = Selecionar(f)
            C(Of ToolStrip)(g, "Validar").Items("Enviar").PerformClick()
            Dim chave = CStr(Dados.Consultar("emp01.mdb", "select chave from fatura where número='00000001'"))
            Assert.True(File.Exists(Dados.Pasta & "NFE/XML/Autorizadas/" & chave & "-nfe.xml"), String.Join(" | ", Caixas.Textos))
            C(Of TextBox)(g, "Justificativas").Text = "ALTERAR O ENDERECO DE ENTREGA PARA RUA DOIS"
            Partes.Chamar(g, "Button9_Click", Nothing, EventArgs.Empty)
            Assert.True(File.Exists(Dados.Pasta & "NFE/XML/Correção/110110" & chave & "01-procEventoNFe.xml"), String.Join(" | ", Caixas.Textos))
            ' A reason over the event's 255 characters is refused: the refusal is shown and the note stays authorised.
            C(Of TextBox)(g, "Justificativas").Text = "ERRO NO PESO DOS VOLUMES " & New String("X"c, 240)
            Partes.Chamar(g, "BtnCancelar_Click", Nothing, EventArgs.Empty)
            Assert.Contains(Caixas.Textos, Function(t) t.StartsWith("Erro ao enviar cancelamento."))
            Assert.NotEqual("C", Dados.Consultar("emp01.mdb", "select flag from fatura where número='00000001'"))
            C(Of TextBox)(g, "Justificativas").Text = "ERRO NO PESO DOS VOLUMES"
            Partes.Chamar(g, "BtnCancelar_Click", Nothing, EventArgs.Empty)
            Assert.True(File.Exists(Dados.Pasta & "NFE/XML/Canceladas/110111" & chave & "-procEventoNFe.xml"), String.Join(" | ", Caixas.Textos))
            Assert.Equal("C", Dados.Consultar("emp01.mdb", "select flag from fatura where número='00000001'"))
            ' The month's folder is left to the check, which makes it.
            Dim mês = Today.AddMonths(-1)
            Dados.Consultar("emp01.mdb", "update fatura set emissão=? where número='00000001'", New Date(mês.Year, mês.Month, 15))
            File.WriteAllText(Dados.Pasta & "estoque.ini", "[NotaFiscal]" & vbCrLf & "PathAcBrNfeMonitor=" & Dados.Pasta.TrimEnd("/"c) & vbCrLf)
            Monitor.Iniciar()
            g.Dispose()
            C(Of ToolStrip)(Gerenciador(f), "Validar").Items("ConferirXML").PerformClick()
            Assert.True(File.Exists(Dados.Pasta & "NFE/XML/" & mês.ToString("MM-yyyy") & "/" & chave & "-nfe.xml"), String.Join(" | ", Caixas.Textos))
        End Using
    End Sub

    ' The manager on ACBrMonitor (PathAcBrNfeMonitor = the test's folder), with invoice 00000101 authorised under Chave
    ' and its XML where the monitor keeps it ([Arquivos]PathNFe).
    Private Shared Function ComMonitor() As ProcuraNotas
        Pedido()
        Fatura("00000101", "100", Chave)
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[NotaFiscal]" & vbCrLf & "PathAcBrNfeMonitor=" & Dados.Pasta.TrimEnd("/"c) & vbCrLf)
        Monitor.Iniciar()
        File.WriteAllText(Dados.Pasta & "NFE/" & Chave & "-nfe.xml", "<nfeProc xmlns=""http://www.portalfiscal.inf.br/nfe""><NFe><infNFe Id=""NFe" & Chave &
            """><ide><cUF>35</cUF><mod>55</mod><serie>1</serie><nNF>101</nNF></ide><emit><CNPJ>11222333000181</CNPJ></emit><dest><CNPJ>11222333000181</CNPJ></dest></infNFe></NFe>" &
            "<protNFe><infProt><chNFe>" & Chave & "</chNFe><nProt>135260000000001</nProt><cStat>100</cStat><xMotivo>Autorizado o uso da NF-e</xMotivo></infProt></protNFe></nfeProc>")
        Return Selecionar(Tela())
    End Function

    ' A job that ends by opening a document: what the viewer got (stubs/Visualizador, preloaded as tests/run.sh does).
    Private Shared Function Aberto(job As Action) As String
        File.Delete(Dados.Pasta & "visualizador.log")
        job()
        Return String.Join(vbLf, Dados.Abertos())
    End Function

    ' Cancelar (ACBr): NFE.CancelarNfe of the authorised note; fatura flagged 'C' and the event 'CAN' recorded.
    <Fact>
    Public Sub CancelarPeloMonitor()
        Dim g = ComMonitor()
        C(Of TextBox)(g, "Justificativas").Text = "ERRO NO PESO DOS VOLUMES"
        Assert.Contains("PDF/110111" & Chave & "01-procEventoNFe.pdf", Aberto(Sub() Partes.Chamar(g, "BtnCancelar_Click", Nothing, EventArgs.Empty)))
        Assert.Equal("C", Dados.Consultar("emp01.mdb", "select flag from fatura where número='00000101'"))
        Assert.Equal(1L, CLng(Dados.Consultar("nfe01.mdb", "select count(*) from ocorrencias where númerodanota='00000101' and tipoevento='CAN'")))
    End Sub

    ' Carta de correção (ACBr): NFE.CartadeCorrecao with the [CCE] INI; the event 'CCE' recorded.
    <Fact>
    Public Sub CartaDeCorrecaoPeloMonitor()
        Dim g = ComMonitor()
        C(Of TextBox)(g, "Justificativas").Text = "ALTERAR O ENDERECO DE ENTREGA PARA RUA DOIS"
        Assert.Contains("PDF/110110" & Chave & "01-procEventoNFe.pdf", Aberto(Sub() Partes.Chamar(g, "Button9_Click", Nothing, EventArgs.Empty)))
        Assert.Equal(1L, CLng(Dados.Consultar("nfe01.mdb", "select count(*) from ocorrencias where númerodanota='00000101' and tipoevento='CCE'")))
    End Sub

    ' The context menu's "Carta de Correção" (FrmCancelar titled Correção): NFE.CartadeCorrecao; the event 'CCE' recorded.
    <Fact>
    Public Sub CartaDeCorrecaoPeloMenu()
        Dim g = ComMonitor()
        Caixas.AoAbrir = Sub(x As Form)
                             If TypeOf x Is FrmCancelar Then
                                 Partes.Controle(Of TextBox)(x, "txtMotivo").Text = "ALTERAR O ENDERECO DE ENTREGA PARA RUA DOIS"
                                 Partes.Controle(Of Button)(x, "Button1").PerformClick()
                                 x.Close()
                             End If
                         End Sub
        Assert.Contains("PDF/110110" & Chave & "01-procEventoNFe.pdf", Aberto(Sub() Partes.Chamar(g, "CartaDeCorreçãoToolStripMenuItem_Click", Nothing, EventArgs.Empty)))
        Assert.Equal(1L, CLng(Dados.Consultar("nfe01.mdb", "select count(*) from ocorrencias where númerodanota='00000101' and tipoevento='CCE'")))
    End Sub

    ' Two authorised invoices selected, one with an earlier letter: each letter carries the text typed, the other
    ' invoice's letter without that invoice's earlier correction.
    <Fact>
    Public Sub CartaDeCorrecaoDeDuasNotas()
        Dim g = ComMonitor()
        Dim chave2 = Chave.Replace("0000001011000001010", "0000001021000001020")
        Fatura("00000102", "100", chave2)
        File.WriteAllText(Dados.Pasta & "NFE/" & chave2 & "-nfe.xml", File.ReadAllText(Dados.Pasta & "NFE/" & Chave & "-nfe.xml").Replace(Chave, chave2))
        Dados.Consultar("nfe01.mdb", "insert into ocorrencias (númerodanota, tipoevento, númeroevento, seqevento, dataocorrencia, ocorrencia, codigoevento) values ('00000101', 'CCE', '001', '01', ?, 'PESO BRUTO CORRETO 10 KG', '110110')", Now)
        C(Of ToolStrip)(g, "Validar").Items("btProcurar").PerformClick()
        Dim grade = C(Of DataGridView)(g, "DataGridViewProcuraProduto")
        grade.Rows(0).Selected = True
        grade.Rows(1).Selected = True
        C(Of TextBox)(g, "Justificativas").Text = "ALTERAR O ENDERECO DE ENTREGA PARA RUA DOIS"
        Aberto(Sub() Partes.Chamar(g, "Button9_Click", Nothing, EventArgs.Empty))
        Dim correção = Function(arquivo As String) XDocument.Load(Dados.Pasta & "Eventos/110110" & arquivo).Descendants().First(Function(x) x.Name.LocalName = "xCorrecao").Value.Trim
        Assert.Equal("PESO BRUTO CORRETO 10 KG -  ALTERAR O ENDERECO DE ENTREGA PARA RUA DOIS", correção(Chave & "02-procEventoNFe.xml"))
        Assert.Equal("ALTERAR O ENDERECO DE ENTREGA PARA RUA DOIS", correção(chave2 & "01-procEventoNFe.xml"))
    End Sub

    ' Imprimir evento (Button3) on the direct path: GerarPdfNFe reads [Danfe]CaminhoXmlEvento\110111<chave>-procEventoNFe.xml
    ' of the selected 'CAN' event and saves <chave>-procEventoNFe.pdf in [Danfe]caminhoPdfEvento.
    <Fact>
    Public Sub ImprimirEventoDireto()
        Pedido()
        Fatura("00000101", "100", Chave)
        Directory.CreateDirectory(Dados.Pasta & "Eventos")
        Directory.CreateDirectory(Dados.Pasta & "PDF")
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[NotaFiscal]" & vbCrLf & "NFeDireto=S" & vbCrLf & "[Danfe]" & vbCrLf &
                          "CaminhoXmlEvento=" & Dados.Pasta & "Eventos/" & vbCrLf & "caminhoPdfEvento=" & Dados.Pasta & "PDF/" & vbCrLf)
        File.WriteAllText(Dados.Pasta & "Eventos/110111" & Chave & "-procEventoNFe.xml",
            "<procEventoNFe xmlns=""http://www.portalfiscal.inf.br/nfe"" versao=""1.00""><evento versao=""1.00""><infEvento Id=""ID110111" & Chave & "01"">" &
            "<cOrgao>35</cOrgao><tpAmb>2</tpAmb><CNPJ>11222333000181</CNPJ><chNFe>" & Chave & "</chNFe><dhEvento>2025-12-14T10:00:00-03:00</dhEvento>" &
            "<tpEvento>110111</tpEvento><nSeqEvento>1</nSeqEvento><verEvento>1.00</verEvento><detEvento versao=""1.00""><descEvento>Cancelamento</descEvento>" &
            "<nProt>135260000000001</nProt><xJust>ERRO NO PESO DOS VOLUMES</xJust></detEvento></infEvento></evento><retEvento versao=""1.00""><infEvento>" &
            "<tpAmb>2</tpAmb><verAplic>SP</verAplic><cOrgao>35</cOrgao><cStat>135</cStat><xMotivo>Evento registrado e vinculado a NF-e</xMotivo><chNFe>" & Chave &
            "</chNFe><tpEvento>110111</tpEvento><xEvento>Cancelamento registrado</xEvento><nSeqEvento>1</nSeqEvento><dhRegEvento>2025-12-14T10:00:05-03:00</dhRegEvento>" &
            "<nProt>135260000000002</nProt></infEvento></retEvento></procEventoNFe>")
        Dados.Consultar("nfe01.mdb", "insert into ocorrencias (númerodanota, tipoevento, seqevento, dataocorrencia, ocorrencia, codigoevento, protocolo, status) values ('00000101', 'CAN', '1', ?, 'ERRO NO PESO DOS VOLUMES', '110111', '135260000000002', '135')", Now)
        Dim f = Tela()
        Dim g = Selecionar(f)
        Partes.Chamar(g, "ExibirEventos")
        Dim eventos = C(Of DataGridView)(g, "DataGridView1")
        eventos.Rows(0).Selected = True
        Assert.Contains("PDF/" & Chave & "-procEventoNFe.pdf", Aberto(Sub() Partes.Chamar(g, "Button3_Click_1", Nothing, EventArgs.Empty)))
        g.Dispose()
        f.Dispose()
    End Sub

    ' DANFE of the authorised XML: in PDF (Button6, NFE.ImprimirDanfePdf into [DANFE]PathPDF, then opened), printed
    ' (Button8, NFE.ImprimirDanfe) and simplified on the receipt printer (Button9, [NotaFiscal]ImpressoraCupom, opened).
    <Fact>
    Public Sub DanfePeloMonitor()
        Dim g = ComMonitor()
        Assert.Contains("PDF/" & Chave & "-nfe.pdf", Aberto(Sub() Partes.Chamar(g, "Button6_Click", Nothing, EventArgs.Empty)))
        File.Delete(Dados.Pasta & "LOG.TXT")
        Partes.Chamar(g, "Button8_Click", Nothing, EventArgs.Empty)
        Assert.Contains("OK: DANFE da NF-e " & Chave & " recebido", File.ReadAllText(Dados.Pasta & "LOG.TXT"))
        File.AppendAllText(Dados.Pasta & "estoque.ini", "ImpressoraCupom=PDF" & vbCrLf)
        Assert.Contains("PDF/" & Chave & "-nfe.pdf", Aberto(Sub() Partes.Chamar(g, "Button9_Click_1", Nothing, EventArgs.Empty)))
    End Sub

    ' A click on an invoice of the list enables its document buttons (disabled by the designer); DANFE PDF (Button6) then
    ' opens the PDF.
    <Fact>
    Public Sub BotoesDaNotaEscolhida()
        Dim g = ComMonitor()
        Dim botões = {"Button1", "Button3", "Button5", "Button6", "Button7", "Button8", "Button9"}.Select(Function(n) C(Of Button)(g, n)).ToList()
        Assert.DoesNotContain(botões, Function(b) b.Enabled)
        Partes.Chamar(C(Of DataGridView)(g, "DataGridViewProcuraProduto"), "OnCellClick", New DataGridViewCellEventArgs(0, 0))
        Assert.All(botões, Sub(b) Assert.True(b.Enabled, b.Name))
        Assert.Contains("PDF/" & Chave & "-nfe.pdf", Aberto(Sub() C(Of Button)(g, "Button6").PerformClick()))
    End Sub

    ' Abrir XML (Button5) and TXT (Button4): the selected invoice's authorised XML ([Arquivos]PathNFe) and its ACBr INI
    ' (NFE\<n>.txt) open in the viewer; "Baixar XML (site)" opens the SEFAZ portal's lookup of its key.
    <Fact>
    Public Sub AbrirXmlETxt()
        Dim g = ComMonitor()
        File.WriteAllText(Dados.Pasta & "NFE/00000101.txt", "[infNFe]")
        Assert.Contains("/" & Chave & "-nfe.xml", Aberto(Sub() Partes.Chamar(g, "Button5_Click", Nothing, EventArgs.Empty)))
        Assert.Contains("/00000101.txt", Aberto(Sub() Partes.Chamar(g, "Button4_Click", Nothing, EventArgs.Empty)))
        Assert.Contains("/consultaRecaptcha.aspx?tipoConsulta=resumo&nfe=" & Chave, Aberto(Sub() Partes.Chamar(g, "BaixarXMLSiteToolStripMenuItem_Click", Nothing, EventArgs.Empty)))
    End Sub

    ' Status (BtnStatus): NFE.StatusServico answered by the monitor.
    <Fact>
    Public Sub StatusDoServico()
        Dim g = ComMonitor()
        C(Of ToolStrip)(g, "Validar").Items("BtnStatus").PerformClick()
        Assert.Contains("Servico em Operacao", String.Join(" | ", Caixas.Textos))
    End Sub

    ' Transmitir (ACBr): NFE.EnviarNfe of the note's XML ([Geral]PathSalvar); the authorisation goes to fatura and
    ' Ocorrencias 'AUT'.
    <Fact>
    Public Sub TransmitirPeloMonitor()
        Pedido()
        Fatura("00000101", Nothing, Chave)
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[NotaFiscal]" & vbCrLf & "PathAcBrNfeMonitor=" & Dados.Pasta.TrimEnd("/"c) & vbCrLf)
        Monitor.Iniciar()
        Directory.CreateDirectory(Dados.Pasta & "Logs")
        File.WriteAllText(Dados.Pasta & "Logs/" & Chave & "-nfe.xml", "<NFe xmlns=""http://www.portalfiscal.inf.br/nfe""><infNFe Id=""NFe" & Chave & """ versao=""4.00"">" &
            "<ide><cUF>35</cUF><mod>55</mod><serie>1</serie><nNF>101</nNF><tpAmb>2</tpAmb></ide><emit><CNPJ>11222333000181</CNPJ></emit></infNFe></NFe>")
        Dim f = Tela()
        Dim g = Selecionar(f)
        Partes.Chamar(g, "Button3_Click", Nothing, EventArgs.Empty)
        Assert.Equal("100", Dados.Consultar("emp01.mdb", "select status from fatura where número='00000101'"))
        Assert.Equal(1L, CLng(Dados.Consultar("nfe01.mdb", "select count(*) from ocorrencias where númerodanota='00000101' and tipoevento='AUT'")))
    End Sub

    ' Inutilizar (ACBr): NFE.InutilizarNfe of the range; each number recorded as 'INU' and written to fatura as INUTIL.
    <Fact>
    Public Sub InutilizarPeloMonitor()
        Dim g = ComMonitor()
        Dados.Consultar("empresa.mdb", "update empresa set cgc='11222333000181' where código='1'")
        C(Of TextBox)(g, "TxtNumNota1").Text = "102"
        C(Of TextBox)(g, "TxtNumNota2").Text = "103"
        C(Of TextBox)(g, "Justificativas").Text = "NUMERACAO PULADA POR ERRO DO SISTEMA"
        Assert.Contains("-procInutNFe.pdf", Aberto(Sub() Partes.Chamar(g, "BtnInutilizar_Click", Nothing, EventArgs.Empty)))
        Assert.Equal(2L, CLng(Dados.Consultar("nfe01.mdb", "select count(*) from ocorrencias where tipoevento='INU'")))
        Assert.Equal("INUTIL.", Dados.Consultar("emp01.mdb", "select motivo from fatura where número='00000103'"))
    End Sub

    ' After a void (its fatura rows hold only number, key and motive), the next invoice is saved.
    <Fact>
    Public Sub GravarNotaAposInutilizar()
        Dim g = ComMonitor()
        Dados.Consultar("empresa.mdb", "update empresa set cgc='11222333000181' where código='1'")
        C(Of TextBox)(g, "TxtNumNota1").Text = "102"
        C(Of TextBox)(g, "TxtNumNota2").Text = "103"
        C(Of TextBox)(g, "Justificativas").Text = "NUMERACAO PULADA POR ERRO DO SISTEMA"
        Aberto(Sub() Partes.Chamar(g, "BtnInutilizar_Click", Nothing, EventArgs.Empty))
        g.Dispose()
        Dim f = Partes.Formulário(Of Global.NotaFiscal.NotaFiscal)()
        Partes.Controle(Of ToolStrip)(f, "ComboMenu").Items("Limpar").PerformClick()
        Assert.Equal("00000104", C(Of TextBox)(f, "NúmeroDaNota").Text)
        C(Of ComboBox)(f, "ComboNatureza").Text = "VENDA"
        C(Of TextBox)(f, "NumPedido").Text = "100"
        C(Of Button)(f, "AbrirPedido").PerformClick()
        Partes.Chamar(f, "Gravar_Click", Nothing, EventArgs.Empty)
        Caixas.Esperar()
        Assert.Equal(220D, CDec(Dados.Consultar("emp01.mdb", "select totalnota from fatura where número='00000104'")))
        f.Dispose()
    End Sub

    ' Inutilizar a range whose invoices were saved but never sent: answering Yes marks every one of them INUTIL., and an
    ' authorised invoice in the range keeps its status.
    <Fact>
    Public Sub InutilizarFaixaDeNotasSalvas()
        Dim g = ComMonitor()
        Fatura("00000102")
        Fatura("00000103")
        Fatura("00000104", "100")
        C(Of TextBox)(g, "TxtNumNota1").Text = "102"
        C(Of TextBox)(g, "TxtNumNota2").Text = "104"
        C(Of TextBox)(g, "Justificativas").Text = "NUMERACAO PULADA POR ERRO DO SISTEMA"
        Partes.Chamar(g, "BtnInutilizar_Click", Nothing, EventArgs.Empty)
        Assert.Equal("INUTIL.", Dados.Consultar("emp01.mdb", "select motivo from fatura where número='00000102'"))
        Assert.Equal("INUTIL.", Dados.Consultar("emp01.mdb", "select motivo from fatura where número='00000103'"))
        Assert.Equal("100", Dados.Consultar("emp01.mdb", "select status from fatura where número='00000104'"))
    End Sub

    ' Condições de pagamento (Button31): Gravar adds a condition with its terms.
    <Fact>
    Public Sub CadastrarCondicao()
        Pedido()
        Dim f = Tela()
        Caixas.AoAbrir = Sub(x As Form)
                             If TypeOf x Is FrmCondições Then
                                 Partes.Controle(Of TextBox)(x, "TxtDescrição").Text = "30/60/90"
                                 Partes.Controle(Of TextBox)(x, "TxtPrazo1").Text = "30"
                                 Partes.Controle(Of TextBox)(x, "TxtPrazo2").Text = "60"
                                 Partes.Controle(Of TextBox)(x, "TxtPrazo3").Text = "90"
                                 Partes.Controle(Of Button)(x, "Button1").PerformClick()
                                 x.Close()
                             End If
                         End Sub
        C(Of Button)(f, "Button31").PerformClick()
        Assert.Equal("90", Dados.Consultar("emp01.mdb", "select prazo3 from condições where descrição='30/60/90'"))
    End Sub

    ' The first payment form (Button35, FormaPagto still empty): Gravar saves it with code 1.
    <Fact>
    Public Sub PrimeiraFormaDePagamento()
        Dim f = Tela()
        Caixas.AoAbrir = Sub(x As Form)
                             If TypeOf x Is FrmFormaPagto Then
                                 Partes.Controle(Of TextBox)(x, "TxtDescrição").Text = "BOLETO"
                                 Try
                                     Partes.Controle(Of Button)(x, "Button1").PerformClick()
                                 Finally
                                     x.Close()
                                 End Try
                             End If
                         End Sub
        C(Of Button)(f, "Button35").PerformClick()
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select códigopagto from formapagto where descriçãopagto='BOLETO'")))
        Assert.Contains("Operação Concluída.", Caixas.Textos)
    End Sub

    ' An item changed on the Item tab (BtnAtualizar) goes back to its grid row and the totals.
    <Fact>
    Public Sub AlterarItem()
        Pedido()
        Dim f = Tela()
        C(Of ComboBox)(f, "ComboNatureza").Text = "VENDA"
        C(Of TextBox)(f, "NumPedido").Text = "100"
        C(Of Button)(f, "AbrirPedido").PerformClick()
        Dim grade = C(Of DataGridView)(f, "DataGridView1")
        grade.CurrentCell = grade.Rows(0).Cells(1)
        Partes.Chamar(f, "ExibirItemSelecionado")
        C(Of TextBox)(f, "ItemQteTrib").Text = "3"
        Partes.Chamar(f, "BtnAtualizar_Click", Nothing, EventArgs.Empty)
        Assert.Equal("150,00", CStr(grade.Rows(0).Cells(6).Value))
        Assert.Equal("250,00", C(Of TextBox)(f, "ValorProdutos").Text)
        ' Recalcular with the commercial value and quantity left blank takes them as 0.
        C(Of TextBox)(f, "ItemVrComl").Text = ""
        C(Of TextBox)(f, "ItemQteComl").Text = ""
        Partes.Chamar(f, "btnRecalcularItem_Click_1")
        Assert.Equal("0,00", C(Of TextBox)(f, "ItemVrComlTotal").Text)
    End Sub

    ' E-mail (Button7) by SMTP: the authorised XML goes to the customer's address through the SMTP stand-in.
    <Fact>
    Public Sub EnviarEmailSmtp()
        Dim g = ComMonitor()
        File.AppendAllText(Dados.Pasta & "estoque.ini", "smtp=127.0.0.1" & vbCrLf & "porta=2526" & vbCrLf & "SSL=N" & vbCrLf & "timeout=20000" & vbCrLf & "email=nfe@empresa.com.br" & vbCrLf)
        Dim caixa = Dados.Pasta & "mensagens"
        If Directory.Exists(caixa) Then Directory.Delete(caixa, True)
        Dim servidor = Process.Start(New ProcessStartInfo("bash", """" & Path.GetFullPath(Dados.Pasta & "../../../stubs/smtp/start.sh") & """ 2526 """ & caixa & """") With {.UseShellExecute = False})
        Try
            Threading.Thread.Sleep(1500)
            Partes.Chamar(g, "Button7_Click", Nothing, EventArgs.Empty)
            Dim mensagem = File.ReadAllText(Directory.GetFiles(caixa).Single())
            Assert.Contains("alfa@exemplo.com", mensagem)
            Assert.Contains(Chave & "-nfe.xml", mensagem)
        Finally
            servidor.Kill()
        End Try
    End Sub

    ' E-mail by SMTP to a customer whose NF-e address ends with the list's separator ("alfa@exemplo.com;"): it is sent.
    <Fact>
    Public Sub EnviarEmailComSeparadorNoFim()
        Dim g = ComMonitor()
        Dados.Consultar("emp01.mdb", "update clientes set emailnfe='alfa@exemplo.com;' where codigocliente=10")
        File.AppendAllText(Dados.Pasta & "estoque.ini", "smtp=127.0.0.1" & vbCrLf & "porta=2527" & vbCrLf & "SSL=N" & vbCrLf & "timeout=20000" & vbCrLf & "email=nfe@empresa.com.br" & vbCrLf)
        Dim caixa = Dados.Pasta & "mensagens"
        If Directory.Exists(caixa) Then Directory.Delete(caixa, True)
        Dim servidor = Process.Start(New ProcessStartInfo("bash", """" & Path.GetFullPath(Dados.Pasta & "../../../stubs/smtp/start.sh") & """ 2527 """ & caixa & """") With {.UseShellExecute = False})
        Try
            Threading.Thread.Sleep(1500)
            Partes.Chamar(g, "Button7_Click", Nothing, EventArgs.Empty)
            Assert.Contains("alfa@exemplo.com", File.ReadAllText(Directory.GetFiles(caixa).Single()))
        Finally
            servidor.Kill()
        End Try
    End Sub

    ' Distribuição DF-e (F3, Verificar): NFe.DistribuicaoDFe; each document found is kept in DistribuiçãoDFE.
    <Fact>
    Public Sub DistribuicaoDFe()
        Dim g = ComMonitor()
        Partes.Chamar(g, "procuraprodutos_KeyDown", Nothing, New KeyEventArgs(Keys.F3))
        Caixas.Esperar()
        Dim d = Partes.Formulário(Of FrmNfeDistribuição)()
        Partes.Chamar(d, "Button2_Click", Nothing, EventArgs.Empty)
        Assert.Equal(Chave, Dados.Consultar("emp01.mdb", "select chave from DistribuiçãoDFE"))
    End Sub

    ' Distribuição DF-e: a summary without vNF after one with it is kept with value 0, not the previous note's value.
    <Fact>
    Public Sub DistribuicaoDFeResumoSemValor()
        ComMonitor()
        File.WriteAllLines(Dados.Pasta & "sai.txt", {"OK: Documento localizado", "[DISTRIBUICAODFE]", "cStat=138", "ultNSU=2", "maxNSU=2", "indCont=0",
            "[RESNFE001]", "NSU=000000000000001", "vNF=150", "[RESNFE002]", "NSU=000000000000002", ""})
        Dim m = GetType(ProcuraNotas).Assembly.GetType("NotaFiscal.NotaFiscalEletronica")
        Partes.Definir(m, "ws_função", "DistribuicaoDFe")
        LerLog.log("", CStr(Partes.Membro(m, "PathSaiNfe")))
        Assert.Equal(0D, CDec(Dados.Consultar("emp01.mdb", "select valor from DistribuiçãoDFE where nsu='000000000000002'")))
    End Sub

    ' Consulta CNPJ (F2) of a customer whose CNPJ the monitor refuses: no empty answer is shown as found.
    <Fact>
    Public Sub ConsultaCNPJRecusado()
        Dim g = ComMonitor()
        Dados.Consultar("emp01.mdb", "update clientes set cgccpf='11222333000100' where codigocliente=10")
        Caixas.Textos.Clear()
        Partes.Chamar(g, "procuraprodutos_KeyDown", Nothing, New KeyEventArgs(Keys.F2))
        Assert.DoesNotContain("", Caixas.Textos)
    End Sub

    ' Relatório PDF: the period's invoices listed in App_Path\Arquivos\ListaFatura-*.pdf (Root.Reports).
    <Fact>
    Public Sub RelatorioDoPeriodo()
        Pedido()
        Fatura("00000001", "100")
        Dados.Consultar("emp01.mdb", "update fatura set transportadora=9, saída=emissão, seupedido='', pesobruto=1, qtevolume=1, cidade='SANTOS', vICMSUFDest=0, vFCPSTRet=0, desconto=0 where número='00000001'")
        Dados.Consultar("emp01.mdb", "insert into transportadora (código, empresa) values (9, 'TRANSPORTES NOVE')")
        File.WriteAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "[NotaFiscal]" & vbCrLf & "NFeDireto=S" & vbCrLf)
        Dim f = Tela()
        Dim g = Gerenciador(f)
        C(Of DateTimePicker)(g, "Data1").Value = Today.AddDays(-1)
        C(Of DateTimePicker)(g, "Data2").Value = Today.AddDays(1)
        Dim documento = Aberto(Sub() C(Of ToolStrip)(g, "Validar").Items("RelatórioPDF").PerformClick())
        Assert.Contains("/" & Path.GetFileName(Assert.Single(Directory.GetFiles(Dados.Pasta & "Arquivos", "ListaFatura-*.pdf"))), documento)
    End Sub

    Private Shared Function AbrirPedido100() As Global.NotaFiscal.NotaFiscal
        Dim f = Tela()
        C(Of ComboBox)(f, "ComboNatureza").Text = "VENDA"
        C(Of TextBox)(f, "NumPedido").Text = "100"
        C(Of Button)(f, "AbrirPedido").PerformClick()
        Return f
    End Function

    ' Outside the company's state the item takes the state's interstate rate and the rule for other states ('XX').
    <Fact>
    Public Sub VendaInterestadual()
        Pedido()
        Dados.Consultar("emp01.mdb", "update enderecos set estado='RJ' where codcli=10")
        Dados.Consultar("emp01.mdb", "insert into estados (sigla, estado, icms, aliqinterna, FCP, Transporte, margem, Protocolo) values ('RJ', 'RIO DE JANEIRO', 12, 20, 2, 0, 0, '')")
        Dados.Consultar("nfe01.mdb", "insert into SitTributaria (natureza, estado, pessoa, operacaopropria, sittributaria, sittributarianfe, cfop, cfopisento, pis, cofins, tipopis, tipocofins, compoetotal) values ('VENDA', 'XX', 'J', false, '000', '000', '6102', '', '1', '1', '01', '01', '')")
        Dim f = AbrirPedido100()
        Assert.Equal("24,00", C(Of TextBox)(f, "ValorIcms").Text)
        Assert.Equal("6102", CStr(C(Of DataGridView)(f, "DataGridView1").Rows(0).Cells("CFOP").Value))
    End Sub

    ' A consumer (pessoa F) in another state: each item's DIFAL for the destination is its own base times the rate
    ' difference (RJ 20 - 12 = 8%), not the running total of the invoice.
    <Fact>
    Public Sub DifalPorItem()
        Pedido()
        Dados.Consultar("emp01.mdb", "update clientes set pessoa='F' where codigocliente=10")
        Dados.Consultar("emp01.mdb", "update enderecos set estado='RJ' where codcli=10")
        Dados.Consultar("emp01.mdb", "insert into estados (sigla, estado, icms, aliqinterna, FCP, Transporte, margem, Protocolo) values ('RJ', 'RIO DE JANEIRO', 12, 20, 0, 0, 0, '')")
        Dados.Consultar("nfe01.mdb", "insert into SitTributaria (natureza, estado, pessoa, operacaopropria, sittributaria, sittributarianfe, cfop, cfopisento, pis, cofins, tipopis, tipocofins, compoetotal) values ('VENDA', 'XX', 'F', false, '000', '000', '6108', '', '1', '1', '01', '01', '')")
        Dim grade = C(Of DataGridView)(AbrirPedido100(), "DataGridView1")
        Assert.Equal({8D, 8D}, grade.Rows.Cast(Of DataGridViewRow).Select(Function(r) CDec(r.Cells("vICMSUFDest").Value)).ToArray())
    End Sub

    ' A sale with no tax rule (SitTributaria) for its nature, state and person is not loaded with a made-up CFOP.
    <Fact>
    Public Sub PedidoSemRegra()
        Pedido()
        Dados.Consultar("nfe01.mdb", "delete from SitTributaria")
        Dim f = AbrirPedido100()
        Assert.Contains("Regra não encontrada.", Caixas.Textos)
        Assert.Equal(0, C(Of DataGridView)(f, "DataGridView1").Rows.Count)
    End Sub

    ' A cancelled order is not invoiced.
    <Fact>
    Public Sub PedidoCancelado()
        Pedido()
        Dados.Consultar("emp01.mdb", "update pedidos set cancelado=true where número=100 and lançamento=0")
        Dim f = AbrirPedido100()
        Assert.Contains(Caixas.Textos, Function(x) x.StartsWith("Pedido cancelado"))
        Assert.Equal(0, C(Of DataGridView)(f, "DataGridView1").Rows.Count)
    End Sub

    ' A product whose NCM is not in the catalogue (syneza) stops the invoice and is named.
    <Fact>
    Public Sub NcmNaoLocalizado()
        Pedido()
        Dados.Consultar("emp01.mdb", "update produtos set ncm='99999999' where estoque_codigo='P2'")
        AbrirPedido100()
        Assert.Contains(Caixas.Textos, Function(x) x.Contains("Item: P2 - 99999999"))
    End Sub

    ' An invoice already authorised by SEFAZ is not cancelled locally (Excluir).
    <Fact>
    Public Sub NotaAutorizadaNaoSeExclui()
        Pedido()
        Fatura("00000003", "100")
        Dim f = Tela()
        C(Of TextBox)(f, "NúmeroDaNota").Text = "00000003"
        Partes.Controle(Of ToolStrip)(f, "ComboMenu").Items("Excluir").PerformClick()
        Assert.Contains("Nota Fiscal Autorizada, Não Pode Ser Cancelada.", Caixas.Textos)
        Assert.Equal("0", Dados.Consultar("emp01.mdb", "select flag from fatura where número='00000003'"))
    End Sub

    ' Conferir XML: last month's authorised XMLs go to App_Path\Nfe\XML\MM-YYYY, the list PDF beside them, and 010
    ' (compactarpasta.ex, a script here) packs them.
    <Fact>
    Public Sub ConferirXmlDoMes()
        Dim g = ComMonitor()
        Dim mês = Today.AddMonths(-1)
        Dados.Consultar("emp01.mdb", "update fatura set emissão=? where número='00000101'", New Date(mês.Year, mês.Month, 15))
        Dim pasta = Dados.Pasta & "NFE/Xml/" & mês.ToString("MM-yyyy") & "/"
        Directory.CreateDirectory(pasta)
        File.WriteAllText(Dados.Pasta & "compactarpasta.ex", "#!/bin/sh" & vbLf & "echo ""$1"" > ""$0.iniciado""" & vbLf)
        Executar("chmod", "+x compactarpasta.ex")
        File.Delete(Dados.Pasta & "compactarpasta.ex.iniciado")
        C(Of ToolStrip)(g, "Validar").Items("ConferirXML").PerformClick()
        Dim fim As Date = Now.AddSeconds(10)
        While Not File.Exists(Dados.Pasta & "compactarpasta.ex.iniciado") AndAlso Now < fim
            Threading.Thread.Sleep(100)
        End While
        File.Delete(Dados.Pasta & "compactarpasta.ex")
        Assert.True(File.Exists(pasta & Chave & "-nfe.xml"))
        Assert.True(File.Exists(Dados.Pasta & "NFE/Xml/ListaFatura-" & mês.ToString("MM-yyyy") & ".pdf"))
        Assert.Equal("NF-e", File.ReadAllText(Dados.Pasta & "compactarpasta.ex.iniciado").Trim)
        ' NOTFIS of the invoice, whose XML the check above already put in the monthly folder.
        Dim x = Partes.Formulário(Of GerenciarXML)()
        Partes.Controle(Of DataGridView)(x, "DataGridView1").Rows(0).Selected = True
        Partes.Chamar(x, "Button5_Click")
        Assert.Contains("Operação concluída.", Caixas.Textos)
    End Sub

    ' GNRE (ACBr) of a sale to RS: GNRE.GerarGuia of the guide's INI, its PDF filed under the payment date and the receipt
    ' kept in fatura.gnre.
    <Fact>
    Public Sub GuiaGnrePeloMonitor()
        Dim g = ComMonitor()
        Dados.Consultar("emp01.mdb", "insert into estados (sigla, estado, icms, aliqinterna, FCP, Transporte, margem, Protocolo) values ('RS', 'RIO GRANDE DO SUL', 12, 17, 0, 0, 0, '')")
        Dados.Consultar("emp01.mdb", "update fatura set estado='RS', vICMSUFDest=12, vFCPUFDest=0, icmsubst=0, gnre='' where número='00000101'")
        Directory.CreateDirectory(Dados.Pasta & "Logs")
        C(Of ToolStrip)(g, "Validar").Items("GNRE").PerformClick()
        Assert.Equal({"Lote processado."}, Caixas.Textos)
        Assert.Equal(10, CStr(Dados.Consultar("emp01.mdb", "select gnre from fatura where número='00000101'")).Length)
        Assert.True(File.Exists(Dados.Pasta & "PDF/" & Today.ToString("ddMMyyyy") & "/101-guia.pdf"))
    End Sub

    ' GNRE of a sale to RS with a DIFAL FCP below one real and ICMS-ST: the guide's INI asks for receita 100102 (DIFAL).
    <Fact>
    Public Sub GuiaGnreComFcpMenorQueUm()
        Dim g = ComMonitor()
        Dados.Consultar("emp01.mdb", "insert into estados (sigla, estado, icms, aliqinterna, FCP, Transporte, margem, Protocolo) values ('RS', 'RIO GRANDE DO SUL', 12, 17, 0, 0, 0, '')")
        Dados.Consultar("emp01.mdb", "update fatura set estado='RS', vICMSUFDest=0, vFCPUFDest=0.4, icmsubst=10, gnre='' where número='00000101'")
        Directory.CreateDirectory(Dados.Pasta & "Logs")
        C(Of ToolStrip)(g, "Validar").Items("GNRE").PerformClick()
        Dim guia = File.ReadAllText(Dados.Pasta & "Logs/00000101-GNRE.ini")
        Assert.Contains("receita=100102", guia)
        Assert.DoesNotContain("receita=100099", guia)
    End Sub

    ' Boletos (Bradesco, 039): one slip per receivable of the invoice; its bank number kept in recebimento.
    <Fact>
    Public Sub GerarBoletos()
        Pedido()
        Fatura("00000001", "100")
        Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, tipo, emissao, valor, vencimento, numorigem) values ('00000001-1', 10, 1, ?, 220, ?, '00000001')", Today, Today.AddDays(30))
        Dados.Consultar("emp01.mdb", "update status set duplicata=41")
        Dados.Consultar("empresa.mdb", "update empresa set cgc='12.345.678/0001-95' where código='1'")
        File.WriteAllLines(Dados.Pasta & "estoque.ini", {"[NotaFiscal]", "NFeDireto=S", "[Boleto-Padrao]", "boleto=Boleto-Bradesco", "[Boleto-Bradesco]", "Banco=237",
                           "Agencia=1234", "DigitoAgencia=5", "Conta=0012345", "DigitoConta=6", "Carteira=09"})
        Dim g = Selecionar(Tela())
        C(Of ToolStrip)(g, "Validar").Items("BtnBoleto").PerformClick()
        Assert.Equal({"Operação Concluída, Foram Gerados 1 Boletos."}, Caixas.Textos.Skip(1).ToArray())
        Assert.Equal("000000000429", Dados.Consultar("emp01.mdb", "select numbanco from recebimento where numerotitulo='00000001-1'"))
        Assert.True(File.Exists(Dados.Pasta & "NFE/boletos/00000001-1.pdf"))
    End Sub

    ' Etiqueta: one label per volume of the selected invoice, printed with the order's bar code (App_Path\barras).
    <Fact>
    Public Sub EtiquetasDosVolumes()
        Pedido()
        Fatura("00000001", "100")
        Dados.Consultar("emp01.mdb", "update fatura set qtevolume='2', transportadora=0 where número='00000001'")
        File.WriteAllLines(Dados.Pasta & "estoque.ini", {"[NotaFiscal]", "NFeDireto=S", "ImpressoraEtiqueta=PDF"})
        If Directory.Exists(Dados.Pasta & "barras") Then Directory.Delete(Dados.Pasta & "barras", True)
        Dim g = Selecionar(Tela())
        C(Of ToolStrip)(g, "Validar").Items("EtiqEndereço").PerformClick()
        Assert.Equal({"Operação Concluida."}, Caixas.Textos)
        Assert.True(File.Exists(Dados.Pasta & "barras/ConfBARRAS-100-2.JPG"))
    End Sub

    ' Limpar: a new invoice, the form cleared and the next number.
    <Fact>
    Public Sub LimparNovaNota()
        Pedido()
        Fatura("00000004")
        Dim f = AbrirPedido100()
        Partes.Controle(Of ToolStrip)(f, "ComboMenu").Items("Limpar").PerformClick()
        Assert.Equal(0, C(Of DataGridView)(f, "DataGridView1").Rows.Count)
        Assert.Equal("0,00", C(Of TextBox)(f, "ValorProdutos").Text)
        Assert.Equal("00000005", C(Of TextBox)(f, "NúmeroDaNota").Text)
    End Sub

    ' Retorno: the returned invoice typed in NFE_Retorno goes into the saved invoice's message.
    <Fact>
    Public Sub RetornoNaMensagem()
        Pedido()
        Dim f = AbrirPedido100()
        Caixas.AoAbrir = Sub(x As Form)
                             If TypeOf x Is NFE_Retorno Then
                                 Partes.Controle(Of TextBox)(x, "TxtNfeRetorno1").Text = "123"
                                 Partes.Controle(Of TextBox)(x, "TxtValorRetorno1").Text = "50"
                                 Partes.Controle(Of Button)(x, "Button1").PerformClick()
                             End If
                         End Sub
        Partes.Controle(Of ToolStrip)(f, "ComboMenu").Items("Retorno").PerformClick()
        Assert.True(f.Enabled)
        Partes.Chamar(f, "Gravar_Click", Nothing, EventArgs.Empty)
        Assert.Contains("RETORNO REF NF: 123 DE: ", CStr(Dados.Consultar("emp01.mdb", "select obs from fatura where número='00000001'")))
    End Sub

    ' Abrir Cliente: the invoice's customer opened in clientes.ex (007; a script here) by its code.
    <Fact>
    Public Sub AbrirClienteDaNota()
        Pedido()
        Fatura("00000001")
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[NotaFiscal]" & vbCrLf & "NFeDireto=S" & vbCrLf)
        File.WriteAllText(Dados.Pasta & "clientes.ex", "#!/bin/sh" & vbLf & "echo ""$1"" > ""$0.iniciado""" & vbLf)
        Executar("chmod", "+x clientes.ex")
        File.Delete(Dados.Pasta & "clientes.ex.iniciado")
        Partes.Chamar(Selecionar(Tela()), "AbrirCliente_click", Nothing, EventArgs.Empty)
        Dim fim As Date = Now.AddSeconds(10)
        While Not File.Exists(Dados.Pasta & "clientes.ex.iniciado") AndAlso Now < fim
            Threading.Thread.Sleep(100)
        End While
        File.Delete(Dados.Pasta & "clientes.ex")
        Assert.Equal("10", File.ReadAllText(Dados.Pasta & "clientes.ex.iniciado").Trim)
    End Sub

    ' Enviar (ACBr): the saved invoice's INI (NFE\<n>.txt) made into the NF-e by NFE.CriarNFe, sent by NFE.EnviarNfe;
    ' the authorisation goes to fatura and Ocorrencias 'AUT'.
    <Fact>
    Public Sub EnviarSelecionadasPeloMonitor()
        Pedido()
        Dados.Consultar("empresa.mdb", "update empresa set cgc='11.222.333/0001-81', IEstadual='111222333444', Estado='SP', IBGE='3548500' where código='1'")
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[NotaFiscal]" & vbCrLf & "Homologacao=S" & vbCrLf & "PathAcBrNfeMonitor=" & Dados.Pasta.TrimEnd("/"c) & vbCrLf)
        Monitor.Iniciar()
        Directory.CreateDirectory(Dados.Pasta & "Logs")
        Dim f = AbrirPedido100()
        Partes.Chamar(f, "Gravar_Click", Nothing, EventArgs.Empty)
        Dim g = Selecionar(f)
        C(Of ToolStrip)(g, "Validar").Items("Enviar").PerformClick()
        Assert.Equal("100", Dados.Consultar("emp01.mdb", "select status from fatura where número='00000001'"))
        Assert.Equal(1L, CLng(Dados.Consultar("nfe01.mdb", "select count(*) from ocorrencias where númerodanota='00000001' and tipoevento='AUT'")))
    End Sub

    ' Sair: EncerrarTela stops ACBrMonitor ([NotaFiscal]FecharACBR=S), found by its process name, and ends the program
    ' (End): this test reruns itself alone in a second runner, which clicks Sair and records at its exit whether the
    ' monitor stopped. Started by mono, the monitor's process is named mono-sgen; here it runs as a process named
    ' ACBrMonitor, as on Windows (a copy of mono under that name).
    <Fact>
    Public Sub SairEncerraOMonitor()
        Dim registro = Dados.Pasta & "sair.log"
        If Environment.GetEnvironmentVariable("NOTAFISCAL_SAIR") = "S" Then
            If Not File.Exists(Dados.Pasta & "ACBrMonitor") Then File.Copy(Process.GetCurrentProcess().MainModule.FileName, Dados.Pasta & "ACBrMonitor")
            Monitor.Iniciar(Dados.Pasta & "ACBrMonitor")
            ComMonitor()
            File.AppendAllText(Dados.Pasta & "estoque.ini", "FecharACBR=S" & vbCrLf)
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                                 File.WriteAllText(registro, If(Monitor.Processo.WaitForExit(5000), "parado", "ativo"))
                                                                 Call New Monitor().Dispose()
                                                             End Sub
            Partes.Controle(Of ToolStrip)(Partes.Formulário(Of Global.NotaFiscal.NotaFiscal)(), "ComboMenu").Items("Sair").PerformClick()
        Else
            Call New Monitor().Dispose()
            File.Delete(registro)
            Dim info As New ProcessStartInfo("mono", """" & Environment.GetCommandLineArgs()(0) & """ NotaFiscalTests.dll -noshadow -method NotaFiscalTests.NotaFiscalTests.SairEncerraOMonitor") With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Dados.Pasta}
            info.EnvironmentVariables("NOTAFISCAL_SAIR") = "S"
            Using p As Process = Process.Start(info)
                p.StandardOutput.ReadToEndAsync()
                If Not p.WaitForExit(120000) Then p.Kill()
            End Using
            Assert.Equal("parado", File.ReadAllText(registro))
        End If
    End Sub

    ' Carta de Correção for two selected notes (FrmCancelar): each note's letter carries the reason typed.
    <Fact>
    Public Sub CartaDeCorrecaoDeDuasNotasPeloCancelar()
        Const Chave2 As String = "35261211222333000181550010000001021000001020"
        Dim g = ComMonitor()
        Fatura("00000102", "100", Chave2)
        File.WriteAllText(Dados.Pasta & "NFE/" & Chave2 & "-nfe.xml", File.ReadAllText(Dados.Pasta & "NFE/" & Chave & "-nfe.xml").Replace(Chave, Chave2).Replace("<nNF>101<", "<nNF>102<"))
        C(Of ToolStrip)(g, "Validar").Items("btProcurar").PerformClick()
        Dim grade = C(Of DataGridView)(g, "DataGridViewProcuraProduto")
        grade.Rows(0).Selected = True
        grade.Rows(1).Selected = True
        Dim carta = Partes.Formulário(Of FrmCancelar)()
        C(Of TextBox)(carta, "txtMotivo").Text = "ALTERAR O ENDERECO DE ENTREGA PARA RUA DOIS"
        carta.Correção()
        Caixas.Esperar()
        For Each nota In {"00000101", "00000102"}
            Assert.Equal("ALTERAR O ENDERECO DE ENTREGA PARA RUA DOIS", Dados.Consultar("nfe01.mdb", "select ocorrencia from ocorrencias where númerodanota=? and tipoevento='CCE'", nota))
        Next
    End Sub

    ' Municípios (FrmIBGE): Alterar changes the town chosen in the grid, not every town of its state.
    <Fact>
    Public Sub MunicipioAlteradoSozinho()
        For Each m In {"3548500 SANTOS", "3550308 SAO PAULO"}
            Dados.Consultar("ibge.mdb", "insert into IBGE (UF, Estado, NomeUF, Munic, NomeMunic) values ('35', 'SP', 'SAO PAULO', ?, ?)", m.Substring(0, 7), m.Substring(8))
        Next
        Dim f = Tela()
        Dim i = Partes.Formulário(Of FrmIBGE)()
        i.Show()
        C(Of ComboBox)(i, "txtestado").Text = "SP"
        C(Of TextBox)(i, "txtNomeMunic").Text = "SANTOS"
        C(Of Button)(i, "Button4").PerformClick()
        Partes.Chamar(i, "dgvData_CellContentClick", Nothing, New DataGridViewCellEventArgs(0, 0))
        C(Of TextBox)(i, "txtNomeMunic").Text = "SANTOS (PORTO)"
        C(Of Button)(i, "Button2").PerformClick()
        Caixas.Esperar()
        Assert.Equal("SANTOS (PORTO)", Dados.Consultar("ibge.mdb", "select NomeMunic from IBGE where Munic='3548500'"))
        Assert.Equal("SAO PAULO", Dados.Consultar("ibge.mdb", "select NomeMunic from IBGE where Munic='3550308'"))
        i.Dispose()
        f.Dispose()
    End Sub
End Class
