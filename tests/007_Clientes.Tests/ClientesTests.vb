' Tests the client registration screen CadClientes, and the phone, address, contact, explorer,
' carrier and e-mail forms it opens, against a database built afresh for each test. The
' constructor seeds two clients: client 10 has a CNPJ, a phone, an address and a carrier, and
' client 20 has none of these. Tests can therefore count on codes 10 and 20 existing and on 21
' being the next code. Small helpers find the form's private controls through Partes and raise its
' key and toolbar events directly. Child dialogs are filled by a Caixas.AoAbrir hook, which must
' be set before the click that opens them. Some tests run a local SMTP or HTTP listener, or write
' shell scripts where external programs are expected, so they can see what the screen sends out.
Imports System.Reflection
Imports Clientes
Imports TestSupport
Imports Xunit

<Collection("Serial")>
Public Class ClientesTests
    Implements IDisposable

    ''' <summary>
    ''' Set by Tela; C looks controls up on this form and Dispose releases it. It stays Nothing in
    ''' tests that never open the screen.
    ''' </summary>
    Private f As CadClientes

    Public Sub New()
        ' Mono gives the runner's domain a base folder without the final "/", which App_Path() expects.
        Dim setup = GetType(AppDomain).GetProperty("SetupInformationNoCopy", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(AppDomain.CurrentDomain)
        ' The constructor runs once per test, so this guard keeps the "/" from being appended more
        ' than once.
        If Not setup.ApplicationBase.EndsWith("/") Then setup.ApplicationBase &= "/"
        Dados.Criar()
        ' -1 is the value VB and Access use for True, so user 1 gets consult, include, alter and
        ' delete rights on function 7.
        Dados.Consultar("emp01.mdb", "insert into permissao (idusuario, idfuncao, consulta, inclusao, alteracao, exclusao) values (1, 7, -1, -1, -1, -1)")
        Dados.Consultar("emp01.mdb", "insert into vendedores (código, nome) values (3, 'VENDEDOR TRÊS')")
        Dados.Consultar("emp01.mdb", "insert into transportadora (código, empresa) values (9, 'TRANSPORTES NOVE')")
        ' The CNPJ is stored formatted; LocalizarPorNomeEPorCNPJ looks it up by its digits alone.
        Cliente(10, "ALFA LTDA", "11.222.333/0001-81")
        ' Both clients have representante 3, which ties them to VENDEDOR TRÊS inserted above.
        Cliente(20, "BETA SA", "")
        Dados.Consultar("emp01.mdb", "insert into telefones (codcli, codigo, descricao, telefone) values (10, 1, 'Fixo', '1133334444')")
        Dados.Consultar("emp01.mdb", "insert into enderecos (codcli, codigo, rua, cidade, estado) values (10, 1, 'RUA UM', 'SANTOS', 'SP')")
        Dados.Consultar("emp01.mdb", "insert into clitransp (codcli, codtransp) values (10, 9)")
        Caixas.Responder()
        ' ThreadException is a shared event and this constructor runs for every test; removing the
        ' handler before adding it keeps at most one copy attached.
        RemoveHandler Application.ThreadException, AddressOf ErroDeArgumento
        AddHandler Application.ThreadException, AddressOf ErroDeArgumento
    End Sub

    Private Shared Sub Cliente(código As Integer, nome As String, cnpj As String)
        ' The three ? placeholders take código, nome and cnpj in that order.
        Dados.Consultar("emp01.mdb", "insert into clientes (codigocliente, razaosocial, cgccpf, pessoa, representante) values (?, ?, ?, 'J', 3)", código, nome, cnpj)
    End Sub

    ' CadClientes as the program runs it (My.Forms.CadClientes). Its Load ends by reading args(1) as a client code: under
    ' the runner that is the test dll's name, whose error (only that one) is let pass as the Menu's start has no args.
    Private Function Tela() As CadClientes
        f = Partes.Formulário(Of CadClientes)()
        f.Show()
        ' Waits once after Show, so callers read the screen only after the wait.
        Caixas.Esperar()
        Return f
    End Function

    Private Shared Sub ErroDeArgumento(sender As Object, e As Threading.ThreadExceptionEventArgs)
        ' The expected args(1) error names the test dll and is silenced; any other exception on
        ' the UI thread is written to the console.
        If Not e.Exception.Message.Contains(".Tests.dll") Then Console.WriteLine(e.Exception)
    End Sub

    ''' <summary>
    ''' Needs f, so Tela or Buscar must have run first.
    ''' </summary>
    Private Function C(Of T As Control)(nome As String) As T
        Return Partes.Controle(Of T)(f, nome)
    End Function

    Private Shared Sub Tecla(controle As Control, tecla As Char)
        ' Calls OnKeyPress directly, so the KeyPress handlers run without focus or a real
        ' keystroke; callers pass Chr(13), Enter, to start a search in a field.
        Partes.Chamar(controle, "OnKeyPress", New KeyPressEventArgs(tecla))
    End Sub

    Private Sub Barra(tag As String)
        Dim barra = C(Of ToolBar)("ToolBar1")
        ' Toolbar buttons are matched by Tag, not by caption; First throws if no button carries
        ' the tag.
        Partes.Chamar(barra, "OnButtonClick", New ToolBarButtonClickEventArgs(barra.Buttons.Cast(Of ToolBarButton).First(Function(b) CStr(b.Tag) = tag)))
    End Sub

    Private Sub Aba(nome As String)
        C(Of TabControl)("TabControl3").SelectedTab = C(Of TabPage)(nome)
        ' After switching tabs, waits 100 ms before the test goes on.
        Caixas.Esperar(100)
    End Sub

    Private Function Buscar(código As Integer) As CadClientes
        Tela()
        ' Assigning the Integer to Text relies on implicit conversion, so 10 becomes "10".
        C(Of TextBox)("txtCodigoCliente").Text = código
        Tecla(C(Of TextBox)("txtCodigoCliente"), Chr(13))
        Return f
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit builds a new instance for each test and calls Dispose after it, so every screen
        ' opened is released.
        If f IsNot Nothing Then f.Dispose()
    End Sub

    <Fact>
    Public Sub AbrirContaClientesEGaranteSituaçãoAtivo()
        Tela()
        ' The caption counts the two seeded clients, including the trailing space.
        Assert.Equal("2 Clientes ", C(Of TabControl)("TabControl1").TabPages(0).Text)
        ' Opening the screen leaves exactly one ATIVO row in situação.
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from situação where sit_descrição='ATIVO'")))
        Assert.Equal(1, C(Of ComboBox)("txtVendedor").Items.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub LocalizarPorCódigoMostraCadastroTelefonesETransportadora()
        Buscar(10)
        Assert.Equal("ALFA LTDA", C(Of TextBox)("txtNome").Text)
        Assert.True(C(Of RadioButton)("Juridica").Checked)
        Assert.Equal("VENDEDOR TRÊS", C(Of ComboBox)("txtVendedor").Text)
        Assert.Equal("9", C(Of TextBox)("TxtCódigoTransporte").Text)
        Assert.Equal("TRANSPORTES NOVE", C(Of TextBox)("txtNomeTransportadora").Text)
        Assert.Equal(1, C(Of DataGridView)("DataGridViewTelefones").Rows.Count)
        Assert.False(C(Of TextBox)("txtCodigoCliente").Enabled)
        ' A search writes a "Consultando Cliente." line with the code to LOGWALLEG.dat in the data
        ' folder.
        Assert.Contains("Consultando Cliente. 10", IO.File.ReadAllText(Dados.Pasta & "LOGWALLEG.dat"))
    End Sub

    <Fact>
    Public Sub LocalizarPorNomeEPorCNPJ()
        Tela()
        C(Of TextBox)("txtNome").Text = "BETA SA"
        Tecla(C(Of TextBox)("txtNome"), Chr(13))
        Assert.Equal("20", C(Of TextBox)("txtCodigoCliente").Text)
        Barra("Limpar")
        ' Only digits are typed; the stored CNPJ is still found and the field is shown formatted
        ' again.
        C(Of TextBox)("txtCPf").Text = "11222333000181"
        Tecla(C(Of TextBox)("txtCPf"), Chr(13))
        Assert.Equal("10", C(Of TextBox)("txtCodigoCliente").Text)
        Assert.Equal("11.222.333/0001-81", C(Of TextBox)("txtCPf").Text)
    End Sub

    <Fact>
    Public Sub NavegarPrimeiroPróximoÚltimoAnterior()
        Tela()
        C(Of Button)("BtnPrimeiro").PerformClick()
        Assert.Equal("ALFA LTDA", C(Of TextBox)("txtNome").Text)
        C(Of Button)("BtnPróximo").PerformClick()
        Assert.Equal("BETA SA", C(Of TextBox)("txtNome").Text)
        ' Next on the last client stays on BETA SA; navigation does not wrap around.
        C(Of Button)("BtnPróximo").PerformClick()
        Assert.Equal("BETA SA", C(Of TextBox)("txtNome").Text)
        C(Of Button)("BtnAnterior").PerformClick()
        Assert.Equal("ALFA LTDA", C(Of TextBox)("txtNome").Text)
        C(Of Button)("BtnÚltimo").PerformClick()
        Assert.Equal("20", C(Of TextBox)("txtCodigoCliente").Text)
    End Sub

    <Fact>
    Public Sub IncluirEAlterarCliente()
        Tela()
        Barra("Novo")
        C(Of TextBox)("txtNome").Text = "GAMA ME"
        C(Of RadioButton)("Fisica").Checked = True
        ' A CPF that the screen accepts; CPFInválidoNãoBusca uses one that it rejects.
        C(Of TextBox)("txtCPf").Text = "529.982.247-25"
        C(Of ComboBox)("txtVendedor").SelectedIndex = 0
        C(Of TextBox)("TxtCódigoTransporte").Text = "9"
        Barra("Salvar")
        ' 21 is the highest seeded code, 20, plus one.
        Assert.Equal("21", C(Of TextBox)("txtCodigoCliente").Text)
        Assert.Equal("GAMA ME", Dados.Consultar("emp01.mdb", "select razaosocial from clientes where codigocliente=21"))
        Assert.Equal("F", Dados.Consultar("emp01.mdb", "select pessoa from clientes where codigocliente=21"))
        Assert.Equal(3, CInt(Dados.Consultar("emp01.mdb", "select representante from clientes where codigocliente=21")))
        Assert.Equal(9, CInt(Dados.Consultar("emp01.mdb", "select codtransp from clitransp where codcli=21")))

        ' a changed name is saved only when confirmed
        C(Of TextBox)("txtNome").Text = "GAMA EPP"
        ' Queues No for the confirmation of the changed name, so this save leaves GAMA ME in
        ' place.
        Caixas.Respostas.Enqueue(DialogResult.No)
        Barra("Salvar")
        Assert.Equal("GAMA ME", Dados.Consultar("emp01.mdb", "select razaosocial from clientes where codigocliente=21"))
        ' No answer is queued this time, and the change is saved.
        Barra("Salvar")
        Assert.Equal("GAMA EPP", Dados.Consultar("emp01.mdb", "select razaosocial from clientes where codigocliente=21"))
    End Sub

    <Fact>
    Public Sub IncluirClienteComChavesNoNome()
        Tela()
        Barra("Novo")
        ' The braces must come through unchanged in both the saved name and the log line.
        C(Of TextBox)("txtNome").Text = "LOJA {CENTRO}"
        Barra("Salvar")
        Assert.Contains("Registro Gravado.", Caixas.Textos)
        Assert.Contains("Gravando Cliente. 21 - LOJA {CENTRO}", IO.File.ReadAllText(Dados.Pasta & "LOGWALLEG.dat"))
    End Sub

    <Fact>
    Public Sub IncluirRecusaCNPJJáCadastradoEPrimeiroCódigoÉUm()
        ' With the table empty, the first code given out is 1.
        Dados.Consultar("emp01.mdb", "delete from clientes")
        Tela()
        Barra("Novo")
        C(Of TextBox)("txtNome").Text = "PRIMEIRO"
        Barra("Salvar")
        Assert.Equal("PRIMEIRO", Dados.Consultar("emp01.mdb", "select razaosocial from clientes where codigocliente=1"))
        Barra("Novo")
        C(Of TextBox)("txtNome").Text = "OUTRO"
        C(Of TextBox)("txtCPf").Text = ""
        Barra("Salvar")
        Barra("Novo")
        ' Client 5 is inserted straight into the database after Novo, so the duplicate is only
        ' found when saving; the refusal then shows client 5.
        Cliente(5, "DONO DO CNPJ", "11.222.333/0001-81")
        C(Of TextBox)("txtNome").Text = "REPETIDO"
        C(Of TextBox)("txtCPf").Text = "11222333000181"
        Barra("Salvar")
        Assert.Contains("Atenção! CNPJ/CPF, Já Catalogado no Sistema.", Caixas.Textos)
        Assert.Equal("5", C(Of TextBox)("txtCodigoCliente").Text)
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from clientes where razaosocial='REPETIDO'")))
    End Sub

    <Fact>
    Public Sub CPFInválidoNãoBusca()
        Tela()
        C(Of TextBox)("txtCPf").Text = "123.456.789-00"
        Tecla(C(Of TextBox)("txtCPf"), Chr(13))
        Assert.Contains("Número de CPF inválido ! Para Ignorar Aperte a tecla TAB", Caixas.Textos)
        ' The rejected CPF starts no search, so the code field stays empty.
        Assert.Equal("", C(Of TextBox)("txtCodigoCliente").Text)
    End Sub

    <Fact>
    Public Sub ExcluirClienteComEndereçosETelefones()
        Buscar(10)
        Barra("Excluir")
        ' Deleting client 10 also removes its addresses and phones, as the next two counts show.
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from clientes where codigocliente=10")))
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from enderecos where codcli=10")))
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from telefones where codcli=10")))
        Assert.Equal("", C(Of TextBox)("txtCodigoCliente").Text)
    End Sub

    <Fact>
    Public Sub IncluirEExcluirTelefone()
        Buscar(10)
        ' Each lambda is typed as Sub(d As Form) and returns early for any form except the one it
        ' fills.
        Caixas.AoAbrir = Sub(d As Form)
                             If Not TypeOf d Is CadTelefones Then Return
                             Partes.Controle(Of Button)(d, "btNovo").PerformClick()
                             Partes.Controle(Of TextBox)(d, "txttelefone").Text = "11999998888"
                             Partes.Controle(Of Button)(d, "btGravar").PerformClick()
                         End Sub
        C(Of Button)("btTelefones").PerformClick()
        ' Code 2, because client 10 already has phone 1 from the constructor.
        Assert.Equal("11999998888", Dados.Consultar("emp01.mdb", "select telefone from telefones where codcli=10 and codigo=2"))
        Assert.Equal(2, C(Of DataGridView)("DataGridViewTelefones").Rows.Count)
        C(Of Button)("ExcluirTelefone").PerformClick()
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from telefones where codcli=10")))
        Assert.Equal(1, C(Of DataGridView)("DataGridViewTelefones").Rows.Count)
    End Sub

    <Fact>
    Public Sub IncluirAlterarEExcluirEndereço()
        Buscar(20)
        Dim rua As String = "AV. BRASIL"
        Caixas.AoAbrir = Sub(d As Form)
                             If Not TypeOf d Is CadEnderecos Then Return
                             Partes.Controle(Of TextBox)(d, "txtrua").Text = rua
                             Partes.Controle(Of Button)(d, "btGravar").PerformClick()
                         End Sub
        ' The address button is used only after its tab is selected.
        Aba("TabEndereços")
        C(Of Button)("btEnderecos").PerformClick()
        Assert.Equal("AV. BRASIL", Dados.Consultar("emp01.mdb", "select rua from enderecos where codcli=20 and codigo=1"))
        Assert.Equal(1, C(Of DataGridView)("DataGridViewEndereços").Rows.Count)
        ' the address selected in the grid is the one changed
        rua = "AV. PAULISTA"
        C(Of Button)("btEnderecos").PerformClick()
        Assert.Equal("AV. PAULISTA", Dados.Consultar("emp01.mdb", "select rua from enderecos where codcli=20 and codigo=1"))
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from enderecos where codcli=20")))
        ' Button2 deletes the address selected in the grid.
        C(Of Button)("Button2").PerformClick()
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from enderecos where codcli=20")))
    End Sub

    <Fact>
    Public Sub IncluirEExcluirContatoEContatosDoPeríodo()
        Buscar(10)
        Caixas.AoAbrir = Sub(d As Form)
                             If Not TypeOf d Is CadContato Then Return
                             Partes.Controle(Of TextBox)(d, "txtDetalhes").Text = "LIGOU PEDINDO ORÇAMENTO"
                             Partes.Controle(Of Button)(d, "btGravar").PerformClick()
                         End Sub
        Aba("TabContatos")
        C(Of Button)("btContatos").PerformClick()
        ' In contatos, codcli is compared as the text '10'.
        Assert.Equal("LIGOU PEDINDO ORÇAMENTO", Dados.Consultar("emp01.mdb", "select detalhes from contatos where codcli='10'"))
        ' Counts the rows of the bound DataTable, not the grid rows.
        Assert.Equal(1, CType(C(Of DataGridView)("DataGridViewContatos").DataSource, DataTable).Rows.Count)

        Barra("Contatos")
        Dim periodo = Partes.Formulário(Of ContatosPeriodo)()
        Caixas.Esperar()
        Assert.Equal("ALFA LTDA", Partes.Controle(Of DataGridView)(periodo, "DataGridViewContatos").Rows(0).Cells(2).Value)
        periodo.Close()

        ' Button1 deletes the contact, which leaves the contatos table empty.
        C(Of Button)("Button1").PerformClick()
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from contatos")))
    End Sub

    <Fact>
    Public Sub ContatosDoPeríodoLêDatasComDiaMaiorQueDoze()
        ' Day 25 cannot be read as a month, so a swapped day and month would either fail or fall
        ' outside the range chosen below.
        Dados.Consultar("emp01.mdb", "insert into contatos (codcli, data, detalhes) values ('20', ?, 'VISITA')", New Date(2024, 3, 25))
        Tela()
        Dim periodo = Partes.Formulário(Of ContatosPeriodo)()
        periodo.Show()
        Partes.Controle(Of DateTimePicker)(periodo, "DataInicial").Value = New Date(2024, 3, 20)
        Partes.Controle(Of DateTimePicker)(periodo, "DataFinal").Value = New Date(2024, 3, 30)
        Partes.Controle(Of Button)(periodo, "Button1").PerformClick()
        Assert.Equal("VISITA", Partes.Controle(Of DataGridView)(periodo, "DataGridViewContatos").Rows(0).Cells(3).Value)
        periodo.Close()
    End Sub

    <Fact>
    Public Sub FinanceiroAVencerPagosEVencidos()
        ' A1 falls due in 10 days and is unpaid, P1 was due 10 days ago and paid 11 days ago, and
        ' V1 was due 5 days ago and is unpaid; the distinct values 100, 40 and 7 show in LblSaldo
        ' which filter is active.
        For Each t In {New Object() {"A1", Today.AddDays(10), DBNull.Value, 100D}, New Object() {"P1", Today.AddDays(-10), Today.AddDays(-11), 40D}, New Object() {"V1", Today.AddDays(-5), DBNull.Value, 7D}}
            ' Parameters in order: title number, issue date 30 days back, due date, payment
            ' (DBNull when unpaid), value.
            Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, emissao, vencimento, pagamento, valor) values (?, 10, ?, ?, ?, ?)", t(0), Today.AddDays(-30), t(1), t(2), t(3))
        Next
        Buscar(10)
        ' a client found opens on the paid titles (item 1 of the sorted combo)
        Dim grade = C(Of DataGridView)("DataGridViewFinanceiro")
        Assert.Equal("P1", grade.Rows(0).Cells(0).Value)
        ' 40,00 is P1 alone, so only paid titles are counted.
        Assert.Equal("40,00", C(Of Label)("LblSaldo").Text)
        C(Of ComboBox)("CmbFinanceiro").SelectedItem = "A Vencer"
        Assert.Equal("A1", grade.Rows(0).Cells(0).Value)
        Assert.Equal("100,00", C(Of Label)("LblSaldo").Text)
        C(Of ComboBox)("CmbFinanceiro").SelectedItem = "Vencidos"
        Assert.Equal("V1", grade.Rows(0).Cells(0).Value)
        Assert.Equal("7,00", C(Of Label)("LblSaldo").Text)
        C(Of ComboBox)("CmbFinanceiro").SelectedItem = "Todos"
        Assert.Equal(3, CType(grade.DataSource, DataTable).Rows.Count)
    End Sub

    <Fact>
    Public Sub ExplorarFiltraEAbreCliente()
        ' Gives client 20 a parametro1 value, which the filter on Parametro1 with the text "AZ"
        ' then matches.
        Dados.Consultar("emp01.mdb", "update clientes set parametro1='AZUL' where codigocliente=20")
        Tela()
        Barra("Pesquisar")
        Dim ex = Partes.Formulário(Of ExplorarClientes)()
        Caixas.Esperar()
        Dim grade = Partes.Controle(Of DataGridView)(ex, "DataGridViewClientes")
        ' SANTOS comes from client 10's address, the first row of the explorer.
        Assert.Equal("SANTOS", grade.Rows(0).Cells("Cidade").Value)
        Partes.Controle(Of ComboBox)(ex, "CmbClassificar").SelectedItem = "Parametro1"
        Partes.Controle(Of TextBox)(ex, "Palavra").Text = "AZ"
        Assert.Equal(1, grade.Rows.Count)
        Assert.Equal(20, CInt(grade.Rows(0).Cells(0).Value))
        grade.Rows(0).Selected = True
        ' Enter on the selected row passes code 20 to CadClientes and closes the explorer.
        Partes.Chamar(grade, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        ' the code is handed to CadClientes; its SendKeys ENTER does not reach it under Xvfb, so the test presses it
        Assert.Equal("20", C(Of TextBox)("txtCodigoCliente").Text)
        Assert.True(ex.IsDisposed)
        Tecla(C(Of TextBox)("txtCodigoCliente"), Chr(13))
        Assert.Equal("BETA SA", C(Of TextBox)("txtNome").Text)
    End Sub

    <Fact>
    Public Sub ExplorarExcluiSelecionados()
        Tela()
        Barra("Pesquisar")
        Dim ex = Partes.Formulário(Of ExplorarClientes)()
        Caixas.Esperar()
        Dim grade = Partes.Controle(Of DataGridView)(ex, "DataGridViewClientes")
        grade.SelectAll()
        ' Delete with every row selected removes both clients, and the phones with them.
        Partes.Chamar(grade, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Contains("Foram excluídos 2 registro(s)", Caixas.Textos)
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from clientes")))
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from telefones")))
        ex.Close()
    End Sub

    <Fact>
    Public Sub EscolherTransportadora()
        ' Carrier 8 is the only one whose phone contains 5555, so the Telefone search finds it
        ' alone.
        Dados.Consultar("emp01.mdb", "insert into transportadora (código, empresa, fone1) values (8, 'RAPIDO OITO', '1955556666')")
        Buscar(20)
        Caixas.AoAbrir = Sub(d As Form)
                             If Not TypeOf d Is ProcuraTransportadoras Then Return
                             Partes.Controle(Of ComboBox)(d, "cmbClassificação").SelectedItem = "Telefone"
                             Partes.Controle(Of TextBox)(d, "txtProcura").Text = "5555"
                             Dim grade = Partes.Controle(Of DataGridView)(d, "DataGridViewTransporte")
                             grade.Rows(0).Selected = True
                             ' The double-click handler is called directly, with Nothing for
                             ' sender and arguments, on the row selected just before.
                             Partes.Chamar(d, "DataGridViewTransporte_CellDoubleClick", Nothing, Nothing)
                         End Sub
        Aba("TabCatálogo")
        C(Of Button)("btPesquisaTransporte").PerformClick()
        Assert.Equal("8", C(Of TextBox)("TxtCódigoTransporte").Text)
        Assert.Equal("RAPIDO OITO", C(Of TextBox)("txtNomeTransportadora").Text)
        ' Typing code 9 and pressing Enter looks the carrier up by code.
        C(Of TextBox)("TxtCódigoTransporte").Text = "9"
        Tecla(C(Of TextBox)("TxtCódigoTransporte"), Chr(13))
        Assert.Equal("TRANSPORTES NOVE", C(Of TextBox)("txtNomeTransportadora").Text)
    End Sub

    <Fact>
    Public Sub TrocarDeEmpresaAbreOutroBanco()
        ' emp02 is a copy without client 20, so FILIAL's count reads one client.
        IO.File.Copy(Dados.Pasta & "emp01.mdb", Dados.Pasta & "emp02.mdb")
        Dados.Consultar("emp02.mdb", "delete from clientes where codigocliente=20")
        ' Company 2 points BancoDeDados at emp02; company 3 has no fantasia.
        Dados.Consultar("empresa.mdb", "insert into empresa (código, Empresa, fantasia, BancoDeDados) values ('2', 'FILIAL LTDA', 'FILIAL', ?)", Dados.Pasta & "emp02.mdb")
        Dados.Consultar("empresa.mdb", "insert into empresa (código, Empresa, BancoDeDados) values ('3', 'SEM FANTASIA LTDA', ?)", Dados.Pasta & "emp01.mdb")
        Tela()
        ' The company is chosen by typing its trade name into the combo.
        C(Of ComboBox)("comboEmpresas").Text = "FILIAL"
        Assert.Equal("1 Clientes ", C(Of TabControl)("TabControl1").TabPages(0).Text)
        ' A company with no trade name matches none: the message, and FILIAL stays open.
        C(Of ComboBox)("comboEmpresas").SelectedIndex = 2
        Assert.Contains("erro ao ler empresas(fantasia)", Caixas.Textos)
        ' Client 20 is not found, which shows that emp02 is still the open database.
        C(Of TextBox)("txtCodigoCliente").Text = "20"
        Tecla(C(Of TextBox)("txtCodigoCliente"), Chr(13))
        Assert.Equal("", C(Of TextBox)("txtNome").Text)
    End Sub

    <Fact>
    Public Sub F11GravaÚltimoClienteEmStatus()
        Tela()
        ' F11 stores the current client, 20, in status.
        Partes.Chamar(f, "OnKeyDown", New KeyEventArgs(Keys.F11))
        Assert.Equal(20, CInt(Dados.Consultar("emp01.mdb", "select codcli from status")))
    End Sub

    <Fact>
    Public Sub AbasCarregamOrçamentosPedidosComprasENotas()
        Dados.Consultar("emp01.mdb", "insert into orçamentos (número, data, cliente) values (5, ?, 10)", Today)
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, data, cliente, produto, qte, valor) values (7, ?, 10, 'P1', 2, 15)", Today)
        ' The invoice is eight months old: inside the 12-month window, outside the 6-month one;
        ' 1234.5 shows as "1.234,50".
        Dados.Consultar("emp01.mdb", "insert into fatura (número, emissão, cliente, totalnota, chave) values ('900', ?, 10, 1234.5, '3524')", Today.AddMonths(-8))
        Dados.Consultar("emp01.mdb", "insert into itensnota (númerodanota, código, descrição, qtde, total) values ('900', 'P1', 'PRODUTO UM', 2, 30)")
        Buscar(10)
        Aba("TabOrçamentos")
        C(Of Button)("BtOrçamentos").PerformClick()
        Assert.Equal(5, CInt(C(Of DataGridView)("DataGridViewOrça").Rows(0).Cells("número").Value))
        Aba("TabPedidos")
        C(Of Button)("BTPedidos").PerformClick()
        Assert.Equal("P1", C(Of DataGridView)("DataGridViewPedidos").Rows(0).Cells("produto").Value)
        Aba("TabCompras")
        C(Of Button)("BtCompras").PerformClick()
        ' 30,00 is the item total of invoice 900.
        Assert.Equal("30,00", C(Of Label)("LblSaldoCompras").Text)
        C(Of ComboBox)("CmbCompras").SelectedItem = "Últimos 6 Meses"
        ' The 6-month window leaves out the eight-month-old invoice, so the total drops to 0,00.
        Assert.Equal("0,00", C(Of Label)("LblSaldoCompras").Text)
        Aba("TabNotaFiscal")
        C(Of ComboBox)("cmbNotasFiscais").SelectedItem = "Últimos 12 Meses"
        Assert.Equal("900", C(Of DataGridView)("DataGridViewNotaFiscal").Rows(0).Cells("número").Value)
        Assert.Equal("1.234,50", C(Of Label)("LblSaldoNotas").Text)
        ' No PDF for key 3524 exists under nfe/pdf, so the not-found text appears.
        C(Of Button)("Button6").PerformClick()
        Assert.Contains("PDF da Nota Fiscal Não Encontrado.", Caixas.Textos)
    End Sub

    ''' <summary>
    ''' Button6 opens the invoice's PDF with the desktop's viewer. Mono's Process.Start(document) reaches one only
    ''' through stubs/Visualizador (LD_PRELOAD): a runner without it runs this test alone in a runner with it.
    ''' </summary>
    <Fact>
    Public Sub PdfDaNotaAbreNoVisualizador()
        Dim registro As String = Dados.Pasta & "visualizador.log"
        ' Removes any earlier log so the final assertion reads only this run's output.
        IO.File.Delete(registro)
        ' Inside the relaunched process, with the preload set, the real scenario runs; otherwise
        ' this runner starts that process and waits for it.
        If (Environment.GetEnvironmentVariable("LD_PRELOAD") & "").Contains("libabrir.so") Then
            Dados.Consultar("emp01.mdb", "insert into fatura (número, emissão, cliente, chave) values ('900', ?, 10, '3590')", Today)
            ' The PDF file is named after the invoice key, 3590-nfe.pdf, which the final assertion
            ' expects as the end of the logged path.
            IO.File.WriteAllText(Dados.Pasta & "nfe/pdf/3590-nfe.pdf", "%PDF-1.4")
            Buscar(10)
            Aba("TabNotaFiscal")
            C(Of ComboBox)("cmbNotasFiscais").SelectedItem = "Últimos 6 Meses"
            C(Of DataGridView)("DataGridViewNotaFiscal").Rows(0).Selected = True
            C(Of Button)("Button6").PerformClick()
            Caixas.Esperar(1000)
            IO.File.Delete(Dados.Pasta & "nfe/pdf/3590-nfe.pdf")
        Else
            ' Reruns only this method with the same runner executable, with the data folder as the
            ' working directory.
            Dim info As New ProcessStartInfo("mono", """" & Environment.GetCommandLineArgs()(0) & """ 007_Clientes.Tests.dll -noshadow -method ClientesTests.ClientesTests.PdfDaNotaAbreNoVisualizador") With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Dados.Pasta}
            info.EnvironmentVariables("LD_PRELOAD") = Dados.Pasta & "libabrir.so"
            info.EnvironmentVariables("VISUALIZADOR") = IO.Path.GetFullPath(Dados.Pasta & "../../../stubs/Visualizador/visualizador")
            Using p As Process = Process.Start(info)
                ' Reads the child's output in the background so it cannot block on a full pipe.
                p.StandardOutput.ReadToEndAsync()
                ' Kills the child if it is still running after two minutes.
                If Not p.WaitForExit(120000) Then p.Kill()
            End Using
        End If
        ' Both branches end here, checking the log in the data folder that the viewer run left
        ' behind.
        Assert.EndsWith("/nfe/pdf/3590-nfe.pdf", IO.File.ReadAllText(registro).Trim)
    End Sub

    <Fact>
    Public Sub EnviarEmailAoClienteDaTela()
        Dados.Consultar("emp01.mdb", "update clientes set email='alfa@exemplo.com.br'")
        ' Port 0 lets the system pick a free port, which is then written into estoque.ini.
        Dim servidor As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        servidor.Start()
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[Clientes]" & vbCrLf & "smtp=127.0.0.1" & vbCrLf & "porta=" & CType(servidor.LocalEndpoint, Net.IPEndPoint).Port & vbCrLf & "email=loja@exemplo.com.br" & vbCrLf)
        Dim recebido As New Text.StringBuilder
        Dim smtp = Task.Run(Sub()
                                ' A minimal SMTP dialogue: 220 greeting, 250 for each command, 354
                                ' after DATA, lines read until a lone ".", then 250, and 221 on
                                ' QUIT, which ends the loop; every line received is recorded.
                                Using c = servidor.AcceptTcpClient(), r As New IO.StreamReader(c.GetStream()), w As New IO.StreamWriter(c.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                                    w.WriteLine("220 ok")
                                    Dim dados As Boolean = False
                                    Do
                                        Dim linha = r.ReadLine()
                                        recebido.AppendLine(linha)
                                        If dados Then
                                            If linha = "." Then dados = False : w.WriteLine("250 ok")
                                        ElseIf linha.StartsWith("DATA") Then
                                            dados = True : w.WriteLine("354 go")
                                        ElseIf linha.StartsWith("QUIT") Then
                                            w.WriteLine("221 bye") : Exit Do
                                        Else
                                            w.WriteLine("250 ok")
                                        End If
                                    Loop
                                End Using
                            End Sub)
        Buscar(10)
        Barra("Email")
        Dim mail = Partes.Formulário(Of EnvioEmail)()
        Partes.Controle(Of TextBox)(mail, "txtAssunto").Text = "Novidades"
        Partes.Controle(Of TextBox)(mail, "TxtMensagem").Text = "Olá"
        Partes.Controle(Of Button)(mail, "btnEnvia").PerformClick()
        ' Waits up to 5 s for the session to end before stopping the listener.
        smtp.Wait(5000)
        servidor.Stop()
        Assert.Contains("E-mail Enviado Com Sucesso para 1 Cliente(s).", Caixas.Textos)
        ' Shows that the message was addressed to the e-mail stored on the client.
        Assert.Contains("RCPT TO:<alfa@exemplo.com.br>", recebido.ToString)
        mail.Close()
    End Sub

    <Fact>
    Public Sub RelatórioAbreOProgramaComAEmpresaOuAvisa()
        Tela()
        ' With the program file removed, the click can only report it as not found.
        IO.File.Delete(Dados.Pasta & "RelatorioClientes.ex")
        Barra("Relatório")
        Assert.Contains("Relatório de Clientes não encontrado.", Caixas.Textos)
        ' Once the script exists, the second click starts it, and it records the argument "1".
        Dim iniciado = Simular("RelatorioClientes.ex")
        Barra("Relatório")
        Caixas.Esperar(1000)
        Assert.Equal("1", IO.File.ReadAllText(iniciado).Trim)
    End Sub

    ''' <summary>A stand-in program of the test folder that records its arguments in <nome>.iniciado.</summary>
    Private Shared Function Simular(nome As String) As String
        ' The script writes its arguments to a .iniciado file next to itself; chmod +x is needed
        ' so it can be started as a program.
        IO.File.WriteAllText(Dados.Pasta & nome, "#!/bin/sh" & vbLf & "echo ""$@"" > ""$0.iniciado""" & vbLf)
        Process.Start("chmod", "+x """ & Dados.Pasta & nome & """").WaitForExit()
        ' Removes any earlier record, so a missing or stale start does not pass.
        IO.File.Delete(Dados.Pasta & nome & ".iniciado")
        Return Dados.Pasta & nome & ".iniciado"
    End Function

    <Fact>
    Public Sub FinanceiroAbreOTítuloEmRecebimentos()
        Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, emissao, vencimento, pagamento, valor) values ('P1', 10, ?, ?, ?, 40)", Today.AddDays(-30), Today.AddDays(-10), Today.AddDays(-11))
        Dim iniciado = Simular("Recebimentos.ex")
        Buscar(10)
        Aba("TabFinanceiro")
        C(Of DataGridView)("DataGridViewFinanceiro").Rows(0).Selected = True
        C(Of Button)("BtFinanceiro").PerformClick()
        Caixas.Esperar(1000)
        ' The arguments passed to Recebimentos.ex for the selected title P1.
        Assert.Equal("1 1 12 P1", IO.File.ReadAllText(iniciado).Trim)
    End Sub

    <Fact>
    Public Sub AbrePedidoProdutoENotaDoCliente()
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, data, cliente, produto, qte, valor) values (7, ?, 10, 'P1', 2, 15)", Today)
        Dados.Consultar("emp01.mdb", "insert into fatura (número, emissão, cliente, totalnota) values ('900', ?, 10, 30)", Today)
        Dim pedido = Simular("pedidos.ex"), produto = Simular("produtos.ex"), nota = Simular("NotaFiscal.ex")
        Buscar(10)
        Aba("TabPedidos")
        C(Of Button)("BTPedidos").PerformClick()
        C(Of DataGridView)("DataGridViewPedidos").Rows(0).Selected = True
        ' The grid's menu items are private, so they are fetched through Partes.Membro and clicked
        ' directly.
        CType(Partes.Membro(f, "AbrirPedido"), ToolStripMenuItem).PerformClick()
        CType(Partes.Membro(f, "AbrirProduto"), ToolStripMenuItem).PerformClick()
        Aba("TabNotaFiscal")
        C(Of ComboBox)("cmbNotasFiscais").SelectedItem = "Últimos 6 Meses"
        C(Of DataGridView)("DataGridViewNotaFiscal").Rows(0).Selected = True
        CType(Partes.Membro(f, "AbrirNFe"), ToolStripMenuItem).PerformClick()
        Caixas.Esperar(1000)
        ' Each program receives "01 01" followed by the order number, the product code or the
        ' invoice number.
        Assert.Equal({"01 01 7", "01 01 P1", "01 01 900"}, {pedido, produto, nota}.Select(Function(a) IO.File.ReadAllText(a).Trim))
    End Sub

    <Fact>
    Public Sub ImprimeAsComprasDoCliente()
        Dados.Consultar("emp01.mdb", "insert into fatura (número, emissão, cliente, totalnota) values ('900', ?, 10, 30)", Today)
        Dados.Consultar("emp01.mdb", "insert into itensnota (númerodanota, código, descrição, qtde, total) values ('900', 'P1', 'PRODUTO UM', 2, 30)")
        Buscar(10)
        Aba("TabCompras")
        C(Of Button)("BtCompras").PerformClick()
        Dim páginas As New Printing.PreviewPrintController
        ' PreviewPrintController keeps the pages in memory instead of sending them to a printer.
        CType(Partes.Membro(f, "PrintDocument1"), Printing.PrintDocument).PrintController = páginas
        ' OK answers every form that opens, including the print dialog.
        Caixas.AoAbrir = Sub(d As Form) d.DialogResult = DialogResult.OK
        C(Of Button)("Button4").PerformClick()
        Assert.Equal(1, páginas.GetPreviewPageInfo().Length)
        ' LinhaImpressa ends equal to the grid's row count, which shows that every row was
        ' printed.
        Assert.Equal(C(Of DataGridView)("DataGridViewCompras").Rows.Count, CInt(Partes.Membro(f, "LinhaImpressa")))
    End Sub

    <Fact>
    Public Sub SóciosSemOProgramaAvisa()
        Tela()
        Aba("TabCatálogo")
        ' Without the module's program, the button shows the not-found text.
        C(Of Button)("btSocio").PerformClick()
        Assert.Contains("Módulo Sócios, Não encontrado.", Caixas.Textos)
    End Sub

    <Fact>
    Public Sub EndereçoPeloCepDoServidorDoIni()
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ' A free port is taken from a TcpListener and released, so the HttpListener can use it.
        l.Start() : Dim porta As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
        Dim servidor As New Net.HttpListener()
        servidor.Prefixes.Add("http://localhost:" & porta & "/")
        servidor.Start()
        Dim pedido As String = Nothing
        ' Serves one request: it records the query string and answers with the XML reply.
        servidor.BeginGetContext(Sub(r)
                                     Dim c = servidor.EndGetContext(r)
                                     pedido = c.Request.Url.Query
                                     Dim xml = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0""?><webservicecep><resultado>1</resultado><uf>SP</uf><cidade>Campinas</cidade><bairro>Centro</bairro><tipo_logradouro>Rua</tipo_logradouro><logradouro>Barão de Jaguara</logradouro></webservicecep>")
                                     c.Response.OutputStream.Write(xml, 0, xml.Length)
                                     c.Response.Close()
                                 End Sub, Nothing)
        Buscar(20)
        ' ServidorCep is the base URL; the screen adds the CEP digits and &formato=xml.
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[Sistema]" & vbCrLf & "ServidorCep=http://localhost:" & porta & "/cep?cep=" & vbCrLf)
        Caixas.AoAbrir = Sub(d As Form)
                             If Not TypeOf d Is CadEnderecos Then Return
                             Partes.Controle(Of TextBox)(d, "txtcep").Text = "13015-001"
                             ' Enter in the CEP field starts the lookup before the address is
                             ' saved.
                             Tecla(Partes.Controle(Of TextBox)(d, "txtcep"), Chr(13))
                             Partes.Controle(Of Button)(d, "btGravar").PerformClick()
                         End Sub
        Aba("TabEndereços")
        C(Of Button)("btEnderecos").PerformClick()
        servidor.Close()
        ' The hyphen is removed: 13015-001 is sent as 13015001.
        Assert.Equal("?cep=13015001&formato=xml", pedido)
        ' The street is tipo_logradouro and logradouro joined with a space.
        Assert.Equal("Rua Barão de Jaguara", Dados.Consultar("emp01.mdb", "select rua from enderecos where codcli=20"))
        Assert.Equal("Campinas", Dados.Consultar("emp01.mdb", "select cidade from enderecos where codcli=20"))
    End Sub

End Class
