' Runs the DAO.DAO data-access classes against the test databases, and also reads back the orders
' and stock movements that two other screens save. Each test ends by asserting that Caixas.Textos,
' which collects the messages shown, is empty, so any message raised during a lookup fails the
' test. Clientes finds its database folder through pedidos.ini, PedidoSite takes an explicit
' connection string, and Movimento reads a fixed path mapped to /emp01.mdb, so each test puts the
' data where its class looks. Files placed outside the test folder are deleted in Finally blocks,
' together with their log files.
Imports System.IO
Imports TestSupport
Imports Xunit

<Collection("Serial")>
Public Class DAODAOTests

    ''' <summary>
    ''' xUnit creates a new instance for every test, so the databases are rebuilt and the dialogs
    ''' answered again before each one.
    ''' </summary>
    Public Sub New()
        Caixas.Responder()
        Dados.Criar()
    End Sub

    <Fact>
    Public Sub ClientePorCGCCPF_LeOBancoDoPedidosIni()
        ' Where the code reads it: App_Path() & "pedidos.ini".
        Dim ini As String = AppDomain.CurrentDomain.BaseDirectory & "pedidos.ini"
        ' The folder is written without its trailing slash. The ini exists only for this test and
        ' is removed in Finally.
        File.WriteAllText(ini, "[BancoDeDados]" & vbCrLf & "local=" & Dados.Pasta.TrimEnd("/"c) & vbCrLf)
        Try
            ' The name contains an apostrophe and an ampersand, and the CGC keeps its punctuation,
            ' so the test can see how both come back.
            Dados.Consultar("emp01.mdb", "insert into clientes (codigocliente, razaosocial, cgccpf, rg_inscr, email, anotações, cadastro, limitecredito, pessoa, sexo) values (?,?,?,?,?,?,?,?,?,?)",
                            "7", "LOJA D'OESTE & CIA", "12.345.678/0001-90", "ISENTO", "a@b.com", "cliente do site", #3/15/2024#, 500, "J", "M")

            Dim dao As New DAO.DAO.Clientes
            ' The spaces around the number are part of the check: the record must still be found.
            Dim cliente As Model.Clientes = dao.ConsultarClientePorCGCCPF(" 12.345.678/0001-90 ")
            Assert.Equal(7, cliente.CodigoCliente)
            ' Worked example: "LOJA D'OESTE & CIA" loses the apostrophe and the ampersand but
            ' keeps the spaces on both sides of the ampersand, which leaves two spaces.
            Assert.Equal("LOJA DOESTE  CIA", cliente.RazaoSocial)
            ' The number comes back as its 14 digits only.
            Assert.Equal("12345678000190", cliente.CgcCpf)
            Assert.Equal("cliente do site", cliente.anotações.ToString())
            ' seguimento is not in the insert and reads back as 0.
            Assert.Equal(0, cliente.seguimento)
            ' An unknown number gives Nothing, not an empty Clientes.
            Assert.Null(dao.ConsultarClientePorCGCCPF("99.999.999/0001-99"))
            Assert.Empty(Caixas.Textos)
        Finally
            File.Delete(ini)
        End Try
    End Sub

    <Fact>
    Public Sub MovimentoPorNumDoc_SoSaidas()
        ' The code opens e:\emp01.mdb, which the stand-in finds at /emp01.mdb.
        Dim arquivo As String = "/emp01.mdb"
        ' Overwrites any earlier copy, so the rows inserted below are the only movements with this
        ' document.
        File.Copy(Path.Combine(Dados.Pasta, "emp01.mdb"), arquivo, True)
        Try
            ' Document "555" gets one entry of 9 units and one exit of 2. The lookup must return
            ' the exit, so qte 2 shows the entry was passed over.
            For Each tipo As String In New String() {"E", "S"}
                Dados.Consultar(arquivo, "insert into movimento (codpro, data, tipo, clifor, numdoc, qte, custo, valunitário, desconto, acrescimo, vendedor) values (?,?,?,?,?,?,?,?,?,?,?)",
                                "00123", #3/15/2024#, tipo, 7, "555", If(tipo = "S", 2, 9), 10, 25.5, 0, 0, 1)
            Next
            Dim movimento As Model.Movimento = New DAO.DAO.Movimento().ConsultarMovimentoPorNumDoc("555")
            Assert.Equal("S", movimento.tipo)
            Assert.Equal(2D, movimento.qte)
            Assert.Equal(25.5D, movimento.ValUnitário)
            ' atualizado is not part of the insert, yet the test expects "N".
            Assert.Equal("N", movimento.atualizado)
            Assert.Null(New DAO.DAO.Movimento().ConsultarMovimentoPorNumDoc("556"))
            Assert.Empty(Caixas.Textos)
        Finally
            ' File.Delete does nothing for a missing file, so the log files can be listed whether
            ' or not the database left them.
            For Each sufixo As String In New String() {"", "-wal", "-shm"}
                File.Delete(arquivo & sufixo)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub PedidoNumero_TodasAsLinhas()
        ' Two lines of order 1001: entry 1 is product "00001" with qte 2 and valor 10, and entry 2
        ' is "00002" with qte 4 and valor 20.
        For Each item As Integer In New Integer() {1, 2}
            Dados.Consultar("emp01.mdb", "insert into pedidos (número, lançamento, produto, referência, cliente, vendedor, qte, valor, desconto, acrescimo, custo, data, hora, dataalteração, dataentrega, pagto, operação, condição, transporte, status, obs, seupedido, requisição, flag, cupom, lote, percicms, valicms, peripi, valipi, etiquetacorreio, númeroentrega, estadoentrega, cepentrega, endentrega) " &
                            "values (1001,?,?,' ',7,1,?,?,0,0,0,#3/15/2024#,#10:20:00#,#3/15/2024#,#3/20/2024#,740,1,1,4,'A',' ',' ',0,'0',False,' ',0,0,0,0,' ','10','SP','01001000','Rua A, 10')",
                            item, "0000" & item, item * 2, item * 10)
        Next

        Dim dao As New DAO.DAO.PedidoSite
        ' PedidoSite reaches the test database only through this field; no ini file is read here.
        dao.connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Dados.Pasta, "emp01.mdb")
        Dim linhas As List(Of Model.Pedido) = dao.ConsultarPedidoNúmero("1001")
        Assert.Equal(2, linhas.Count)
        ' The lines are expected in entry order, so index 1 is the second insert.
        Assert.Equal("00002", linhas(1).produto)
        Assert.Equal(20D, linhas(1).valor)
        ' The stored address reads back with one trailing space.
        Assert.Equal("Rua A, 10 ", linhas(0).EndEntrega.ToString())
        ' An order with no lines gives an empty list, not Nothing, unlike the single-record
        ' lookups above.
        linhas = dao.ConsultarPedidoNúmero("1002")
        Assert.Empty(Caixas.Textos)
        Assert.Empty(linhas)
    End Sub

    ' The order and its stock movement as 051's screen saves a sale: a terminal's item, then Gravar as Venda.
    <Fact>
    Public Sub PedidoEMovimentoGravadosPelaTelaDePedidos()
        Dim windows As String = "/Windows/" ' Kernel32's GetWindowsDirectory, where 051 keeps the terminals' work tables
        Directory.CreateDirectory(windows)
        ' Removes work tables left by earlier runs, so the only one present is the fresh copy made
        ' below.
        For Each antigo As String In Directory.GetFiles(windows, "wped*")
            File.Delete(antigo)
        Next
        File.Copy(Dados.Pasta & "wped.mdb", windows & "wped.mdb")
        ' Sets the Terminal member of Pedidos.ModuloPedidos, looked up by name, to an empty string
        ' before the screen opens.
        Partes.Definir(GetType(Pedidos.frmTelaPedidos).Assembly.GetType("Pedidos.ModuloPedidos"), "Terminal", "")
        ' With BaixarEstoquePedido=S, saving the order also has to write the stock movement that
        ' is checked at the end.
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[Sistema]" & vbCrLf & "BaixarEstoquePedido=S" & vbCrLf)
        ' PedidoVenda at 100 makes the saved order number 101, the one looked up below. The
        ' operation, seller, customer and product rows let the screen's choices resolve.
        For Each linha As String In {"update status set PedidoVenda=100", "insert into operação (códigooperação, descrOperação) values (1, 'Venda')",
                                     "insert into vendedores (código, nome) values (3, 'ANA')", "insert into clientes (codigocliente, razaosocial) values (10, 'ALFA LTDA')",
                                     "insert into produtos (estoque_codigo, estoque_descrição, estoque_anterior, entradas, saídas) values ('P1', 'ITEM P1', 10, 0, 0)"}
            Dados.Consultar("emp01.mdb", linha)
        Next
        ' The terminal's pending item: two units of P1 at 5 each, total 10, entry 1.
        Dados.Consultar(windows & "wped.mdb", "insert into Pedido1 (produto, lançamento, descrição, cliente, qte, valor, desconto, total, custo, pagto, status, tabela, faturar, faturado, faltas, pericms, peripi, valicms, valipi) " &
                        "values ('P1', 1, 'ITEM P1', 10, 2, 5, 0, 10, 1, 0, '0', '1', 0, 0, 0, 0, 0, 0, 0)")
        Dim tela = Partes.Formulário(Of Pedidos.frmTelaPedidos)()
        tela.Show()
        Caixas.Esperar()
        Partes.Controle(Of ComboBox)(tela, "cboxOperacaoTB1").SelectedValue = 1
        Partes.Controle(Of ComboBox)(tela, "cboxVendedorTB1").SelectedValue = 3
        Partes.Controle(Of TextBox)(tela, "txtCodClienteTB1").Text = "10"
        Partes.Controle(Of TextBox)(tela, "txtNomeCliTB1").Text = "ALFA LTDA"
        Partes.Controle(Of Button)(tela, "btnSalvar").PerformClick()
        Caixas.Esperar()
        tela.Dispose()
        ' Messages raised by the screen are thrown away, so the asserts below see only those
        ' raised by the DAO.
        Caixas.Textos.Clear()

        Dim dao As New DAO.DAO.PedidoSite
        dao.connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Dados.Pasta, "emp01.mdb")
        Dim linhas As List(Of Model.Pedido) = dao.ConsultarPedidoNúmero("101")
        Assert.Empty(Caixas.Textos)
        ' Two lines come back for the one item, and only the item's own line, entry 1, is checked.
        Assert.Equal(2, linhas.Count)
        Dim item As Model.Pedido = linhas.Single(Function(l) l.lançamento = 1)
        Assert.Equal("P1", item.produto)
        Assert.Equal(2D, item.qte)
        Assert.Equal(0D, item.acrescimo)

        Dim arquivo As String = "/emp01.mdb" ' where 019 reads the movement, e:\emp01.mdb
        Try
            For Each sufixo As String In New String() {"", "-wal"} ' with what the open database still keeps in its log
                ' -wal is copied only when it exists, and -shm is never copied but is still
                ' deleted in Finally.
                If File.Exists(Path.Combine(Dados.Pasta, "emp01.mdb" & sufixo)) Then File.Copy(Path.Combine(Dados.Pasta, "emp01.mdb" & sufixo), arquivo & sufixo, True)
            Next
            ' The movement is looked up by the order number, 101, used as its document.
            Dim movimento As Model.Movimento = New DAO.DAO.Movimento().ConsultarMovimentoPorNumDoc("101")
            Assert.Empty(Caixas.Textos)
            Assert.Equal("P1", movimento.CodPro)
            Assert.Equal(2D, movimento.qte)
        Finally
            For Each sufixo As String In New String() {"", "-wal", "-shm"}
                File.Delete(arquivo & sufixo)
            Next
        End Try
    End Sub

    ' The order that 049 makes from a quote's selected line.
    <Fact>
    Public Sub PedidoGeradoDoOrçamento()
        For Each linha As String In {"update status set PedidoVenda=100", "insert into vendedores (código, nome) values (7, 'ANA')",
                                     "insert into clientes (CodigoCliente, RazaoSocial, pessoa, situação) values (10, 'ALFA LTDA', 'J', 1)",
                                     "insert into Enderecos (codcli, codigo, rua, estado) values (10, 1, 'RUA A', 'MG')",
                                     "insert into produtos (estoque_ativo, comissionar, estoque_codigo, estoque_descrição, estoque_avista, estoque_tabela, estoque_promocao) values ('1', '0', 'P1', 'PARAFUSO', 10, 12, 8)"}
            Dados.Consultar("emp01.mdb", linha)
        Next
        ' Quote screen flow: new quote, customer 10 and product P1 each confirmed with Enter, two
        ' units recorded, then the first line selected and turned into an order.
        Dim f = Partes.Formulário(Of Orçamento.Orcamento)()
        f.Show()
        Dim campo = Function(nome As String) Partes.Membro(f, nome) ' the screen's Friend fields
        campo("bnt_novo").PerformClick()
        campo("txtcodigo").Text = "10"
        ' Calls the KeyPress handler directly with character 13 (Enter), so the screen runs its
        ' lookup as if the code had been typed.
        Partes.Chamar(f, "Códigos_KeyPress", campo("txtcodigo"), New KeyPressEventArgs(ChrW(13)))
        campo("txtproduto").Text = "P1"
        Partes.Chamar(f, "txtproduto_KeyPress", campo("txtproduto"), New KeyPressEventArgs(ChrW(13)))
        campo("txtquantidade").Text = "2"
        campo("btngrava").PerformClick()
        ' Clearing first means only row 0 is selected when the order is generated.
        campo("Datagriditem").ClearSelection()
        campo("Datagriditem").Rows(0).Selected = True
        campo("GerarPedido").PerformClick()
        f.Close()
        ' As in the test above, PedidoVenda at 100 makes the generated order 101.
        Assert.Contains("Pedido Gerado: 101", Caixas.Textos)
        Caixas.Textos.Clear()

        Dim dao As New DAO.DAO.PedidoSite
        dao.connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Dados.Pasta, "emp01.mdb")
        Dim linhas As List(Of Model.Pedido) = dao.ConsultarPedidoNúmero("101")
        Assert.Empty(Caixas.Textos)
        Assert.Equal(2, linhas.Count)
        Assert.Equal("P1", linhas.Single(Function(l) l.lançamento = 1).produto)
    End Sub

End Class
