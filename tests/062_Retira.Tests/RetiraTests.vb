' Tests the pickup screen against a database that Abrir rebuilds for each case: customer 10,
' salesperson 7, products P1 and P2, and three pickup rows, two open in order 100 and one settled
' in order 90. Cliente types code 10 and confirms, which loads the customer's open rows. Most
' tests start there and press one button, then check the messages, the rows and flags written
' back, the files produced and the documents handed to the viewer. Dialogs the form opens are
' driven through Caixas.AoAbrir, a callback that receives the opened form, presses its buttons and
' closes it. Flag holds each row's state as the tests assert it: 0 open, A grouped, P settled.
Imports Xunit
Imports Retira

<Collection("Serial")>
Public Class RetiraTests

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>Customer 10 with the open items of order 100 (2 x 5,00 and 1 x 3,00) and a settled order 90.</summary>
    Private Function Abrir() As Retira.Retira
        Dados.Criar()
        ' The viewer log is removed so each test starts without an earlier run's entries.
        IO.File.Delete(Dados.Pasta & "visualizador.log")
        ' MeuLog writes a bare file name in the working folder, else in c:\log (here relative to it).
        IO.Directory.CreateDirectory("c:/log")
        ' Order 100 has a header row in pedidos with lançamento 0, and both products start with 10
        ' units out.
        For Each linha As String In {"insert into clientes (CodigoCliente, RazaoSocial, CgcCpf, Email, situação) values (10, 'ALUNO UM', '11122233344', 'aluno@exemplo.com.br', 1)",
                                     "insert into Enderecos (codcli, codigo, rua, numero, cidade, estado) values (10, 1, 'RUA A', '5', 'SAO PAULO', 'SP')",
                                     "insert into Telefones (CodCli, Codigo, Telefone) values (10, 1, '1133334444')",
                                     "insert into vendedores (código, nome) values (7, 'ANA')",
                                     "insert into produtos (estoque_ativo, comissionar, estoque_codigo, estoque_descrição, estoque_tabela, saídas) values ('1', '1', 'P1', 'LANCHE', 5, 10)",
                                     "insert into produtos (estoque_ativo, comissionar, estoque_codigo, estoque_descrição, estoque_tabela, saídas) values ('1', '1', 'P2', 'SUCO', 3, 10)",
                                     "insert into pedidos (número, lançamento, produto, cliente) values (100, 0, '00000', 10)"}
            Dados.Consultar("emp01.mdb", linha)
        Next
        ' Order 100 holds 2 x 5,00 of P1 and 1 x 3,00 of P2, both open with flag 0, 13,00 in all;
        ' order 90 is settled with flag P.
        Item("100", "P1", 2, 5, "0")
        Item("100", "P2", 1, 3, "0")
        Item("90", "P1", 1, 5, "P")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of Retira.Retira)()
        f.Show()
        Return f
    End Function

    Private Sub Item(pedido As String, produto As String, qte As Integer, valor As Decimal, flag As String)
        ' Every row is for customer 10 and salesperson 7, with no discount, dated today.
        Dados.Consultar("emp01.mdb", "insert into retirada (cliente, pedido, produto, qte, valor, vendedor, flag, desconto, data) values (10, ?, ?, ?, ?, 7, ?, 0, ?)", pedido, produto, qte, valor, flag, Today)
    End Sub

    Private Function Cliente() As Retira.Retira
        Dim f = Abrir()
        ' Typing code 10 and confirming loads that customer's rows, with the open ones shown by
        ' default.
        f.txtCodCliente.Text = "10"
        f.cmdConfirma.PerformClick()
        Return f
    End Function

    Private Function Flag(produto As String) As String
        ' Reads the state flag of order 100's row for one product.
        Return CStr(Dados.Consultar("emp01.mdb", "select flag from retirada where pedido='100' and produto=?", produto))
    End Function

    <Fact>
    Public Sub AbreATelaNaEmpresaRegistrada()
        Dim f = Abrir()
        ' Opening raises no message at all.
        Assert.Empty(Caixas.Textos)
        ' Backslashes are turned into slashes so the paths compare with the form of Dados.Pasta.
        Assert.Contains(Dados.Pasta & "emp01.mdb", CStr(RetiraModulo.ConnectionString).Replace("\", "/"))
        Assert.Equal(Dados.Pasta, RetiraModulo.PastaSistema.Replace("\", "/"))
        Assert.Equal("EMPRESA DEMONSTRAÇÃO LTDA", CType(Partes.Membro(f, "EMpresas"), Model.Empresa).Empresa)
        Assert.Equal("1", CStr(f.cbxSelecionaEmpresa.SelectedValue))
        f.Close()
    End Sub

    <Fact>
    Public Sub TrocaDeEmpresaAbreOutroBanco()
        Dados.Criar()
        ' Company 2 points at emp02.mdb through a path written with backslashes.
        Dados.Consultar("empresa.mdb", "insert into empresa (código, Empresa, fantasia, BancoDeDados) values ('2', 'FILIAL', 'FILIAL', ?)", Dados.Pasta.Replace("/", "\") & "emp02.mdb")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of Retira.Retira)()
        f.Show()
        f.txtCodCliente.Text = "10"
        ' Choosing company 2 switches the connection string to its database and clears the
        ' customer code typed before.
        f.cbxSelecionaEmpresa.SelectedValue = "2"
        Assert.Contains("emp02.mdb", CStr(RetiraModulo.ConnectionString))
        Assert.Equal("", f.txtCodCliente.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub EscolheOClienteNaPesquisa()
        Dim f = Abrir()
        ' In the search form, the first row is made current and its double-click handler is run,
        ' which must bring ALUNO UM back to the pickup form.
        Caixas.AoAbrir = Sub(x As Form)
                             Dim grade = Partes.Controle(Of DataGridView)(x, "DataExplorarClientes")
                             grade.CurrentCell = grade.Rows(0).Cells(0)
                             Partes.Chamar(x, "DataExplorarClientes_DoubleClick")
                         End Sub
        ' F3 on the form opens the customer search.
        Partes.Chamar(f, "Retira_KeyDown", f, New KeyEventArgs(Keys.F3))
        Assert.Equal("ALUNO UM", f.txtNome.Text)
        Assert.Equal("1133334444", CType(Partes.Membro(f, "telefone"), Model.Telefone).Telefone)
        ' Picking the customer also loads their two open rows.
        Assert.Equal(2, f.dgvRetira.Rows.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub ListaEmAbertoEBaixados()
        Dim f = Cliente()
        Assert.Equal(2, f.dgvRetira.Rows.Count)
        ' 2 x 5,00 + 1 x 3,00 = 13,00.
        Assert.Equal("13,00", f.TxtTotal.Text)
        ' Column 12 of the first row holds the order number.
        Assert.Equal("100", f.dgvRetira.Rows(0).Cells(12).Value)
        f.rdbBaixados.PerformClick()
        ' The settled view shows only order 90.
        Assert.Equal(1, f.dgvRetira.Rows.Count)
        Assert.Equal("90", f.dgvRetira.Rows(0).Cells("pedido").Value)
        f.rdbEmAberto.PerformClick()
        ' The range 101 to 200 excludes order 100, so the open list is empty.
        f.txtPedidoInicial.Text = "101"
        f.txtPedidoFinal.Text = "200"
        f.cmdConfirma.PerformClick()
        Assert.Equal(0, f.dgvRetira.Rows.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub AgrupaOsItensEmAbertoNumPedido()
        Dim f = Cliente()
        f.BtnAgrupar.PerformClick()
        ' Grouping creates order 101, the next number after 100, worth 13,00.
        Assert.Contains("Pedido Gerado N° 101 No Valor de: 13,00", Caixas.Textos)
        ' Order 101 gets two item lines (lançamento above 0) named Agrupa Retira, plus a header
        ' line (lançamento 0) holding the total and the source order in obs.
        Assert.Equal(2, CInt(Dados.Consultar("emp01.mdb", "select count(*) from pedidos where número=101 and lançamento>0 and nome='Agrupa Retira'")))
        Assert.Equal(13D, CDec(Dados.Consultar("emp01.mdb", "select valor from pedidos where número=101 and lançamento=0")))
        Assert.Equal("Agrupa Retira: 100", Dados.Consultar("emp01.mdb", "select obs from pedidos where número=101 and lançamento=0"))
        ' Grouped rows get flag A and point to order 101, while the settled order 90 is untouched.
        Assert.Equal("A", Flag("P1"))
        Assert.Equal("101", Dados.Consultar("emp01.mdb", "select pedidoAgrupado from retirada where pedido='100' and produto='P2'"))
        Assert.Equal("P", Dados.Consultar("emp01.mdb", "select flag from retirada where pedido='90'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub AgrupaPorPeríodoEFaixaDePedidos()
        Dim f = Cliente()
        ' The date and order ranges cover only today and order 100, so the result matches the
        ' unfiltered grouping.
        f.txtDataInicial.Text = Format(Today, "dd/MM/yyyy")
        f.txtDataFinal.Text = Format(Today, "dd/MM/yyyy")
        f.txtPedidoInicial.Text = "100"
        f.txtPedidoFinal.Text = "100"
        f.BtnAgrupar.PerformClick()
        Assert.Contains("Pedido Gerado N° 101 No Valor de: 13,00", Caixas.Textos)
        Assert.Equal("A", Flag("P1"))
        Assert.Equal("101", Dados.Consultar("emp01.mdb", "select pedidoAgrupado from retirada where pedido='100' and produto='P2'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub AgrupaSóOsItensEmAbertoListados()
        Dim f = Cliente()
        f.rdbBaixados.PerformClick()
        ' Grouping from the settled view is refused, and pedidos keeps only order 100's header
        ' row.
        f.BtnAgrupar.PerformClick()
        Assert.Contains("opção inválida.", Caixas.Textos)
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from pedidos")))
        f.Close()
    End Sub

    <Fact>
    Public Sub BaixaOsItensListados()
        Dim f = Cliente()
        ' Settling sets flag P and today's received date, then the form switches to the settled
        ' view. That view now shows 3 rows: the two just settled plus order 90.
        f.cmdBaixar.PerformClick()
        Assert.Equal("P", Flag("P2"))
        Assert.Equal(Today, CDate(Dados.Consultar("emp01.mdb", "select datarecebida from retirada where pedido='100' and produto='P1'")))
        Assert.True(f.rdbBaixados.Checked)
        Assert.Equal(3, f.dgvRetira.Rows.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub BaixaCanceladaNadaMuda()
        Dim f = Cliente()
        ' Answering No to the confirmation leaves the rows open.
        Caixas.Respostas.Enqueue(DialogResult.No)
        f.cmdBaixar.PerformClick()
        Assert.Equal("0", Flag("P1"))
        f.Close()
    End Sub

    <Fact>
    Public Sub ExcluiARetiraDevolveOEstoqueEOPedido()
        Dim f = Cliente()
        ' The Delete key on the grid removes the open pickup.
        Partes.Chamar(f, "dgvRetira_KeyDown", f.dgvRetira, New KeyEventArgs(Keys.Delete))
        Assert.Contains("Exclusão realizada com sucesso! ", Caixas.Textos)
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from retirada where pedido='100'")))
        ' P1's stock out goes from 10 back to 8 for the 2 units returned, a movement of -2 is
        ' written for document 100, and order 100's rows in pedidos are removed.
        Assert.Equal(8D, CDec(Dados.Consultar("emp01.mdb", "select saídas from produtos where estoque_codigo='P1'")))
        Assert.Equal(-2D, CDec(Dados.Consultar("emp01.mdb", "select qte from movimento where codpro='P1' and numdoc='100'")))
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from pedidos where número=100")))
        f.Close()
    End Sub

    <Fact>
    Public Sub NãoExcluiRetiraJáAgrupada()
        Dim f = Cliente()
        ' Flag A marks the rows as grouped, so deletion is refused and no stock movement is
        ' written.
        Dados.Consultar("emp01.mdb", "update retirada set flag='A' where pedido='100'")
        Partes.Chamar(f, "dgvRetira_KeyDown", f.dgvRetira, New KeyEventArgs(Keys.Delete))
        Assert.Contains("Não foi possível deletar essa retira. Já agrupada ou baixada.", Caixas.Textos)
        Assert.Equal(2, CInt(Dados.Consultar("emp01.mdb", "select count(*) from retirada where pedido='100'")))
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from movimento")))
        f.Close()
    End Sub

    <Fact>
    Public Sub ImprimeOExtratoDoCliente()
        Dim f = Cliente()
        ' Earlier statements are removed so that Single finds the one made by this click.
        For Each arquivo As String In IO.Directory.GetFiles(Dados.Pasta & "tmp", "Retira-*.pdf")
            IO.File.Delete(arquivo)
        Next
        f.cmdRelatorio.PerformClick()
        Dim pdf As String = IO.Directory.GetFiles(Dados.Pasta & "tmp", "Retira-*.pdf").Single()
        Assert.StartsWith("%PDF", IO.File.ReadAllText(pdf))
        ' The generated PDF is the only document handed to the viewer.
        Assert.EndsWith("/tmp/" & IO.Path.GetFileName(pdf), Dados.Abertos().Single())
        f.Close()
    End Sub

    <Fact>
    Public Sub ImprimeASegundaViaDoPedido()
        Dim f = Cliente()
        ' The copy is written as RetiraEmAberto.pdf in the working folder.
        IO.File.Delete("RetiraEmAberto.pdf")
        f.cmdRelatorioCupom.PerformClick()
        Assert.StartsWith("%PDF", IO.File.ReadAllText("RetiraEmAberto.pdf"))
        Assert.EndsWith("RetiraEmAberto.pdf", Dados.Abertos().Single())
        f.Close()
    End Sub

    <Fact>
    Public Sub ImprimeASegundaViaComDescriçãoLonga()
        Dim f = Cliente()
        ' A long product description must still produce a valid PDF.
        Dados.Consultar("emp01.mdb", "update produtos set estoque_descrição = ? where estoque_codigo = 'P1'", "LANCHE NATURAL DE FRANGO COM CENOURA, ALFACE E TOMATE")
        IO.File.Delete("RetiraEmAberto.pdf")
        f.cmdRelatorioCupom.PerformClick()
        Assert.StartsWith("%PDF", IO.File.ReadAllText("RetiraEmAberto.pdf"))
        f.Close()
    End Sub

    <Fact>
    Public Sub ImprimeORelatórioGeral()
        Dim f = Abrir()
        For Each arquivo As String In IO.Directory.GetFiles(Dados.Pasta & "Arquivos")
            IO.File.Delete(arquivo)
        Next
        ' In the report options form, print and then close.
        Caixas.AoAbrir = Sub(x As Form)
                             Partes.Controle(Of Button)(x, "cmdImprimir").PerformClick()
                             x.Close()
                         End Sub
        f.cmdRelatorioGeral.PerformClick()
        ' The report is named Relatorio-Retira-*.pdf and written to the Arquivos folder.
        Dim pdf As String = IO.Directory.GetFiles(Dados.Pasta & "Arquivos", "Relatorio-Retira-*.pdf").Single()
        Assert.StartsWith("%PDF", IO.File.ReadAllText(pdf))
        Assert.EndsWith("/Arquivos/" & IO.Path.GetFileName(pdf), Dados.Abertos().Single())
        f.Close()
    End Sub

    <Fact>
    Public Sub EnviaOExtratoDoPeríodoPorEmail()
        Dim f = Abrir()
        Dim porta As Integer, pasta As String = Dados.Pasta & "mensagens/"
        ' Starts a local mail server that writes each received message into pasta and returns its
        ' port in porta. Kill in Finally stops it even when an assertion fails.
        Dim smtp As Process = Correio.Iniciar(pasta, porta)
        Try
            ' The Retira section points mail at the local server without SSL.
            IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[Retira]" & vbCrLf & "smtp=127.0.0.1" & vbCrLf & "porta=" & porta & vbCrLf & "SSL=N" & vbCrLf & "email=loja@exemplo.com.br" & vbCrLf & "timeout=10000" & vbCrLf)
            IO.File.WriteAllBytes(Dados.Pasta & "logoEmpresa.jpg", New Byte() {})
            Dim obs As String = ""
            ' In the management form, Button3 lists, CheckSelecionar selects all and Button1
            ' sends; the result text in Obs is kept for checking.
            Caixas.AoAbrir = Sub(x As Form)
                                 Partes.Controle(Of Button)(x, "Button3").PerformClick()
                                 Partes.Controle(Of CheckBox)(x, "CheckSelecionar").Checked = True
                                 Partes.Controle(Of Button)(x, "Button1").PerformClick()
                                 obs = Partes.Controle(Of TextBox)(x, "Obs").Text
                                 x.Close()
                             End Sub
            f.Button2.PerformClick()
            Assert.Contains("E-mail enviado para: ALUNO UM", obs)
            ' Exactly one message, addressed to the customer's email from clientes.
            Dim mensagem As String = IO.File.ReadAllText(IO.Directory.GetFiles(pasta).Single())
            Assert.Contains("X-Envelope-To: aluno@exemplo.com.br", mensagem)
            ' The email log is the only document handed to the viewer.
            Assert.EndsWith("/logemail.dat", Dados.Abertos().Single())
            Assert.Contains("Ocorrencias de email", IO.File.ReadAllText(Dados.Pasta & "logemail.dat"))
        Finally
            smtp.Kill()
        End Try
        f.Close()
    End Sub

    <Fact>
    Public Sub EnviaOExtratoPeloWhatsApp()
        Dim f = Abrir()
        ' A second customer with an open pickup: "Selecionar todos" sends both statements.
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial, Email, situação) values (11, 'ALUNO DOIS', 'dois@exemplo.com.br', 1)")
        Dados.Consultar("emp01.mdb", "insert into retirada (cliente, pedido, produto, qte, valor, vendedor, flag, desconto, data) values (11, '110', 'P2', 1, 3, 7, '0', 0, ?)", Today)
        ' Lower-case section name, with the chat option on and Mensagem1 as the text that opens
        ' each message.
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[retira]" & vbCrLf & "whatsApp=S" & vbCrLf & "Mensagem1=Extrato da cantina" & vbCrLf)
        Dim visível As Boolean
        Dim mensagem As String = ""
        Dim erro As Exception = Nothing
        Caixas.AoAbrir = Sub(x As Form)
                             ' Only the management form is driven and other forms pass through.
                             ' Exceptions are kept in erro so they can be asserted once the click
                             ' returns.
                             If Not TypeOf x Is FrmGerenciar Then Return
                             Try
                                 visível = Partes.Controle(Of Button)(x, "BtnWhatsApp").Visible
                                 mensagem = Partes.Controle(Of TextBox)(x, "txtMensagemAdicional").Text
                                 Partes.Controle(Of CheckBox)(x, "CheckSelecionar").Checked = False   ' as an earlier opening may leave it
                                 Partes.Controle(Of Button)(x, "Button3").PerformClick()
                                 Partes.Controle(Of CheckBox)(x, "CheckSelecionar").Checked = True
                                 Partes.Controle(Of Button)(x, "BtnWhatsApp").PerformClick()
                             Catch ex As Exception
                                 erro = ex
                             End Try
                             x.Close()
                         End Sub
        f.Button2.PerformClick()
        Assert.Null(erro)
        Assert.True(visível)
        Assert.Equal("Extrato da cantina", mensagem)
        ' The addresses go to the browser (the viewer stand-in, preloaded by tests/run.sh).
        Dim endereços As String() = Dados.Abertos(2)
        Assert.Equal(2, endereços.Length)
        Assert.StartsWith("https://wa.me/5511900000000?text=Extrato%20da%20cantinaNome%20do%20Aluno%3A%20ALUNO%20UM", endereços(0))
        Assert.Contains("Atenciosamente%2C%20EMPRESA%20DEMONSTRA%C3%87%C3%83O%20LTDA", endereços(0))
        Assert.StartsWith("https://wa.me/5511900000000?text=Extrato%20da%20cantinaNome%20do%20Aluno%3A%20ALUNO%20DOIS", endereços(1))
        f.Close()
    End Sub

    <Fact>
    Public Sub AlteraADataDasRetirasSelecionadas()
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(x As Form)
                             Partes.Controle(Of Button)(x, "Button3").PerformClick()
                             Dim grade = Partes.Controle(Of DataGridView)(x, "DataGridView1")
                             grade.ClearSelection()
                             ' Only the P1 row is selected, so only its date changes to the new
                             ' one, and P2 keeps today.
                             grade.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = "P1").Selected = True
                             Partes.Controle(Of DateTimePicker)(x, "AlterarData").Value = New Date(2026, 1, 15)
                             Partes.Controle(Of Button)(x, "Button1").PerformClick()
                             x.Close()
                         End Sub
        f.Button4.PerformClick()
        Assert.Contains("Operação concluída, foram atualizados 1", Caixas.Textos)
        Assert.Equal(New Date(2026, 1, 15), CDate(Dados.Consultar("emp01.mdb", "select data from retirada where pedido='100' and produto='P1'")))
        Assert.Equal(Today, CDate(Dados.Consultar("emp01.mdb", "select data from retirada where pedido='100' and produto='P2'")))
        f.Close()
    End Sub

    <Fact>
    Public Sub LimpaESai()
        Dim f = Cliente()
        ' Clearing empties the name and unbinds the grid; Sair hides the form.
        f.cmdLimpar.PerformClick()
        Assert.Equal("", f.txtNome.Text)
        Assert.Null(f.dgvRetira.DataSource)
        f.BtnSair.PerformClick()
        Assert.False(f.Visible)
    End Sub
End Class
