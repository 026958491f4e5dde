' Drives the order-entry screen frmTelaPedidos through its buttons, keys and dialogs, then checks
' what it wrote to the company database emp01.mdb, the terminal table Pedido1 in
' /Windows/wped.mdb, the ini file and the generated PDFs. The constructor rebuilds both databases
' and seeds operations, seller 3, customer 10, carrier 9 and products P1 and P2 before each test.
' Tests then add lines with Item or saved orders with Pedido, open the screen with Tela and act
' through Gravar, Tecla or Partes.Chamar. Any dialog the screen opens is handled by the action
' last given to Dialogo, and Dispose rethrows an error raised inside that action.
Imports System.IO
Imports Xunit

''' <summary>
''' The tests share files on disk and shared members of ModuloPedidos and Caixas, so the xUnit
''' collection keeps them from running in parallel.
''' </summary>
<Collection("Serial")>
Public Class PedidosTests
    Implements IDisposable

    Private Const Windows As String = "/Windows/"   ' Kernel32's GetWindowsDirectory (C:\Windows): the terminals' work tables
    ''' <summary>
    ''' The screen opened by Tela, or looked up after login; Dispose releases it, so each test
    ''' leaves no window behind.
    ''' </summary>
    Private f As frmTelaPedidos

    ''' <summary>
    ''' Runs once for the class, before any instance constructor calls Dados.Criar or reads
    ''' Dados.Pasta.
    ''' </summary>
    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>
    ''' Runs before every test, because xUnit builds a new instance for each one, so every test
    ''' starts from the same rows and numbers.
    ''' </summary>
    Public Sub New()
        Dados.Criar()
        Directory.CreateDirectory(Windows)
        ' Deletes every wped* file, including per-terminal copies such as wpedTerminal_02.mdb made
        ' by an earlier test; otherwise the login test would find its file already present and
        ' skip the "Não Encontrado" branch.
        For Each antigo As String In Directory.GetFiles(Windows, "wped*")
            File.Delete(antigo)
        Next
        File.Copy(Dados.Pasta & "wped.mdb", Windows & "wped.mdb")
        ' Clears the terminal name in the shared module, so the screen uses the plain wped.mdb
        ' unless a test picks a terminal.
        Partes.Definir(GetType(ModuloPedidos), "Terminal", "")
        ' Counter seeds: the first saved order is numbered 101 and the first quick customer 51,
        ' which is why later asserts look for número = 101 and codcli = 51.
        E("update status set PedidoVenda=100, codcli=50")
        ' Six operations (1, 2, 4, 5, 7, 9), matching the six combo items asserted when the screen
        ' opens; codes 3, 6 and 8 are added only by the tests that need them.
        For Each operação In {"1,'Venda'", "2,'Orçamento'", "4,'Retira'", "5,'Entrada'", "7,'Troca'", "9,'Transferência'"}
            E("insert into operação (códigooperação, descrOperação) values (" & operação & ")")
        Next
        E("insert into vendedores (código, nome) values (3, 'ANA')")
        E("insert into situação (sit_codigo, sit_descrição) values (1, 'PROMOÇÃO')")
        E("insert into transportadora (código, empresa) values (9, 'RAPIDO')")
        ' Customer 10 has situação 1 (PROMOÇÃO) and, through clitransp, carrier 9; the
        ' customer-choice test expects both to be filled in on the screen.
        E("insert into clientes (codigocliente, razaosocial, situação, cgccpf, rg_inscr, email) values (10, 'ALFA LTDA', 1, '11.222.333/0001-81', 'ISENTO', 'alfa@exemplo.com')")
        E("insert into clitransp (codcli, codtransp) values (10, 9)")
        For Each produto In {"P1", "P2"}
            ' Both products start with estoque_anterior 10 and zero entradas and saídas, so any
            ' later saídas or entradas value is exactly the quantity a save moved.
            E("insert into produtos (estoque_codigo, estoque_descrição, estoque_anterior, entradas, saídas, ncm, estoque_pesoliq) values ('" & produto & "', 'ITEM " & produto & "', 10, 0, 0, '73181500', 0.5)")
        Next
        ' Prepares Caixas to answer the screen's message boxes for the test.
        Caixas.Responder()
    End Sub

    ''' <summary>
    ''' Disposes the screen before rethrowing, so a failed dialog action does not leave the form
    ''' open.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If f IsNot Nothing Then f.Dispose()
        ' Clears the shared field before throwing, so the error fails only the test that caused it
        ' and not the next one.
        Dim erro As Exception = erroNoDiálogo
        erroNoDiálogo = Nothing
        If erro IsNot Nothing Then Throw New Exception("No diálogo: " & erro.Message, erro)
    End Sub

    ''' <summary>
    ''' Runs SQL on the company database; values fill the ? placeholders in order, as in Pedido's
    ''' inserts.
    ''' </summary>
    Private Shared Sub E(sql As String, ParamArray valores() As Object)
        Dados.Consultar("emp01.mdb", sql, valores)
    End Sub

    ''' <summary>
    ''' Same as E but returns the query's result, which the asserts convert with CInt, CDbl or CDec
    ''' as the column needs.
    ''' </summary>
    Private Shared Function Q(sql As String, ParamArray valores() As Object) As Object
        Return Dados.Consultar("emp01.mdb", sql, valores)
    End Function

    ''' <summary>
    ''' Queries the terminal database at its fixed path; it takes no parameters, so its SQL must be
    ''' complete text.
    ''' </summary>
    Private Shared Function W(sql As String) As Object
        Return Dados.Consultar(Windows & "wped.mdb", sql)
    End Function

    ''' <summary>
    ''' Overwrites estoque.ini entirely, with "|" turned into line breaks: "[Pedido]|Terminal=S"
    ''' becomes a section line and a key line. A second call in one test, such as ServidorCep's,
    ''' replaces what an earlier one wrote.
    ''' </summary>
    Private Shared Sub Ini(texto As String)
        File.WriteAllText(Dados.Pasta & "estoque.ini", texto.Replace("|", vbCrLf))
    End Sub

    ''' <summary>
    ''' Adds one line to the terminal order for customer 10 with total = qte × valor: Item("P1", 1,
    ''' 2, 5) gives total 10, which is the "10,00" the screen shows when it opens.
    ''' </summary>
    Private Shared Sub Item(produto As String, lançamento As Integer, qte As Double, valor As Double)
        Dados.Consultar(Windows & "wped.mdb", "insert into Pedido1 (produto, lançamento, descrição, cliente, qte, valor, desconto, total, custo, pagto, status, tabela, faturar, faturado, faltas, pericms, peripi, valicms, valipi) values (?, ?, ?, 10, ?, ?, 0, ?, 1, 0, '0', '1', 0, 0, 0, 0, 0, 0, 0)",
                        produto, lançamento, "ITEM " & produto, qte, valor, qte * valor)
    End Sub

    ''' <summary>A saved order: its header line (lançamento 0) and one line per item.</summary>
    Private Shared Sub Pedido(número As Integer, ParamArray itens() As String)
        ' Header line: product '00000', valor 13, operation 1, status '0' and alert 'LIGAR ANTES',
        ' which the reminder dialog shows when the order is opened by number.
        E("insert into pedidos (número, lançamento, produto, cliente, vendedor, qte, valor, desconto, data, operação, status, nome, alerta) values (?, 0, '00000', 10, 3, 3, 13, 0, ?, 1, '0', 'ALFA LTDA', 'LIGAR ANTES')", número, Today)
        ' Item lines are numbered from 1 (lançamento = i + 1), each with qte 2, valor 5 and nota
        ' fiscal '123'.
        For i As Integer = 0 To itens.Length - 1
            E("insert into pedidos (número, lançamento, produto, descrição, cliente, vendedor, qte, valor, desconto, custo, data, pagto, operação, status, notafiscal) values (?, ?, ?, 'ITEM', 10, 3, 2, 5, 0, 1, ?, 0, 1, '0', '123')", número, i + 1, itens(i), Today)
        Next
    End Sub

    ''' <summary>
    ''' Stores the form in f so Dispose can release it and the helpers below can reach it;
    ''' Caixas.Esperar runs before any control is touched.
    ''' </summary>
    Private Function Tela() As frmTelaPedidos
        f = Partes.Formulário(Of frmTelaPedidos)()
        f.Show()
        Caixas.Esperar()
        Return f
    End Function

    ''' <summary>
    ''' OnKeyDown is called by name through Partes.Chamar, so a key reaches the form's own handler
    ''' directly rather than through a focused control.
    ''' </summary>
    Private Sub Tecla(tecla As Keys)
        Partes.Chamar(f, "OnKeyDown", New KeyEventArgs(tecla))
    End Sub

    ''' <summary>The order on screen: operation, seller and customer, then Gravar.</summary>
    Private Sub Gravar(operação As Integer)
        ' Seller 3 and customer 10 are the constructor's seeded rows, so a save fails only for the
        ' reason a test sets up.
        f.cboxOperacaoTB1.SelectedValue = operação
        f.cboxVendedorTB1.SelectedValue = 3
        f.txtCodClienteTB1.Text = "10"
        f.txtNomeCliTB1.Text = "ALFA LTDA"
        ' PerformClick runs the same handler as a real click; Caixas.Esperar then runs before any
        ' assert reads the database.
        f.btnSalvar.PerformClick()
        Caixas.Esperar()
    End Sub

    ''' <summary>The CEP service's stand-in, which estoque.ini points at: one answer, as the real one gives it.</summary>
    Private Shared Function ServidorCep(endereço As String) As Net.HttpListener
        ' A random port from 18000 to 18999, so a listener that is still closing from an earlier
        ' test is unlikely to hold it.
        Dim porta As Integer = 18000 + New Random().Next(1000)
        Dim servidor As New Net.HttpListener
        servidor.Prefixes.Add("http://localhost:" & porta & "/ws/")
        servidor.Start()
        ' Answers only one request: GetContext is called once, so a second lookup in the same test
        ' gets no reply. Tests call Close on the returned listener when they are done.
        Task.Run(Sub()
                     Dim c = servidor.GetContext()
                     ' The address fragment is wrapped in an <xmlcep> root and sent as UTF-8.
                     Dim xml = Text.Encoding.UTF8.GetBytes("<xmlcep>" & endereço & "</xmlcep>")
                     c.Response.OutputStream.Write(xml, 0, xml.Length)
                     c.Response.Close()
                 End Sub)
        ' The ini keeps only this one key, so a test that also needs other ini keys must not call
        ' ServidorCep.
        Ini("[Sistema]|ServidorViaCep=http://localhost:" & porta & "/ws/")
        Return servidor
    End Function

    ' A dialog's error is kept for the end of the test (thrown in the message loop, it would end the runner).
    Private Shared erroNoDiálogo As Exception

    ''' <summary>
    ''' Only the last call counts, because AoAbrir is replaced rather than added to. A form that is
    ''' not a T is left alone; the main screen is skipped even when T is Form, so Dialogo(Of Form)
    ''' acts on every dialog but never on frmTelaPedidos.
    ''' </summary>
    Private Shared Sub Dialogo(Of T As Form)(ação As Action(Of T))
        Caixas.AoAbrir = Sub(x As Form)
                             If Not TypeOf x Is T OrElse TypeOf x Is frmTelaPedidos Then Return
                             ' Whatever the action does, the dialog is closed afterwards, so a
                             ' modal caller returns and the test can go on to its asserts.
                             Try
                                 ação(DirectCast(x, T))
                             Catch ex As Exception
                                 erroNoDiálogo = ex
                             End Try
                             x.Close()
                         End Sub
    End Sub

    <Fact>
    Public Sub EscolherTerminalExigeSeuArquivoNaPastaDoWindows()
        ' Terminal=S makes the login list terminals; the first click fails because
        ' wpedTerminal_02.mdb has not been copied yet.
        Ini("[Pedido]|Terminal=S")
        Dim login = Partes.Formulário(Of FrmLogin)()
        login.Show()
        Caixas.Esperar()
        login.ListaTerminal.SelectedItem = "Terminal_02"
        Partes.Chamar(login, "Button1_Click")
        Assert.Contains("Terminal_02.mdb Não Encontrado", Caixas.Textos(0))
        ' After the failure the terminal name must still be empty, so the module does not point at
        ' a file that does not exist.
        Assert.Equal("", ModuloPedidos.Terminal)
        ' The terminal file is named "wped" & terminal & ".mdb"; once it exists, the same click
        ' opens the screen on it.
        File.Copy(Windows & "wped.mdb", Windows & "wpedTerminal_02.mdb")
        Partes.Chamar(login, "Button1_Click")
        Caixas.Esperar()
        f = Partes.Formulário(Of frmTelaPedidos)()
        Assert.Equal("Terminal_02", ModuloPedidos.Terminal)
        Assert.True(f.Visible)
        Assert.Contains("wpedTerminal_02.mdb", ModuloPedidos.ConnectionStringWped)
    End Sub

    <Fact>
    Public Sub AbrirTelaCarregaCombosPermissãoEItensDoTerminal()
        ' One line of 2 × 5 gives the 10,00 total; the comma as decimal separator is what the
        ' label is expected to show.
        Item("P1", 1, 2, 5)
        Tela()
        Assert.Equal(6, f.cboxOperacaoTB1.Items.Count)
        Assert.True(ModuloPedidos.PermissãoParaAlterar)
        Assert.Equal(1, f.DataGridviewPedido1.Rows.Count)
        Assert.Equal("10,00", f.lblTotalPedido.Text)
        ' No message box may appear while the screen loads.
        Assert.Empty(Caixas.Textos)
    End Sub

    <Fact>
    Public Sub TeclaF7AbreOLembrete()
        Tela()
        Dim aberto As Boolean
        ' The action only records that the reminder form opened; Dialogo then closes it.
        Dialogo(Of FrmLembrete)(Sub(x) aberto = True)
        Tecla(Keys.F7)
        Assert.True(aberto)
    End Sub

    <Fact>
    Public Sub EnterNoNúmeroAbrePedidoGravadoNoTerminal()
        ' Order 50 has a header and lines for P1 and P2; Enter in the number box loads it into the
        ' terminal.
        Pedido(50, "P1", "P2")
        Tela()
        Dim lembrete As String = Nothing
        Dialogo(Of FrmLembrete)(Sub(x) lembrete = x.txtLembrete.Text)
        f.txtPedNumTB1.Text = "50"
        f.ActiveControl = f.txtPedNumTB1
        Tecla(Keys.Enter)
        ' Only the two item lines reach Pedido1, not the header with lançamento 0.
        Assert.Equal(2, CInt(W("select count(*) from Pedido1")))
        ' The customer code comes back padded to five digits: 10 becomes "00010".
        Assert.Equal("00010", f.txtCodClienteTB1.Text)
        Assert.Equal("ALFA LTDA", f.txtNomeCliTB1.Text)
        ' The header's alert 'LIGAR ANTES' is shown in the reminder when the order is opened.
        Assert.Equal("LIGAR ANTES", lembrete)
    End Sub

    <Fact>
    Public Sub ClienteEscolhidoTrazTabelaDaSituaçãoETransportadora()
        Tela()
        ' F3 opens the customer search; the action selects the first row (customer 10) and
        ' double-clicks it as a user would.
        Dialogo(Of ExplorarClientes)(Sub(x)
                                         x.DataGridViewClientes.Rows(0).Selected = True
                                         Partes.Chamar(x, "DataGridViewClientes_CellDoubleClick", Nothing, New DataGridViewCellEventArgs(0, 0))
                                     End Sub)
        Tecla(Keys.F3)
        Assert.Equal("ALFA LTDA", f.txtNomeCliTB1.Text)
        ' Situação 1 is stored as 'PROMOÇÃO' but the price-table combo shows "Promoção", so the
        ' match depends on the combo's own items rather than on the stored text.
        Assert.Equal("Promoção", f.cboxTabelaTB1.Text)
        ' The carrier comes from the clitransp row that links customer 10 to carrier 9.
        Assert.Equal(9, CInt(f.cboxTransporteTB1.SelectedValue))
    End Sub

    <Fact>
    Public Sub PrimeiroClienteEscolhidoSemSituaçãoCarrega()
        E("insert into clientes (codigocliente, razaosocial) values (11, 'BETA ME')")
        ' Clears the remembered customer situation, so this is the first choice since the screen's
        ' start, with a customer that has no situação.
        Partes.Definir(GetType(ModuloPedidos), "SitCliente", Nothing)   ' no customer picked yet since the start
        Tela()
        Dialogo(Of ExplorarClientes)(Sub(x)
                                         ' Looks up customer 11 by code instead of by position,
                                         ' because the grid's row order is not fixed by this test.
                                         Dim linha = x.DataGridViewClientes.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = 11)
                                         x.DataGridViewClientes.ClearSelection()
                                         linha.Selected = True
                                         Partes.Chamar(x, "DataGridViewClientes_CellDoubleClick", Nothing, New DataGridViewCellEventArgs(0, linha.Index))
                                     End Sub)
        Tecla(Keys.F3)
        Assert.Equal("11", f.txtCodClienteTB1.Text)
        Assert.Equal("BETA ME", f.txtNomeCliTB1.Text)
    End Sub

    <Fact>
    Public Sub ClienteRápidoTomaOPróximoCódigoEOEndereçoDoCep()
        ' The lookup service returns this one address, which the quick-customer form should copy
        ' into the new customer's address row.
        Dim servidor = ServidorCep("<cep>11010-000</cep><logradouro>RUA XV</logradouro><bairro>CENTRO</bairro><localidade>SANTOS</localidade><uf>SP</uf>")
        Tela()
        Dialogo(Of ClientesRápido)(Sub(x)
                                       x.TxtNome.Text = "BETA ME"
                                       x.txtFone.Text = "1133334444"
                                       x.txtCep.Text = "11010000"
                                       ' Enter in the CEP box triggers the lookup before Button1
                                       ' saves the customer.
                                       Partes.Chamar(x, "txtCep_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
                                       Partes.Chamar(x, "Button1_Click")
                                   End Sub)
        Tecla(Keys.F8)
        servidor.Close()
        ' The codcli counter was 50, so the new customer gets code 51, and its phone and address
        ' rows use the same code.
        Assert.Equal("BETA ME", Q("select razaosocial from clientes where codigocliente = 51"))
        Assert.Equal("1133334444", Q("select telefone from telefones where codcli = 51"))
        Assert.Equal("SANTOS", Q("select cidade from enderecos where codcli = 51"))
        Assert.Equal("RUA XV", Q("select rua from enderecos where codcli = 51"))
        Assert.Equal("51", f.txtCodClienteTB1.Text)
    End Sub

    <Fact>
    Public Sub ExcluirItemTiraALinhaDoTerminal()
        Item("P1", 1, 2, 5)
        Item("P2", 2, 1, 3)
        Tela()
        ' Selects the second line (P2) before the delete handler runs; that line is the one
        ' removed.
        f.DataGridviewPedido1.CurrentCell = f.DataGridviewPedido1.Rows(1).Cells(0)
        Partes.Chamar(f, "ExcluirItem_Click")
        Assert.Equal("P1", W("select produto from Pedido1"))
        Assert.Equal(1, CInt(W("select count(*) from Pedido1")))
        ' Only P1's line is left, with quantity 2, and the label shows that 2.
        Assert.Equal("2,00", f.lblTotalItens.Text)
        ' The deletion is written to the log file along with the product code.
        Assert.Contains("P2 excluido", File.ReadAllText(Dados.Pasta & "LOGwalleg.dat"))
    End Sub

    <Fact>
    Public Sub GravarVendaNumeraOPedidoEBaixaOEstoque()
        ' With BaixarEstoquePedido=S a sale reduces stock; without it, the saídas check below
        ' would see 0.
        Ini("[Sistema]|BaixarEstoquePedido=S")
        Item("P1", 1, 2, 5)
        Item("P2", 2, 1, 3)
        Tela()
        Gravar(1)
        ' The counter goes from 100 to 101, and the order is written under that number: a header
        ' and two lines, three rows.
        Assert.Equal(101, CInt(Q("select PedidoVenda from status")))
        Assert.Equal(3, CInt(Q("select count(*) from pedidos where número = 101")))
        ' The header's valor is the sum of the lines: 2 × 5 + 1 × 3 = 13.
        Assert.Equal(13D, CDec(Q("select valor from pedidos where número = 101 and lançamento = 0")))
        Assert.Equal(1, CInt(Q("select operação from pedidos where número = 101 and lançamento = 2")))
        Assert.Equal(2.0, CDbl(Q("select saídas from produtos where estoque_codigo = 'P1'")))
        ' Status '1' on the header marks the order as saved; afterwards the terminal table is
        ' emptied.
        Assert.Equal("1", Q("select status from pedidos where número = 101 and lançamento = 0"))
        Assert.Equal(0, CInt(W("select count(*) from Pedido1")))
    End Sub

    <Fact>
    Public Sub OrçamentoGravaOrçamentoEItensSemMexerNoEstoque()
        Item("P1", 1, 2, 5)
        Tela()
        ' Operation 2 writes to orçamentos and orça_itens instead of pedidos; the first quote gets
        ' number 1 and stock stays as it was.
        Gravar(2)
        Assert.Equal(10, CInt(Q("select cliente from orçamentos where número = 1")))
        Assert.Equal(2.0, CDbl(Q("select qte from orça_itens where número = 1 and produto = 'P1'")))
        Assert.Equal(0, CInt(Q("select count(*) from pedidos")))
        Assert.Equal(0.0, CDbl(Q("select saídas from produtos where estoque_codigo = 'P1'")))
    End Sub

    <Fact>
    Public Sub EntradaSomaAoEstoqueComAjuste()
        ' An entry of 3 units raises entradas by 3 and writes an ajuste row with the same
        ' quantity.
        Item("P1", 1, 3, 5)
        Tela()
        Gravar(5)
        Assert.Equal(3.0, CDbl(Q("select entradas from produtos where estoque_codigo = 'P1'")))
        Assert.Equal(3.0, CDbl(Q("select qte from ajuste where código = 'P1'")))
        Assert.Equal(5, CInt(Q("select operação from pedidos where número = 101 and lançamento = 0")))
    End Sub

    <Fact>
    Public Sub GravarSemPermissãoNãoGrava()
        Item("P1", 1, 2, 5)
        ' Removing alteração for function 15 makes PermissãoParaAlterar false, so the save stops
        ' with a message and writes nothing.
        E("update permissao set alteracao = false where idfuncao = 15")
        Tela()
        Gravar(1)
        Assert.Contains("Usuário Não tem Permissão Para alterar.", Caixas.Textos)
        Assert.Equal(0, CInt(Q("select count(*) from pedidos")))
    End Sub

    <Fact>
    Public Sub TrocaDevolveOEstoqueDoPedidoAnteriorEGravaNoMesmoNúmero()
        ' Order 60 sold P1 × 2 and saídas is set to match, as if that sale had already reduced
        ' stock.
        Pedido(60, "P1")
        E("update produtos set saídas = 2 where estoque_codigo = 'P1'")
        Item("P2", 1, 1, 10)
        Tela()
        ' With operation 7, the typed number is the order being exchanged, and the new lines are
        ' saved under that same number.
        f.txtPedNumTB1.Text = "60"
        Gravar(7)
        Assert.Equal(0.0, CDbl(Q("select saídas from produtos where estoque_codigo = 'P1'")))
        Assert.Equal(-2.0, CDbl(Q("select qte from movimento where codpro = 'P1'")))
        Assert.Equal("P2", Q("select produto from pedidos where número = 60 and lançamento = 1"))
        Assert.Equal(2, CInt(Q("select count(*) from pedidos where número = 60")))
    End Sub

    <Fact>
    Public Sub TrocaMaiorQueOPedidoAnteriorÉRecusada()
        Pedido(60, "P1")
        ' P2 × 2 × 10 = 20 is above both 13 and 10, so the exchange is refused and order 60 keeps
        ' P1.
        Item("P2", 1, 2, 10)
        Tela()
        f.txtPedNumTB1.Text = "60"
        Gravar(7)
        Assert.Contains(Caixas.Textos, Function(t) t.Contains("Não Pode Ser Maior Que Pedido Anterior"))
        Assert.Equal("P1", Q("select produto from pedidos where número = 60 and lançamento = 1"))
    End Sub

    <Fact>
    Public Sub RetiraGravaRetiradaMovimentoEEstoque()
        ' A pickup writes one retirada row per line, keyed by the order number as text ('101'),
        ' plus one movimento row per line, and reduces stock.
        Item("P1", 1, 2, 5)
        Item("P2", 2, 1, 3)
        Tela()
        Gravar(4)
        Assert.Equal(2, CInt(Q("select count(*) from retirada where pedido = '101'")))
        Assert.Equal(2.0, CDbl(Q("select qte from retirada where produto = 'P1'")))
        Assert.Equal(4, CInt(Q("select operação from pedidos where número = 101 and lançamento = 0")))
        Assert.Equal(2, CInt(Q("select count(*) from movimento where numdoc = '101'")))
        Assert.Equal(1.0, CDbl(Q("select saídas from produtos where estoque_codigo = 'P2'")))
    End Sub

    <Fact>
    Public Sub RetiraParaConsumidorÉRecusada()
        Item("P1", 1, 2, 5)
        Tela()
        ' The fields are set by hand, without Gravar, so the customer name can be "Consumidor",
        ' which a pickup does not accept.
        f.cboxOperacaoTB1.SelectedValue = 4
        f.cboxVendedorTB1.SelectedValue = 3
        f.txtNomeCliTB1.Text = "Consumidor"
        f.btnSalvar.PerformClick()
        Assert.Contains("Cliente Invalido!", Caixas.Textos)
        Assert.Equal(0, CInt(Q("select count(*) from pedidos")))
    End Sub

    <Fact>
    Public Sub PedidoAbertoGravadoComoRetiraGravaRetirada()
        Pedido(50, "P1", "P2")   ' its lines with no volume, as 049's Gerar Pedido and 062's grouping write them
        Tela()
        ' The action does nothing, so the reminder for order 50 is simply closed when it opens.
        Dialogo(Of FrmLembrete)(Sub(x) Return)
        f.txtPedNumTB1.Text = "50"
        f.ActiveControl = f.txtPedNumTB1
        Tecla(Keys.Enter)
        Gravar(4)
        ' Saving the opened order as a pickup rewrites it under its own number 50: three rows and
        ' operation 4 on the header.
        Assert.Equal(3, CInt(Q("select count(*) from pedidos where número = 50")))
        Assert.Equal(4, CInt(Q("select operação from pedidos where número = 50 and lançamento = 0")))
        Assert.Equal(2, CInt(Q("select count(*) from retirada where pedido = '50'")))
        ' The pickup quantity is the order line's 2, taken from the lines that came into the
        ' terminal.
        Assert.Equal(2.0, CDbl(Q("select qte from retirada where pedido = '50' and produto = 'P2'")))
    End Sub

    <Fact>
    Public Sub TransferênciaLevaOEstoqueParaAFilial()
        ' Branch 2 points at the database emp02, which is a copy of emp01, so it has the same
        ' products and a transfer can find P1 there.
        Dados.Consultar("empresa.mdb", "insert into empresa (código, Empresa, fantasia, TipoBcoDados, NomeDoBanco, Servidor, ativo) values ('2', 'FILIAL LTDA', 'FILIAL', 'SQL', 'emp02', 'servidor', 'S')")
        File.Copy(Dados.Pasta & "emp01.mdb", Dados.Pasta & "emp02.mdb", True)
        Item("P1", 1, 2, 5)
        Tela()
        ' The transfer dialog picks branch 2 before Gravar(9) runs; the branch's stock goes up by
        ' 2 and the local stock goes down by 2.
        Dialogo(Of FrmTransferirEstoque)(Sub(x)
                                             x.ComboFilial.SelectedValue = "2"
                                             Partes.Chamar(x, "Button1_Click")
                                         End Sub)
        Gravar(9)
        Assert.Equal(2.0, CDbl(Dados.Consultar("emp02.mdb", "select entradas from produtos where estoque_codigo = 'P1'")))
        Assert.Equal(2.0, CDbl(Q("select saídas from produtos where estoque_codigo = 'P1'")))
        ' The ajuste row records the stock before the move: the seeded estoque_anterior of 10.
        Assert.Equal(10.0, CDbl(Q("select anterior from ajuste where código = 'P1'")))
    End Sub

    <Fact>
    Public Sub TransferênciaParaFilialComChavesNoNomeTermina()
        ' The branch name contains braces; the transfer has to finish and the name has to reach
        ' the log exactly as stored.
        Dados.Consultar("empresa.mdb", "insert into empresa (código, Empresa, fantasia, TipoBcoDados, NomeDoBanco, Servidor, ativo) values ('2', 'LOJA {CENTRO} LTDA', 'FILIAL', 'SQL', 'emp02', 'servidor', 'S')")
        File.Copy(Dados.Pasta & "emp01.mdb", Dados.Pasta & "emp02.mdb", True)
        Item("P1", 1, 2, 5)
        Tela()
        Dialogo(Of FrmTransferirEstoque)(Sub(x)
                                             x.ComboFilial.SelectedValue = "2"
                                             Partes.Chamar(x, "Button1_Click")
                                         End Sub)
        Gravar(9)
        Assert.Equal(2.0, CDbl(Dados.Consultar("emp02.mdb", "select entradas from produtos where estoque_codigo = 'P1'")))
        ' The log line also names the product moved, P1.
        Assert.Contains("Filial: LOJA {CENTRO} LTDA - Transferência Estoque realizada - Produto. P1", File.ReadAllText(Dados.Pasta & "LOGWALLEG.dat"))
    End Sub

    <Fact>
    Public Sub TransferênciaLevaSóOsItensSemOCabeçalho()
        Dados.Consultar("empresa.mdb", "insert into empresa (código, Empresa, fantasia, TipoBcoDados, NomeDoBanco, Servidor, ativo) values ('2', 'FILIAL LTDA', 'FILIAL', 'SQL', 'emp02', 'servidor', 'S')")
        File.Copy(Dados.Pasta & "emp01.mdb", Dados.Pasta & "emp02.mdb", True)
        Item("P1", 1, 2, 5)
        Tela()
        Dialogo(Of FrmTransferirEstoque)(Sub(x)
                                             x.ComboFilial.SelectedValue = "2"
                                             Partes.Chamar(x, "Button1_Click")
                                         End Sub)
        Gravar(9)
        ' One item line gives one ajuste row on each side; the header does not add a row.
        Assert.Equal(1, CInt(Dados.Consultar("emp02.mdb", "select count(*) from ajuste")))
        Assert.Equal(1, CInt(Q("select count(*) from ajuste")))
    End Sub

    <Fact>
    Public Sub TransferênciaDeProdutoAusenteNaFilialNãoBaixaOEstoque()
        Dados.Consultar("empresa.mdb", "insert into empresa (código, Empresa, fantasia, TipoBcoDados, NomeDoBanco, Servidor, ativo) values ('2', 'FILIAL LTDA', 'FILIAL', 'SQL', 'emp02', 'servidor', 'S')")
        File.Copy(Dados.Pasta & "emp01.mdb", Dados.Pasta & "emp02.mdb", True)
        ' P1 is removed from the branch, so the transfer has nowhere to add it.
        Dados.Consultar("emp02.mdb", "delete from produtos where estoque_codigo = 'P1'")
        Item("P1", 1, 2, 5)
        Tela()
        Dialogo(Of FrmTransferirEstoque)(Sub(x)
                                             x.ComboFilial.SelectedValue = "2"
                                             Partes.Chamar(x, "Button1_Click")
                                         End Sub)
        Gravar(9)
        ' When the branch lacks the product, neither side changes: no local saída and no ajuste
        ' row in either database.
        Assert.Equal(0.0, CDbl(Q("select saídas from produtos where estoque_codigo = 'P1'")))
        Assert.Equal(0, CInt(Q("select count(*) from ajuste")))
        Assert.Equal(0, CInt(Dados.Consultar("emp02.mdb", "select count(*) from ajuste")))
    End Sub

    <Fact>
    Public Sub FaturarParteDoItemDeixaORestoNumaNovaLinha()
        Item("P1", 1, 3, 5)
        Tela()
        Dialogo(Of FrmFaturarParcial)(Sub(x)
                                          x.TxtFaturar.Text = "1"
                                          Partes.Chamar(x, "Button1_Click")
                                      End Sub)
        Partes.Chamar(f, "FaturarItem_Click")
        Assert.Equal(1.0, CDbl(W("select qte from Pedido1 where lançamento = 1")))
        Assert.Equal(1.0, CDbl(W("select faturar from Pedido1 where lançamento = 1")))
        Assert.Equal(2.0, CDbl(W("select faltas from Pedido1 where lançamento = 2")))
    End Sub

    <Fact>
    Public Sub FaturarComVírgulaAcimaDaQuantidadeÉRecusado()
        Item("P1", 1, 3, 5)
        Tela()
        Dialogo(Of FrmFaturarParcial)(Sub(x)
                                          ' "3,5" uses the comma as decimal separator and is above
                                          ' the line's 3 units, so it is refused and the line
                                          ' stays at 3.
                                          x.TxtFaturar.Text = "3,5"
                                          Partes.Chamar(x, "Button1_Click")
                                      End Sub)
        Partes.Chamar(f, "FaturarItem_Click")
        Assert.Contains("Quantidade a Faturar Inválida.", Caixas.Textos)
        Assert.Equal(3.0, CDbl(W("select qte from Pedido1 where lançamento = 1")))
    End Sub

    <Fact>
    Public Sub FreteGravaVolumesELançaALinhaDeFrete()
        Tela()
        ' Two volumes of 10 × 20 × 30 and 2 kg are added with Button6, then a freight value of
        ' 25,50 is confirmed with Button2.
        Dialogo(Of CalcularFrete)(Sub(x)
                                      x.txtQtdeVolumes.Text = "2"
                                      x.txtAltura.Text = "10"
                                      x.txtLargura.Text = "20"
                                      x.txtComprimento.Text = "30"
                                      x.txtPeso.Text = "2"
                                      Partes.Chamar(x, "Button6_Click_2")
                                      x.TxtValorDoFrete.Text = "25,50"
                                      Partes.Chamar(x, "Button2_Click")
                                  End Sub)
        Partes.Chamar(f, "BtnCalcularFrete_Click")
        ' No order number was typed, so the volumes are saved under order number 0.
        Assert.Equal(2, CInt(Q("select count(*) from pedidosVolume where número = 0")))
        Assert.Equal(20.0, CDbl(Q("select largura from pedidosVolume where volumes = 2")))
        Assert.Equal(2.0, CDbl(Q("select pesototal from pedidosVolume where volumes = 2")))
        ' The freight is added to the terminal as a line described 'FRETE(MP)' with value 25,50.
        Assert.Equal(25.5D, CDec(W("select valor from Pedido1 where descrição = 'FRETE(MP)'")))
    End Sub

    <Fact>
    Public Sub FreteExcluiTodosOsVolumesSelecionados()
        Tela()
        Dialogo(Of CalcularFrete)(Sub(x)
                                      x.txtQtdeVolumes.Text = "2"
                                      x.txtAltura.Text = "10"
                                      x.txtLargura.Text = "20"
                                      x.txtComprimento.Text = "30"
                                      x.txtPeso.Text = "2"
                                      Partes.Chamar(x, "Button6_Click_2")
                                      ' Selects every volume row, so Button8 has to delete all of
                                      ' them and not only the current one.
                                      x.DataGridVolumes.SelectAll()
                                      Partes.Chamar(x, "Button8_Click_1")
                                  End Sub)
        Partes.Chamar(f, "BtnCalcularFrete_Click")
        Assert.Equal(0, CInt(Q("select count(*) from pedidosVolume")))
    End Sub

    <Fact>
    Public Sub FreteCepDigitadoComHífenFicaComoFoiDigitado()
        ' The address row for customer 0 exists, so the CEP lookup has a row to update.
        E("insert into enderecos (codcli, codigo) values (0, 1)")
        Dim servidor = ServidorCep("<cep>30130-000</cep><localidade>Belo Horizonte</localidade><uf>MG</uf>")
        Dim cep As String = Nothing
        Tela()
        Dialogo(Of CalcularFrete)(Sub(x)
                                      x.txtCep.Text = "30130-000"
                                      Partes.Chamar(x, "txtCep_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
                                      cep = x.txtCep.Text
                                  End Sub)
        Partes.Chamar(f, "BtnCalcularFrete_Click")
        servidor.Close()
        ' After the lookup on Enter, the CEP box still shows the hyphen exactly as it was typed.
        Assert.Equal("30130-000", cep)
    End Sub

    <Fact>
    Public Sub TeclaF6RecebePagamentoDoPedido()
        Tela()
        f.txtPedNumTB1.Text = "50"
        ' The total is set by hand, so the payment dialog opens with 100,00 as the balance to pay.
        f.lblTotalPedido.Text = "100,00"
        Dim saldo As String = Nothing
        Dialogo(Of FrmPedidosPagos)(Sub(x)
                                        saldo = x.txtSaldoAPagar.Text
                                        x.txtPagamento.Text = "40"
                                        x.txtDataPagamento.Text = Today.ToShortDateString
                                        x.TxtDocumento.Text = "D1"
                                        Partes.Chamar(x, "Button1_Click")
                                    End Sub)
        ' F6 opens the payment dialog; the 40 paid is recorded for order 50, and the screen is
        ' enabled again when the dialog closes.
        Tecla(Keys.F6)
        Assert.Equal("100,00", saldo)
        Assert.Equal(40D, CDec(Q("select sum(valor) from PedidosPagos where número = 50")))
        Assert.True(f.Enabled)
        Partes.Formulário(Of FrmPedidosPagos)().Dispose()   ' closed, it stays in My.Forms, owned by f
    End Sub

    <Fact>
    Public Sub RastreioMostraAsOcorrênciasDaNota()
        ' The tracking database holds one event for nota fiscal '123'; the terminal line is given
        ' that nota so the status form lists it.
        Dados.Consultar("pedidoslatam.mdb", "insert into ocorrências (Data, Hora, NotaFiscal, CodOcorrência, DescriçãoOcorrência, Frete) values (?, '10:00', '123', '01', 'ENTREGUE', 12.5)", Today)
        Item("P1", 1, 2, 5)
        Dados.Consultar(Windows & "wped.mdb", "update Pedido1 set notafiscal = '123'")
        Tela()
        Dim linhas As Integer
        Dialogo(Of FrmStatusPedido)(Sub(x)
                                        x.ComboNotaFiscal.SelectedIndex = 0
                                        ' The grid's blank new-row line is left out of the count.
                                        linhas = x.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
                                    End Sub)
        Partes.Chamar(f, "Welranex_Click")
        Assert.Equal(1, linhas)
    End Sub

    <Fact>
    Public Sub ProcurarPedidoMostraOHistóricoDeStatus()
        Pedido(50, "P1")
        E("insert into pedidosstatus (número, datastatus, codigo, status, obs) values (50, ?, '1', 'SEPARADO', 'ok')", Today)
        Tela()
        Dim linhas As Integer
        ' Dialogo(Of Form) handles two forms: on the search form it clicks the status button,
        ' which opens LogStatus, and there it counts the rows. Both are closed after their action.
        Dialogo(Of Form)(Sub(x)
                             If TypeOf x Is frmProcurarPedido Then Partes.Chamar(x, "BtnStatus_Click")
                             If TypeOf x Is LogStatus Then linhas = DirectCast(x, LogStatus).DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
                         End Sub)
        Partes.Chamar(f, "ProcurarPedidos_Click")
        Assert.Equal(1, linhas)
    End Sub

    <Fact>
    Public Sub ConfiguraçãoDeEmailGravaNoIni()
        Tela()
        Dialogo(Of FrmConfiguraçãoEmail)(Sub(x)
                                             ' The action fills e-mail, password and SSL, then
                                             ' saves them to the ini file.
                                             x.TxtEmail.Text = "loja@exemplo.com"
                                             x.TxtSenha.Text = "abc"
                                             x.CheckSSL.Checked = True
                                             Partes.Chamar(x, "Button1_Click")
                                         End Sub)
        Partes.Chamar(f, "configuração_Click")
        Assert.Equal("loja@exemplo.com", ModuloPedidos.Fu_le_Meuini("pedido", "email", 100))
        Assert.Equal("S", ModuloPedidos.Fu_le_Meuini("pedido", "SSL", 3))
        ' The password is stored in coded form; passing the stored text through CripSenha gives
        ' back "abc".
        Assert.Equal("abc", ModuloPedidos.CripSenha(ModuloPedidos.Fu_le_Meuini("pedido", "senha", 100)))
    End Sub

    <Fact>
    Public Sub CupomImprimeEMarcaOPedidoImpresso()
        ' ImprimirTexto=S selects text printing; after printing, the order's header is marked
        ' impresso = "1".
        Ini("[Pedido]|ImprimirTexto=S")
        Pedido(50, "P1")
        Tela()
        f.txtPedNumTB1.Text = "50"
        Partes.Chamar(f, "cmdImprimirCupom_Click")
        Assert.Equal("1", Q("select impresso from pedidos where número = 50 and lançamento = 0"))
    End Sub

    <Fact>
    Public Sub CupomDoOrçamentoImprimeSeusItens()
        Ini("[Pedido]|ImprimirTexto=S")
        ' Quote 7 has only an item row, which is enough for the receipt: no message appears.
        ' Number 8 has none and gives exactly one message.
        E("insert into orça_itens (número, lançamento, produto, descricao, qte, valor, descto) values (7, 1, 'P1', 'ITEM P1', 2, 5, 0)")
        Tela()
        f.cboxOperacaoTB1.SelectedValue = 2
        f.txtPedNumTB1.Text = "7"
        Partes.Chamar(f, "cmdImprimirCupom_Click")
        Assert.Empty(Caixas.Textos)
        f.txtPedNumTB1.Text = "8"
        Partes.Chamar(f, "cmdImprimirCupom_Click")
        Assert.Equal({"Orçamento não encontrado."}, Caixas.Textos)
    End Sub

    <Fact>
    Public Sub A4GeraOPdfDoPedido()
        Pedido(50, "P1")
        Item("P1", 1, 2, 5)
        ' The PDF is named after the machine and deleted first, so its existence afterwards shows
        ' this run wrote it.
        Dim pdf As String = Dados.Pasta & "pedidos-" & Environment.MachineName & ".pdf"
        File.Delete(pdf)
        Tela()
        f.txtPedNumTB1.Text = "50"
        Partes.Chamar(f, "cmdImprimirA4_Click")
        Assert.True(File.Exists(pdf))
    End Sub

    <Fact>
    Public Sub A4DoOrçamentoGeraOPdf()
        ' The company's address fields are filled so the quote's A4 header has data to print.
        Dados.Consultar("empresa.mdb", "update empresa set endereço = 'RUA A', numero = '1', bairro = 'CENTRO', cidade = 'SAO PAULO', estado = 'SP', cep = '01001000', fone = '1133334444'")
        E("insert into orçamentos (número, data, cliente, vendedor, obs, anotação3, prazo) values (7, ?, 10, 3, '', '', '5 DIAS')", Today)
        E("insert into orça_itens (número, lançamento, produto, descricao, qte, valor, descto) values (7, 1, 'P1', 'ITEM P1', 2, 5, 1)")
        Item("P1", 1, 2, 5)
        Tela()
        f.cboxOperacaoTB1.SelectedValue = 2
        f.txtPedNumTB1.Text = "7"
        Partes.Chamar(f, "cmdImprimirA4_Click")
        Assert.Empty(Caixas.Textos)
        ' Exactly one PDF whose name starts with the quote number may be written.
        Assert.Single(Directory.GetFiles(Dados.Pasta, "orçamento-7*.pdf"))
    End Sub

    <Fact>
    Public Sub RelatórioDoPeríodoGeraOPdf()
        Pedido(50, "P1")
        Dim pdf As String = Dados.Pasta & "pedidos-" & Environment.MachineName & ".pdf"
        File.Delete(pdf)
        Tela()
        Dialogo(Of FrmRelatóriosPedidos)(Sub(x)
                                             ' The period from yesterday to tomorrow includes
                                             ' order 50, dated today.
                                             x.CheckPeríodo.Checked = True
                                             x.PeríodoInicial.Value = Today.AddDays(-1)
                                             x.PeríodoFinal.Value = Today.AddDays(1)
                                             Partes.Chamar(x, "BtnImprimir_Click")
                                         End Sub)
        Partes.Chamar(f, "Relatórios_Click")
        Assert.True(File.Exists(pdf))
        ' The report also writes a barcode image for order 50 under tmp.
        Assert.True(File.Exists(Dados.Pasta & "tmp/pedidosBARRAS50.JPG"))
    End Sub

    <Fact>
    Public Sub LimparEsvaziaOTerminalESairFecha()
        Item("P1", 1, 2, 5)
        Tela()
        f.txtPedNumTB1.Text = "50"
        ' Clear empties the terminal table and the number box; Exit then hides the screen.
        f.btnLimpar.PerformClick()
        Assert.Equal(0, CInt(W("select count(*) from Pedido1")))
        Assert.Equal("", f.txtPedNumTB1.Text)
        f.btnSair.PerformClick()
        Assert.False(f.Visible)
    End Sub

    <Fact>
    Public Sub NotaGravaSemBaixarEstoqueEPresenteBaixa()
        Ini("[Sistema]|BaixarEstoquePedido=S")
        ' Operations 3 and 6 exist only in this test, so the screen's combo gets eight entries
        ' here.
        E("insert into operação (códigooperação, descrOperação) values (3, 'Nota')")
        E("insert into operação (códigooperação, descrOperação) values (6, 'Presente')")
        Item("P1", 1, 2, 5)
        Tela()
        f.cboxOperacaoTB1.SelectedValue = 3
        f.cboxVendedorTB1.SelectedValue = 3
        ' F10 saves without Gravar: order 101 has a header and one line, but stock stays at 0 even
        ' with BaixarEstoquePedido=S.
        Tecla(Keys.F10)
        Assert.Equal(2, CInt(Q("select count(*) from pedidos where número = 101")))
        Assert.Equal(0.0, CDbl(Q("select saídas from produtos where estoque_codigo = 'P1'")))
        ' After the first save the terminal is empty, so a new line is added and AtualizaTela_TB1
        ' shows it before the second save.
        Item("P1", 1, 2, 5)
        f.AtualizaTela_TB1()
        Gravar(6)
        ' The second order takes the next number, 102, and operation 6 reduces P1's stock by 2.
        Assert.Equal(6, CInt(Q("select operação from pedidos where número = 102 and lançamento = 0")))
        Assert.Equal(2.0, CDbl(Q("select saídas from produtos where estoque_codigo = 'P1'")))
    End Sub

    <Fact>
    Public Sub ConferênciaRegravaOPedidoAbertoNoMesmoNúmero()
        ' Operation 8 is added here; saving the opened order 50 with it asks whether to update,
        ' and the answer lets it through.
        E("insert into operação (códigooperação, descrOperação) values (8, 'Conferência')")
        Pedido(50, "P1", "P2")
        Tela()
        Dialogo(Of FrmLembrete)(Sub(x) Return)
        f.txtPedNumTB1.Text = "50"
        f.ActiveControl = f.txtPedNumTB1
        Tecla(Keys.Enter)
        f.cboxOperacaoTB1.SelectedValue = 8
        f.btnSalvar.PerformClick()
        Assert.Contains("Pedido 50 já existe, deseja atualizar?", Caixas.Textos)
        ' Order 50 is rewritten in place with three rows and operation 8 on its lines, and P2's
        ' stock is not touched.
        Assert.Equal(3, CInt(Q("select count(*) from pedidos where número = 50")))
        Assert.Equal(8, CInt(Q("select operação from pedidos where número = 50 and lançamento = 2")))
        Assert.Equal(0.0, CDbl(Q("select saídas from produtos where estoque_codigo = 'P2'")))
    End Sub

    <Fact>
    Public Sub CancelarItemMarcaALinhaComOMotivo()
        Item("P1", 1, 3, 5)
        Tela()
        Dialogo(Of FrmFaturarParcial)(Sub(x)
                                          ' CheckBox1 switches the dialog to cancelling; the
                                          ' reason is stored on the line, and no quantity is left
                                          ' as faltas.
                                          x.CheckBox1.Checked = True
                                          x.TxtObsCancelar.Text = "DESISTIU"
                                          Partes.Chamar(x, "Button1_Click")
                                      End Sub)
        Partes.Chamar(f, "FaturarItem_Click")
        Assert.Contains("Item Cancelado.", Caixas.Textos)
        Assert.True(CBool(W("select cancelado from Pedido1 where lançamento = 1")))
        Assert.Equal("DESISTIU", W("select canceladoobs from Pedido1"))
        Assert.Equal(0.0, CDbl(W("select faltas from Pedido1")))
    End Sub

    ''' <summary>Sedex prices to Belo Horizonte; on Calcular, one volume of 2,5 kg, then the first quote on offer.</summary>
    Private Function Fretes(cotação As Action(Of CalcularFrete)) As List(Of String)
        ' Seeds the state MG, Belo Horizonte as a capital for the Sedex table, and a price of 25
        ' for 2001 to 3000 g, so 2,5 kg (2500 g) falls in that band.
        E("insert into estados (sigla, estado, icms) values ('MG', 'MINAS GERAIS', 12)")
        Dados.Consultar("Transporte.mdb", "insert into Municípios (Estado, Município, Sedex, [Sedex-Prazo]) values ('MG', 'BELO HORIZONTE', 'Capital', '2')")
        Dados.Consultar("Transporte.mdb", "insert into Sedex (Pesode, Pesoaté, [MG-Capital]) values (2001, 3000, 25)")
        Dim ofertas As New List(Of String)
        ' The quote callback runs first, then one 10 × 10 × 10 volume of 2,5 kg is added and
        ' Calcular is pressed. On the offer form every row is recorded as "service|price" and the
        ' first one is chosen.
        Dialogo(Of Form)(Sub(x)
                             If TypeOf x Is CalcularFrete Then
                                 Dim c = DirectCast(x, CalcularFrete)
                                 cotação(c)
                                 c.txtQtdeVolumes.Text = "1"
                                 c.txtAltura.Text = "10"
                                 c.txtLargura.Text = "10"
                                 c.txtComprimento.Text = "10"
                                 c.txtPeso.Text = "2,5"
                                 Partes.Chamar(c, "Button6_Click_2")
                                 Partes.Chamar(c, "Button1_Click")
                             ElseIf TypeOf x Is FrmSelecionaFrete Then
                                 Dim grade = DirectCast(x, FrmSelecionaFrete).DataGridViewSelecionarFrete
                                 For Each linha As DataGridViewRow In grade.Rows
                                     ofertas.Add(linha.Cells(0).Value & "|" & linha.Cells(1).Value)
                                 Next
                                 grade.Rows(0).Selected = True
                                 Partes.Chamar(x, "Button1_Click")
                             End If
                         End Sub)
        Partes.Chamar(f, "BtnCalcularFrete_Click")
        Return ofertas
    End Function

    <Fact>
    Public Sub CalcularCotaOFreteDoPedidoEOLançaNoTerminal()
        Pedido(50, "P1")
        ' faturar 2 on every row of order 50 gives the order quantities to bill, which the quote
        ' reads when no CEP is typed.
        E("update pedidos set faturar = 2 where número = 50")
        E("insert into enderecos (codcli, codigo, cidade, estado) values (10, 1, 'Belo Horizonte', 'MG')")
        Tela()
        f.txtPedNumTB1.Text = "50"
        ' 2,5 kg in the 2001-3000 g band of Sedex for a capital of MG, plus 50%.
        Assert.Equal({"Sedex|37,50"}, Fretes(Sub(c) c.txtCep.Text = ""))   ' no CEP: the order's own address and goods
        ' The chosen quote is added to the terminal as a line with product '01000' and value 37,50
        ' (25 plus 50%).
        Assert.Equal(37.5D, CDec(W("select valor from Pedido1 where produto = '01000'")))
    End Sub

    <Fact>
    Public Sub CalcularSemPedidoCotaOCepEOValorDigitados()
        ' The quote's placeholders: customer 0, its address and order 0.
        E("insert into clientes (codigocliente, razaosocial) values (0, 'COTAÇÃO')")
        E("insert into enderecos (codcli, codigo) values (0, 1)")
        ' Order 0 gives the screen an order to read when no order number was typed.
        E("insert into pedidos (número, lançamento, produto, cliente, qte, valor) values (0, 0, '00000', 0, 1, 0)")
        Dim servidor = ServidorCep("<cep>30130-000</cep><localidade>Belo Horizonte</localidade><uf>MG</uf>")
        Tela()
        Dim ofertas = Fretes(Sub(c)
                                 c.txtCep.Text = "30130000"
                                 Partes.Chamar(c, "txtCep_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
                                 c.txtValorPedido.Text = "100"
                             End Sub)
        servidor.Close()
        ' The CEP lookup writes state and city into customer 0's address row; & joins the two
        ' fields in the query.
        Assert.Equal("MG|Belo Horizonte", Q("select estado & '|' & cidade from enderecos where codcli = 0"))
        ' The same band with the smaller margin of a typed value (30%).
        Assert.Equal({"Sedex|32,50"}, ofertas)
    End Sub

    <Fact>
    Public Sub AlterarValorReajustaATabelaDaTNT()
        ' One price row whose destination columns are 30, 90, 45 and 18.
        Dados.Consultar("Transporte.mdb", "insert into TNT (ordem, cidadeOrigem, Pesode, Pesoaté, [SP - Interior], [RJ - Interior], [MG - BELO HORIZONTE], [MG - Interior]) values (1, 'SAO PAULO', 0, 20, 30, 90, 45, 18)")
        Tela()
        Dialogo(Of Form)(Sub(x)
                             If TypeOf x Is CalcularFrete Then
                                 Partes.Chamar(x, "BtAlterarValor_Click")
                                 ' The change form is opened by BtAlterarValor and fetched with
                                 ' Partes.Formulário, then closed by the action itself, since
                                 ' Dialogo closes only the form it was called with.
                                 Dim a = Partes.Formulário(Of FrmAlterarTabelaFrete)()
                                 a.ComboTipoTransporte.SelectedItem = "Terrestre - TNT"
                                 a.ComboCampos.SelectedItem = "01 - Frete"
                                 a.txtIndice.Text = "10"
                                 Partes.Chamar(a, "Button1_Click")
                                 a.Close()
                             End If
                         End Sub)
        Partes.Chamar(f, "BtnCalcularFrete_Click")
        Assert.Contains("Operação concluída, foram processados 3 registros.", Caixas.Textos)
        ' Each price over (100 - 10)%: 90 -> 100, 18 -> 20.
        Assert.Equal(100.0, CDbl(Dados.Consultar("Transporte.mdb", "select [RJ - Interior] from TNT")))
        Assert.Equal(20.0, CDbl(Dados.Consultar("Transporte.mdb", "select [MG - Interior] from TNT")))
    End Sub

    ''' <summary>A one-line ERRO reply of the SAT (its only line is also its last) is read as the error.</summary>
    <Theory>
    <InlineData("CriarEnviarCFe")>
    <InlineData("CancelarCFe")>
    Public Sub LêAÚnicaLinhaDaRespostaDoSat(função As String)
        Dim resposta As String = Dados.Pasta & "resposta.txt"
        ' The reply has a single ERRO line ending in a line break.
        File.WriteAllText(resposta, "ERRO: SAT nao inicializado" & vbCrLf)
        ModuloPedidos.ws_função = função
        ' ws_erro starts at "0" and must become "1" once the error line is read.
        ModuloPedidos.ws_erro = "0"
        LerLog.log("", resposta)
        ' The whole line, line break included, becomes Xmotivo.
        Assert.Equal("ERRO: SAT nao inicializado" & vbCrLf, ModuloPedidos.Xmotivo)
        Assert.Equal("1", ModuloPedidos.ws_erro)
    End Sub
    ''' <summary>An item with no NCM and a customer with no CNPJ/CPF still print in the period's report.</summary>
    <Fact>
    Public Sub RelatórioComItemSemNcmEClienteSemCnpjGeraOPdf()
        ' NCM and CNPJ/CPF are cleared on every product and every customer, so the report meets
        ' only null values in those fields.
        E("update produtos set ncm = Null")
        E("update clientes set cgccpf = Null")
        Pedido(50, "P1")
        Dim pdf As String = Dados.Pasta & "pedidos-" & Environment.MachineName & ".pdf"
        File.Delete(pdf)
        Tela()
        Dialogo(Of FrmRelatóriosPedidos)(Sub(x)
                                             x.CheckPeríodo.Checked = True
                                             x.PeríodoInicial.Value = Today.AddDays(-1)
                                             x.PeríodoFinal.Value = Today.AddDays(1)
                                             Partes.Chamar(x, "BtnImprimir_Click")
                                         End Sub)
        Partes.Chamar(f, "Relatórios_Click")
        Assert.True(File.Exists(pdf))
    End Sub

    ''' <summary>Answering No to replacing the order's pickup keeps it as it was, with no second copy of its lines.</summary>
    <Fact>
    Public Sub RetiraMantidaQuandoNãoSubstitui()
        Pedido(50, "P1", "P2")
        For Each produto In {"P1", "P2"}
            ' Order 50 already has two retirada rows, so saving it as a pickup asks whether to
            ' replace them.
            E("insert into retirada (cliente, pedido, produto, qte, flag) values (10, '50', ?, 2, '0')", produto)
        Next
        Tela()
        Dialogo(Of FrmLembrete)(Sub(x) Return)
        ' Answers No only to the replace prompt and leaves other prompts to Caixas' usual answers;
        ' it is reset after Gravar so the hook does not outlive the test.
        Caixas.AoResponder = Sub(texto) If texto.StartsWith("Atenção! Já existe retira") Then Caixas.Respostas.Enqueue(DialogResult.No)
        f.txtPedNumTB1.Text = "50"
        ' Loads order 50 by calling the method directly instead of pressing Enter.
        Partes.Chamar(f, "ChamaPedido_TB1")
        Gravar(4)
        Caixas.AoResponder = Nothing
        Assert.Contains("Atenção! Já existe retira para este número de pedido, confirma substituição?", Caixas.Textos)
        ' After No, still only the original two rows: nothing added and nothing duplicated.
        Assert.Equal(2, CInt(Q("select count(*) from retirada where pedido = '50'")))
    End Sub

    ''' <summary>A global discount whose per-line shares round short of it: the last line takes the rest, so the order ends at the discounted value.</summary>
    <Fact>
    Public Sub DescontoGlobalRateadoFechaNoValorComDesconto()
        ' Three lines of 1 × 10 make 30; a discount of 10 must bring the total to 20.
        For i As Integer = 1 To 3
            Item("P" & i, i, 1, 10)
        Next
        Tela()
        ModuloPedidos.DESCONTO_RATEIO = 10
        ' Each line's share is 10 / 3, which rounds to 3,33, leaving 6,67 per line. The last line
        ' takes the rest, 20 − 6,67 − 6,67 = 6,66, so the total is exactly 20.
        CodigosUtilitarios.RateioDescontoGlobal()
        Assert.Equal(20D, CDec(W("select sum(Total) from Pedido1")))
        Assert.Equal(6.66D, CDec(W("select valor from Pedido1 where lançamento = 3")))
    End Sub

    ''' <summary>A transport file with a line of fewer than three fields: its error is shown and the form stays open.</summary>
    <Fact>
    Public Sub ArquivoDeTransporteComLinhaCurtaMostraOErro()
        Dim arquivo As String = Dados.Pasta & "transporte.txt"
        ' The second line has two fields; reading a third field from it raises the error.
        File.WriteAllText(arquivo, "A;B;C" & vbCrLf & "D;E" & vbCrLf)
        Dim t = Partes.Formulário(Of FrmTransporte)()
        t.Show()
        t.TxtNomeArquivo.Text = arquivo
        Partes.Chamar(t, "Button2_Click")
        t.Close()
        ' Each field read is shown in order before the error text, which is .NET's default message
        ' for an index outside an array.
        Assert.Equal({"A", "B", "C", "D", "E", "Index was outside the bounds of the array."}, Caixas.Textos)
    End Sub
End Class
