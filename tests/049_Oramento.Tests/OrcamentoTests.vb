' Exercises the quote form end to end against freshly built databases and an estoque.ini rewritten
' per test. Abrir seeds one customer, two products and the lookup tables, then shows the form.
' Novo drives the form the way a user would: new quote, customer code plus Enter, then product,
' Enter, quantity and save for each line. Each test then checks the form's fields and totals and
' the rows written to orçamentos, orça_itens and pedidos. Message texts land in Caixas.Textos, and
' Caixas.AoAbrir lets a test work the dialogs the form opens before control returns to it.
Imports Xunit

''' <summary>
''' Every test rewrites the same database files and estoque.ini under Dados.Pasta, so the tests
''' share the "Serial" collection and xUnit does not run them in parallel.
''' </summary>
<Collection("Serial")>
Public Class OrcamentoTests

    ''' <summary>
    ''' Runs once, before the first test of the class, so every test works in the folder set up by
    ''' Dados.AjustarPasta.
    ''' </summary>
    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>
    ''' Dados.Criar comes first so each test starts from empty tables; the inserts follow and must
    ''' precede the Show, because the form fills its combos and company list when it opens.
    ''' </summary>
    Private Function Abrir() As Orcamento
        Dados.Criar()
        For Each linha As String In {"insert into condições (descrição) values ('30 DIAS')", "insert into vendedores (código, nome) values (7, 'ANA')",
                                     "insert into Transportadora (Código, Empresa) values (4, 'RODOMAXLOG ARMAZENAGEM E LOGISTICA LTDA')",
                                     "insert into situação (sit_descrição) values ('A VISTA')",
                                     "insert into clientes (CodigoCliente, RazaoSocial, Email, pessoa, situação) values (10, 'ALFA LTDA', 'alfa@exemplo.com.br', 'J', 1)",
                                     "insert into Enderecos (codcli, codigo, rua, estado) values (10, 1, 'RUA A', 'MG')",
                                     "insert into Telefones (CodCli, Codigo, Telefone) values (10, 1, '1133334444')",
                                     "insert into estados (sigla, estado, icms, aliqinterna) values ('MG', 'MINAS GERAIS', 12, 18)",
                                     "insert into produtos (estoque_ativo, comissionar, estoque_codigo, estoque_descrição, estoque_avista, estoque_tabela, estoque_promocao, ncm, sittributária) values ('1', '0', 'P1', 'PARAFUSO', 10, 12, 8, '7318.15.00', '000')",
                                     "insert into produtos (estoque_ativo, comissionar, estoque_codigo, estoque_descrição, estoque_avista, estoque_tabela, estoque_promocao) values ('1', '0', 'P2', 'PORCA', 2, 3, 1)"}
            ' Each statement runs against emp01.mdb, the company file the first test expects in
            ' the connection string.
            Dados.Consultar("emp01.mdb", linha)
        Next
        Caixas.Responder()
        ' Caixas.Responder runs before the form is created, so any message the form shows while
        ' loading is already caught.
        Dim f = Partes.Formulário(Of Orcamento)()
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Calls a private event handler by name with a KeyPressEventArgs, since setting Text alone
    ''' raises no key event; ChrW(13) is Enter.
    ''' </summary>
    Private Sub Teclar(f As Orcamento, handler As String, campo As Control, tecla As Char)
        Partes.Chamar(f, handler, campo, New KeyPressEventArgs(tecla))
    End Sub

    ''' <summary>A new quote for customer 10 with its lines (product, quantity).</summary>
    Private Sub Novo(f As Orcamento, ParamArray itens() As Object)
        f.bnt_novo.PerformClick()
        f.txtcodigo.Text = "10"
        Teclar(f, "Códigos_KeyPress", f.txtcodigo, ChrW(13))
        ' P1 and 2 give one line worth 2 × 10 = 20, because customer 10 is on 'A VISTA' and P1's
        ' estoque_avista is 10.
        For i As Integer = 0 To itens.Length - 1 Step 2
            f.txtproduto.Text = itens(i)
            Teclar(f, "txtproduto_KeyPress", f.txtproduto, ChrW(13))
            f.txtquantidade.Text = itens(i + 1)
            f.btngrava.PerformClick()
        Next
    End Sub

    <Fact>
    Public Sub AbreATelaComAEmpresaEOsCadastros()
        Dim f = Abrir()
        Assert.Empty(Caixas.Textos)
        ' Backslashes become forward slashes so the path can match Dados.Pasta whatever separators
        ' the module writes.
        Assert.Contains(Dados.Pasta & "emp01.mdb", OrcamentoModulo.ConnectionString.Replace("\", "/"))
        Assert.Equal("30 DIAS", f.cmbPag.Text)
        ' The selected responsible person and carrier are the only seeded rows, codes 7 and 4.
        Assert.Equal(7, CInt(f.cmbresponsavel.SelectedValue))
        Assert.Equal(4, CInt(f.cmbtransportadora.SelectedValue))
        Assert.True(f.ComboEmpresas.Items.Count = 1 AndAlso f.ComboEmpresas.SelectedIndex = 0)
        f.Close()
    End Sub

    <Fact>
    Public Sub NovoOrçamentoTomaOPróximoNúmeroELimparEsvazia()
        Dim f = Abrir()
        ' Quote 41 already exists, so the new quote should get 42; Today fills the ? parameter.
        Dados.Consultar("emp01.mdb", "insert into orçamentos (número, data, cliente) values (41, ?, 10)", Today)
        Novo(f, "P1", "2")
        Assert.Equal("42", f.txtnumero.Text)
        Assert.Equal("ALFA LTDA", f.txtcliente.Text)
        Assert.Equal("alfa@exemplo.com.br", f.TxtEmail.Text)
        Assert.Equal("A VISTA", f.TxtTabela.Text)
        Assert.Equal(1, f.Datagriditem.Rows.Count)
        Assert.Equal("20,00", f.lbltotal.Text)
        ' Cancelling must clear the number and the grid, and Sair must hide the form.
        f.cancelar_orcamento.PerformClick()
        Assert.Equal("", f.txtnumero.Text)
        Assert.Equal(0, f.Datagriditem.Rows.Count)
        f.Sair.PerformClick()
        Assert.False(f.Visible)
    End Sub

    <Fact>
    Public Sub EscolheOClienteNaPesquisa()
        Dim f = Abrir()
        f.bnt_novo.PerformClick()
        ' F3 opens the customer search, and this callback runs when that form opens: it puts the
        ' cursor on the first row, which is customer 10, then double-clicks it to send the code
        ' back.
        Caixas.AoAbrir = Sub(x As Form)
                             Dim grade = Partes.Controle(Of DataGridView)(x, "DataExplorarClientes")
                             grade.CurrentCell = grade.Rows(0).Cells(0)
                             Partes.Chamar(x, "DataGridViewProcuraProduto_DoubleClick")
                         End Sub
        Partes.Chamar(f, "Orcamento_KeyDown", f, New KeyEventArgs(Keys.F3))
        Assert.Equal("10", f.txtcodigo.Text)
        Teclar(f, "Códigos_KeyPress", f.txtcodigo, ChrW(13))
        Assert.Equal("ALFA LTDA", f.txtcliente.Text)
        ' After Enter the private field estado holds the customer's address state, which the tax
        ' tests depend on.
        Assert.Equal("MG", CType(Partes.Membro(f, "estado"), Model.Estados).Sigla)
        f.Close()
    End Sub

    <Fact>
    Public Sub GravaAlteraEExcluiItens()
        Dim f = Abrir()
        ' PermitirDesconto is written before the quote is built so the discount field is honoured
        ' when the edited line is saved.
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[Orcamento]" & vbCrLf & "PermitirDesconto=S" & vbCrLf)
        Novo(f, "P1", "2", "P2", "5")
        ' The second line saved gets lançamento 2, so lines are numbered in insertion order within
        ' quote 1.
        Assert.Equal(2, CInt(Dados.Consultar("emp01.mdb", "select lançamento from orça_itens where número=1 and produto='P2'")))
        f.Datagriditem.CurrentCell = f.Datagriditem.Rows(0).Cells(0)
        ' A double-click loads row 0 back into the entry fields, and saving then replaces that
        ' line rather than adding a new one.
        Partes.Chamar(f, "Datagriditem_DoubleClick")
        f.txtquantidade.Text = "4"
        f.txtdesconto.Text = "10"
        f.btngrava.PerformClick()
        ' The discount is a percentage: 4 × 10 = 40, less 10%, leaves 36. The total then shows 36
        ' + 5 × 2 = 46.
        Assert.Equal(36D, CDec(Dados.Consultar("emp01.mdb", "select qte*valor-descto from orça_itens where número=1 and lançamento=1")))
        Assert.Equal("46,00", f.lbltotal.Text)
        f.Datagriditem.CurrentCell = f.Datagriditem.Rows(1).Cells(0)
        ' Delete on the grid removes the current row, P2, from orça_itens as well, so the total
        ' drops back to 36.
        Partes.Chamar(f, "Datagriditem_KeyDown", f.Datagriditem, New KeyEventArgs(Keys.Delete))
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from orça_itens where produto='P2'")))
        Assert.Equal("36,00", f.lbltotal.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub PreçoDoClienteEDescontoMáximo()
        Dim f = Abrir()
        ' TabelaCliente makes the customer's own price list win, and DescontoMaximo sets the
        ' ceiling checked on save.
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[Orcamento]" & vbCrLf & "TabelaCliente=S" & vbCrLf & "PermitirDesconto=S" & vbCrLf & "DescontoMaximo=10" & vbCrLf)
        Dados.Consultar("emp01.mdb", "insert into ClienteProduto (cliente, produto, valor) values (10, 'P1', 9)")
        Novo(f, "P1", "2")
        ' The ClienteProduto price of 9 replaces P1's list price: 2 × 9 = 18.
        Assert.Equal("18,00", f.lbltotal.Text)
        f.txtproduto.Text = "P2"
        Teclar(f, "txtproduto_KeyPress", f.txtproduto, ChrW(13))
        ' P2 has no customer price, so it falls back to estoque_avista, 2.
        Assert.Equal("2,00", f.txtUnitario.Text)
        f.txtdesconto.Text = "20"
        f.btngrava.PerformClick()
        ' A 20% discount is over the 10% limit, so the save is refused with a message and
        ' orça_itens keeps its one row.
        Assert.Contains("Desconto Acima do Máximo Permitido.", Caixas.Textos)
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from orça_itens")))
        f.Close()
    End Sub

    <Fact>
    Public Sub GravaEAbreOOrçamento()
        Dim f = Abrir()
        Novo(f, "P1", "2")
        f.RadioButton2.Checked = True
        f.txtFrete.Text = "5,00"
        ' The total takes in the freight once txtFrete loses focus: 20 + 5 = 25.
        Partes.Chamar(f, "txtFrete_LostFocus")
        Assert.Equal("25,00", f.lbltotal.Text)
        f.TxtObs.Text = "URGENTE"
        f.GravarOrçamento.PerformClick()
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from orçamentos")))
        ' Saving the quote stores the payment condition, the "Aprovado" state set by RadioButton2,
        ' the notes and the customer in one row.
        Assert.Equal("30 DIAS|Aprovado|URGENTE|10", CStr(Dados.Consultar("emp01.mdb", "select condições & '|' & Label14 & '|' & Anotação5 & '|' & cliente from orçamentos where número=1")))
        f.cancelar_orcamento.PerformClick()
        f.txtnumero.Text = "1"
        ' Enter on the number field reloads quote 1, bringing back the customer, the radio choice,
        ' the line and the total with freight.
        Partes.Chamar(f, "txtnumero_KeyDown", f.txtnumero, New KeyEventArgs(Keys.Enter))
        Assert.Equal("ALFA LTDA", f.txtcliente.Text)
        Assert.True(f.RadioButton2.Checked)
        Assert.Equal(1, f.Datagriditem.Rows.Count)
        Assert.Equal("25,00", f.lbltotal.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub AbreOKitNosSeusItens()
        Dim f = Abrir()
        ' P1 is a kit made of 2 × P2.
        Dados.Consultar("emp01.mdb", "insert into kit (codpro, item, qtde) values ('P1', 'P2', 2)")
        Novo(f, "P2", "1", "P1", "3")
        ' Row 1 is P1. The two lines already hold lançamento 1 and 2, so the kit's expanded line
        ' is looked up as lançamento 3 and P1 leaves orça_itens.
        f.Datagriditem.CurrentCell = f.Datagriditem.Rows(1).Cells(0)
        f.AbrirKit.PerformClick()
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from orça_itens where produto='P1'")))
        Assert.Equal(6D, CDec(Dados.Consultar("emp01.mdb", "select qte*valor from orça_itens where lançamento=3")))
        f.Close()
    End Sub

    <Fact>
    Public Sub AtualizaOsPreçosPelaTabela()
        Dim f = Abrir()
        Novo(f, "P1", "2")
        f.TxtTabela.Text = "TABELA"
        f.AtualizarPreços.PerformClick()
        Assert.Equal(12D, CDec(Dados.Consultar("emp01.mdb", "select valor from orça_itens where produto='P1'")))
        Assert.Equal("24,00", f.lbltotal.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub CalculaOIcmsSTDoEstadoDoCliente()
        Dim f = Abrir()
        ' These rows must exist before the form is built, so the first form is closed and a new
        ' one is created after them.
        Dados.Consultar("empresa.mdb", "update empresa set Empresa='ABASTECE PEÇAS LTDA'")
        Dados.Consultar("emp01.mdb", "insert into synezapro (Estado, NCM, CSON) values ('MG', '73181500', '500')")
        f.Close()
        f = Partes.Formulário(Of Orcamento)()
        f.Show()
        Novo(f, "P1", "10")
        f.Impostos.PerformClick()
        ' For 10 × P1, worth 100, the ST tax comes out at 14,63 and is added to the total, giving
        ' 114,63.
        Assert.Equal("14,63", f.txtIcmsST.Text)
        Assert.Equal("114,63", f.lbltotal.Text)
        Assert.Equal(14.63D, CDec(Dados.Consultar("emp01.mdb", "select valicmsst from orça_itens where produto='P1'")))
        f.Close()
    End Sub

    <Fact>
    Public Sub OIcmsSTPorDentroRateiaOFreteInteiroEAceitaOFreteEmBranco()
        Dim f = Abrir()
        Dados.Consultar("empresa.mdb", "update empresa set Empresa='ABASTECE PEÇAS LTDA'")
        Dados.Consultar("emp01.mdb", "insert into synezapro (Estado, NCM, CSON) values ('MG', '73181500', '500')")
        ' RegrasDifalPorDentro is written before the form is rebuilt so the new form sees it.
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[NotaFiscal]" & vbCrLf & "RegrasDifalPorDentro=S" & vbCrLf)
        f.Close()
        f = Partes.Formulário(Of Orcamento)()
        f.Show()
        Novo(f, "P1", "10")
        ' The only line takes all the freight: (100 + 10) at 12% in, 18% inside MG.
        f.txtFrete.Text = "10,00"
        ' calcula_total is called directly because setting Text raises no LostFocus to bring the
        ' freight into the totals.
        f.calcula_total()
        f.Impostos.PerformClick()
        ' Worked with 110: the own tax is 13,20, the base is (110 − 13,20) / 0,82 = 118,05, at 18%
        ' that is 21,25, and less 13,20 leaves 8,05.
        Assert.Equal("8,05", f.txtIcmsST.Text)
        f.txtFrete.Text = ""
        ' With the freight field blank the base is 100: (100 − 12) / 0,82 × 0,18 − 12 = 7,32, and
        ' no conversion error is raised.
        f.Impostos.PerformClick()
        Assert.Equal("7,32", f.txtIcmsST.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub GeraOPedidoDosItensSelecionados()
        Dim f = Abrir()
        ' The order counter starts at 100, so the generated order should be 101 and the counter
        ' should be stored as 101.
        Dados.Consultar("emp01.mdb", "update status set PedidoVenda=100")
        Novo(f, "P1", "2", "P2", "5")
        f.Datagriditem.ClearSelection()
        f.Datagriditem.Rows(0).Selected = True
        f.GerarPedido.PerformClick()
        Assert.Contains("Pedido Gerado: 101", Caixas.Textos)
        Assert.Equal(101, CInt(Dados.Consultar("emp01.mdb", "select PedidoVenda from status")))
        Assert.Equal("P1|7", CStr(Dados.Consultar("emp01.mdb", "select produto & '|' & vendedor from pedidos where número=101 and lançamento=1")))
        Assert.Equal(20D, CDec(Dados.Consultar("emp01.mdb", "select valor from pedidos where número=101 and lançamento=0")))
        ' Afterwards the quote lines differ in their pedido mark: the largest is 'P' and the
        ' smallest is '0'.
        Assert.Equal("P|0", CStr(Dados.Consultar("emp01.mdb", "select max(pedido) & '|' & min(pedido) from orça_itens")))
        f.Close()
    End Sub

    <Fact>
    Public Sub OFreteEntraComoLinhaDoPedido()
        Dim f = Abrir()
        Dados.Consultar("emp01.mdb", "update status set PedidoVenda=100")
        ' A product with code 01000 must exist for the freight to be added as an order line.
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_ativo, comissionar, estoque_codigo, estoque_descrição) values ('1', '0', '01000', 'FRETE(MP)')")
        Novo(f, "P1", "2")
        f.txtFrete.Text = "15,00"
        f.Datagriditem.SelectAll()
        f.GerarPedido.PerformClick()
        Assert.Equal(15D, CDec(Dados.Consultar("emp01.mdb", "select valor from pedidos where número=101 and produto='01000' and lançamento=2")))
        Assert.Equal(35D, CDec(Dados.Consultar("emp01.mdb", "select valor from pedidos where número=101 and lançamento=0")))
        f.Close()
    End Sub

    <Fact>
    Public Sub CotaOFreteDoOrçamentoEEscolheATransportadora()
        Dim f = Abrir()
        Dados.Consultar("emp01.mdb", "update Enderecos set cidade='Belo Horizonte'")
        ' These dimensions and net weight are what the quote is priced from, with the weight
        ' scaled by the quantity.
        Dados.Consultar("emp01.mdb", "update produtos set Altura=10, Largura=10, Comprimento=10, estoque_pesoliq=1.5 where estoque_codigo='P1'")
        Dados.Consultar("Transporte.mdb", "insert into Municípios (Estado, Município, Sedex, [Sedex-Prazo]) values ('MG', 'BELO HORIZONTE', 'Capital', '2')")
        Dados.Consultar("Transporte.mdb", "insert into Sedex (Pesode, Pesoaté, [MG-Capital]) values (2001, 3000, 25)")
        Novo(f, "P1", "2")
        ' The quote is saved before the freight is quoted.
        f.GravarOrçamento.PerformClick()
        Dim linhas As New List(Of String)
        ' Only the freight choice dialog is handled. Every row it offers is recorded as
        ' pipe-joined cells, then the first row is picked and confirmed.
        Caixas.AoAbrir = Sub(x As Form)
                             If Not TypeOf x Is FrmSelecionarFrete Then Return
                             Dim grade = Partes.Controle(Of DataGridView)(x, "DataGridViewSelecionarFrete")
                             For Each linha As DataGridViewRow In grade.Rows
                                 linhas.Add(String.Join("|", linha.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value))))
                             Next
                             grade.Rows(0).Selected = True
                             Partes.Controle(Of Button)(x, "Button1").PerformClick()
                         End Sub
        f.CalcularFrete.PerformClick()
        ' 2 x 1,5 kg in the 2001-3000 g band of Sedex for a capital of MG, plus 50%.
        Assert.Equal({"Sedex|37,50|2"}, linhas)
        ' The confirmed price is written into the quote's freight field.
        Assert.Equal("37,50", f.txtFrete.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ClonaOOrçamentoParaOutroCliente()
        Dim f = Abrir()
        ' The second customer is given an address and a phone, like customer 10 in Abrir.
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial) values (11, 'BETA SA')")
        Dados.Consultar("emp01.mdb", "insert into Enderecos (codcli, codigo, rua, estado) values (11, 1, 'RUA B', 'SP')")
        Dados.Consultar("emp01.mdb", "insert into Telefones (CodCli, Codigo, Telefone) values (11, 1, '1155556666')")
        Novo(f, "P1", "2", "P2", "5")
        f.GravarOrçamento.PerformClick()
        Dim explorar = Partes.Formulário(Of ExplorarClientes)()
        explorar.Show()
        Dim grade = Partes.Controle(Of DataGridView)(explorar, "DataExplorarClientes")
        grade.ClearSelection()
        grade.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = 11).Selected = True
        ' Button3 on the customer explorer copies the saved quote 1 to each selected customer, so
        ' BETA SA gets quote 2 with both lines.
        Partes.Controle(Of Button)(explorar, "Button3").PerformClick()
        Assert.Contains("Operação concluída, foram gerados 1 orçamentos.", Caixas.Textos)
        Assert.Equal(11, CInt(Dados.Consultar("emp01.mdb", "select cliente from orçamentos where número=2")))
        Assert.Equal(2, CInt(Dados.Consultar("emp01.mdb", "select count(*) from orça_itens where número=2")))
        explorar.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub ImprimeOOrçamentoEmPdf()
        Dim f = Abrir()
        Dim pdf As String = Dados.Pasta & "orçamento-11.pdf"
        ' The old PDF is deleted first so the check reads a file this print produced.
        IO.File.Delete(pdf)
        Novo(f, "P1", "2")
        f.ToolStripButton1.PerformClick()
        Assert.StartsWith("%PDF", IO.File.ReadAllText(pdf))
        f.Close()
    End Sub

    ''' <summary>The SMTP stand-in on a free port (its messages in mensagens/), once it answers; estoque.ini points at it.</summary>
    Private Function ServidorSmtp() As Process
        ' Correio.Iniciar sets porta through ByRef, and that port is then written into estoque.ini
        ' next to SSL=N and a 10 s timeout.
        Dim porta As Integer
        Dim smtp As Process = Correio.Iniciar(Dados.Pasta & "mensagens/", porta)
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[Orcamento]" & vbCrLf & "smtp=127.0.0.1" & vbCrLf & "porta=" & porta & vbCrLf & "SSL=N" & vbCrLf & "email=loja@exemplo.com.br" & vbCrLf & "timeout=10000" & vbCrLf)
        Return smtp
    End Function

    <Fact>
    Public Sub EnviaOOrçamentoPorEmail()
        Dim f = Abrir()
        Dim pasta As String = Dados.Pasta & "mensagens/"
        Dim smtp = ServidorSmtp()
        Try
            Novo(f, "P1", "2")
            ' The PDF is deleted beforehand so its content in the message comes from printing
            ' during the send.
            IO.File.Delete(Dados.Pasta & "orçamento-11.pdf")
            f.enviarEmail.PerformClick()
            Assert.Contains("E-mail Enviado Com Sucesso", Caixas.Textos)
            ' Single also checks that exactly one message reached the mail folder.
            Dim mensagem As String = IO.File.ReadAllText(IO.Directory.GetFiles(pasta).Single())
            Assert.Contains("alfa@exemplo.com.br", mensagem)
            Assert.Contains("JVBERi0xL", mensagem)   ' the printed quote, "%PDF-1"
        Finally
            ' The mail process is ended in Finally so it does not outlive a failed assertion.
            smtp.Kill()
        End Try
        f.Close()
    End Sub

    <Fact>
    Public Sub GravaAsConfiguraçõesComASenhaTestaOEmailEEscolheAImpressora()
        Dim f = Abrir()
        Dim smtp = ServidorSmtp()
        ' The password dialog opens first; only after it accepts SenhaNova does the settings form
        ' appear. There the test sends a test e-mail, then changes printer, SMTP host and customer
        ' price option and saves.
        Caixas.AoAbrir = Sub(x As Form)
                             If TypeOf x Is frmsenha Then
                                 Partes.Controle(Of TextBox)(x, "TxtSenha").Text = "SenhaNova"
                                 Partes.Controle(Of Button)(x, "Button1").PerformClick()
                             ElseIf TypeOf x Is FrmConfiguraçãoINI Then
                                 Partes.Chamar(x, "Button3_Click_1")
                                 Partes.Controle(Of ComboBox)(x, "ComboImpressoras").SelectedItem = "PDF"
                                 Partes.Controle(Of TextBox)(x, "txtSMTP").Text = "smtp.exemplo.com.br"
                                 Partes.Controle(Of CheckBox)(x, "ckbTabelaCliente").Checked = True
                                 Partes.Controle(Of Button)(x, "Button1").PerformClick()
                             End If
                         End Sub
        f.btnConfig.PerformClick()
        ' The test message has already been received by the time btnConfig returns, so the mail
        ' process can stop before the checks.
        smtp.Kill()
        Assert.Contains("Email enviado com sucesso!", Caixas.Textos)
        Assert.Single(IO.Directory.GetFiles(Dados.Pasta & "mensagens/"))
        Assert.Contains("Alterações serão atualizadas apenas ao reiniciar o sistema", Caixas.Textos)
        Assert.Equal("smtp.exemplo.com.br", OrcamentoModulo.Fu_le_Meuini("Orcamento", "SMTP", 100))
        Assert.Equal("S", OrcamentoModulo.Fu_le_Meuini("Orcamento", "TabelaCliente", 3))
        Assert.Equal("PDF", OrcamentoModulo.Fu_le_Meuini("Orcamento", "ImpressoraPadrao", 100))
        f.Close()
    End Sub

    <Fact>
    Public Sub ConfiguraçõesSemDescontoMáximoNãoSãoGravadasEOTesteSemRemetenteAvisa()
        ' Opening and closing the quote form sets up the databases, so the settings form can then
        ' be opened on its own.
        Abrir().Close()
        Dim x = Partes.Formulário(Of FrmConfiguraçãoINI)()
        x.Show()
        Partes.Controle(Of TextBox)(x, "TxtEmail").Text = ""
        ' With no sender address the test send reports an error, and the wait cursor is put back
        ' to Default.
        Partes.Chamar(x, "Button3_Click_1")
        Assert.StartsWith("Erro ao enviar e-mail", Caixas.Textos.Last())
        Assert.Equal(Cursors.Default, x.Cursor)
        Partes.Controle(Of CheckBox)(x, "ckbPermitirDesconto").Checked = True
        Partes.Controle(Of TextBox)(x, "txtDescontoMax").Text = ""
        Partes.Controle(Of TextBox)(x, "txtSMTP").Text = "smtp.exemplo.com.br"
        ' Saving with discounts allowed but no maximum is refused, so estoque.ini gets no SMTP key
        ' and reading it returns "".
        Partes.Controle(Of Button)(x, "Button1").PerformClick()
        Assert.Equal("Preencha o desconto máximo", Caixas.Textos.Last())
        Assert.Equal("", OrcamentoModulo.Fu_le_Meuini("Orcamento", "SMTP", 100))
        x.Close()
    End Sub

End Class
