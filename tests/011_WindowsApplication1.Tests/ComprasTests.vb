' Tests the purchase-order screen Compras over a freshly created emp01.mdb. Abrir closes any open
' forms and writes estoque.ini from the given lines. It then seeds supplier 7, two products, the
' order counter and a payment condition, and shows the screen. AbrirPedido adds order 5 with two
' items and loads it by Enter on its number. Item and Enter drive the screen as a user would, by
' setting text boxes and calling the KeyPress handlers. Each test then checks the tables through
' Valor, the screen's totals, files under the test folder, or the messages Caixas collected.
Imports System.IO
Imports Xunit

<Collection("Serial")>
Public Class ComprasTests

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>
    ''' Runs a query on emp01.mdb with positional ? parameters and returns what Dados.Consultar
    ''' gives back. The asserts use it for single values, and counts come back as Long.
    ''' </summary>
    Private Shared Function Valor(sql As String, ParamArray valores() As Object) As Object
        Return Dados.Consultar("emp01.mdb", sql, valores)
    End Function

    Private Shared Sub Ini(ParamArray linhas() As String)
        ' Each ParamArray item becomes one line, so Ini("[notafiscal]", "RegrasPorEstado=S")
        ' writes a section header and one key. With no arguments the file is written empty.
        File.WriteAllLines(Dados.Pasta & "estoque.ini", linhas)
    End Sub

    ' Fresh data (supplier 7 in SP, products 00001/00002, order counter 40), the Compras screen open as the program starts it.
    Private Shared Function Abrir(ParamArray linhas() As String) As Compras
        ' ToList copies the collection first, because closing a form removes it from
        ' Application.OpenForms while it is being enumerated.
        For Each aberto In Application.OpenForms.Cast(Of Form).ToList()
            aberto.Close()
        Next
        Dados.Criar()
        Ini(linhas)
        Valor("insert into fornecedores (forn_codigo, forn_razao, forn_estado, forn_email, forn_obs) values (7, 'TINTAS SA', 'SP', 'vendas@tintas.com', 'FABRICANTE')")
        ' Each string is code|description|stock|barcode. With a minimum of 5, product 00001 (stock
        ' 2) falls below its minimum and 00002 (stock 9) does not.
        For Each p In {"00001|TINTA BRANCA|2|7890000000001", "00002|TINTA AZUL|9|7890000000002"}
            Dim c = p.Split("|"c)
            Valor("insert into produtos (estoque_codigo, estoque_descrição, estoque_customédio, ncm, cest, sittributária, estoque_anterior, entradas, saídas, estoque_minimo, estoque_unidade, estoque_codbarras, estoque_ativo, comissionar) values (?, ?, 10, '32091010', '0100100', '000', ?, 0, 0, 5, 'GL', ?, '1', '0')", c(0), c(1), CInt(c(2)), c(3))
        Next
        ' A counter of 40 makes 41 the next new order number.
        Valor("update status set pedidocompra=40")
        Valor("insert into condições (descrição) values ('30 DIAS')")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of Compras)()
        f.Show()
        Return f
    End Function

    ' Order 5 of supplier 7: 3 x 10,00 of 00001 and 1 x 90,00 of 00002, opened by Enter on its number.
    Private Shared Function AbrirPedido(ParamArray linhas() As String) As Compras
        Dim f = Abrir(linhas)
        Valor("insert into compras (Número, DataPedido, CodFor, Condições, Obs, Contato, Comprador, Situação) values (5, #03/15/2024#, 7, '30 DIAS', 'URGENTE', 'ANA', 'JOSE', '0')")
        Valor("insert into compras2 (número, contador, codproduto, Descrição, Quantidade, Valor, ValIpi, IcmsSubst, QtdeRecebida) values (5, 1, '00001', 'TINTA BRANCA', 3, 10, 1, 2, 0)")
        Valor("insert into compras2 (número, contador, codproduto, Descrição, Quantidade, Valor, ValIpi, IcmsSubst, QtdeRecebida) values (5, 2, '00002', 'TINTA AZUL', 1, 90, 0, 0, 0)")
        ' Order 5 is loaded by simulating Enter in the number box. LocalizaForn(7) then fills the
        ' supplier fields that AbreUmPedido checks.
        f.txtNumero.Text = "5"
        Enter(f, "txtNumero_KeyPress", f.txtNumero)
        f.LocalizaForn(7)
        Return f
    End Function

    Private Shared Sub Enter(f As Form, handler As String, caixa As Control)
        ' Character 13 is the carriage return that pressing Enter sends.
        Partes.Chamar(f, handler, caixa, New KeyPressEventArgs(ChrW(13)))
    End Sub

    ' Adds an item as the user does: supplier, product (Enter), quantity and price, then OK.
    Private Shared Sub Item(f As Compras, produto As String, qte As String, preço As String)
        f.txtCodFornecedor.Text = "7"
        f.LocalizaForn(7)
        f.txtCodProduto.Text = produto
        ' The product is typed as "1" or "2" while the stored rows use 00001 and 00002, so the
        ' screen has to complete the code with zeros.
        Enter(f, "txtCodProDuto_KeyPress", f.txtCodProduto)
        f.txtQTE.Text = qte
        f.txtValor.Text = preço
        f.btOK.PerformClick()
    End Sub

    <Fact>
    Public Sub Abre()
        Dim f = Abrir()
        Assert.Empty(Caixas.Textos)
        Assert.Contains("30 DIAS", f.cbCondPagto.Items.Cast(Of Object).Select(Function(x) CStr(x)))
        ' The compras folder under the test folder must exist once the screen has opened.
        Assert.True(Directory.Exists(Dados.Pasta & "compras"))
        f.Close()
    End Sub

    <Fact>
    Public Sub AbreUmPedido()
        Dim f = AbrirPedido()
        Assert.Equal({"00001", "00002"}, f.DataGridCompra.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Produto").Value)).ToArray())
        ' 3 x 10,00 + 1 x 90,00 = 120,00. Adding the IPI of 1 and the ST of 2 stored on the first
        ' item gives 123,00.
        Assert.Equal("120,00", f.txtTotalProdutos.Text)
        Assert.Equal("123,00", f.txtTotal.Text)
        Assert.Equal("30 DIAS", f.cbCondPagto.Text)
        Assert.Equal("TINTAS SA", f.txtRazaoFornecedor.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub IncluiItensNumNovoPedido()
        Dim f = Abrir()
        ' The delivery date chosen here is stored on each item row, as checked for 00001 below.
        f.DataEntregaProd.Value = #12/20/2030#
        Item(f, "1", "3", "12,50")
        Item(f, "2", "2", "20")
        ' The first item creates order 41 from the counter of 40, saves the counter and gives the
        ' order situação "0".
        Assert.Equal("41", f.txtNumero.Text)
        Assert.Equal(41, CInt(Valor("select pedidocompra from status")))
        Assert.Equal("0", Valor("select situação from compras where número=41"))
        Assert.Equal(2, CInt(Valor("select contador from compras2 where número=41 and codproduto='00002'")))
        Assert.Equal(#12/20/2030#, CDate(Valor("select DataEntrega from compras2 where número=41 and codproduto='00001'")).Date)
        ' 3 x 12,50 = 37,50, plus 2 x 20 = 40,00, gives 77,50.
        Assert.Equal("77,50", f.txtTotalProdutos.Text)
        ' The same product again changes its quantity and price.
        Item(f, "2", "4", "20")
        Assert.Equal(2L, Valor("select count(*) from compras2 where número=41"))
        Assert.Equal(4.0, CDbl(Valor("select Quantidade from compras2 where número=41 and codproduto='00002'")))
        f.Close()
    End Sub
    <Fact>
    Public Sub ExcluiItemEPedido()
        Dim f = AbrirPedido()
        ' The received quantity on 00002 must block its deletion.
        Valor("update compras2 set QtdeRecebida=1 where codproduto='00002'")
        ' A code that is no number is deleted too.
        Valor("update compras2 set codproduto='TB-1' where codproduto='00001'")
        ' Enter reloads the order so that the grid shows the renamed code.
        Enter(f, "txtNumero_KeyPress", f.txtNumero)
        ' Row 1 (00002, blocked) is tried before row 0, so the row indexes stay valid. Row 0
        ' (TB-1) is then deleted.
        For Each linha In {1, 0}
            f.DataGridCompra.ClearSelection()
            f.DataGridCompra.Rows(linha).Selected = True
            Partes.Chamar(f, "DataGridCompra_KeyDown", f.DataGridCompra, New KeyEventArgs(Keys.Delete))
        Next
        Assert.Contains("Item possui quantidade recebida, não pode ser excluído.", Caixas.Textos)
        Assert.Equal("00002", Valor("select codproduto from compras2 where número=5"))
        ' Only the 90,00 of 00002 is left.
        Assert.Equal("90,00", f.txtTotalProdutos.Text)
        Assert.Equal("00002", f.DataGridCompra.Rows.Cast(Of DataGridViewRow).Single().Cells("Produto").Value)
        ' Excluir must remove the items and the header of order 5 and clear the number box.
        f.Excluir.PerformClick()
        Assert.Equal(0L, Valor("select count(*) from compras2 where número=5"))
        Assert.Equal(0L, Valor("select count(*) from compras where número=5"))
        Assert.Equal("", f.txtNumero.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub GravaOCabeçalho()
        Dim f = AbrirPedido()
        f.txtContato.Text = "BETO"
        ' This screen date is stored in the DataPrevista column.
        f.DataEntrega.Value = #4/10/2024#
        f.CheckRecebido.Checked = True
        f.DataRecebida.Value = #4/12/2024#
        ' The status is picked by its text, and only the leading "2" is stored in Situação.
        f.ComboStatus.Text = "2 - Entregue"
        f.Salvar.PerformClick()
        Assert.Contains("Registro Atualizado Com Sucesso.", Caixas.Textos)
        Assert.Equal("BETO", Valor("select Contato from compras where número=5"))
        Assert.Equal("2", Valor("select Situação from compras where número=5"))
        Assert.Equal(#4/10/2024#, CDate(Valor("select DataPrevista from compras where número=5")))
        Assert.Equal(#4/12/2024#, CDate(Valor("select DataRecebida from compras where número=5")))
        f.Close()
    End Sub

    <Fact>
    Public Sub NãoDáComoGravadoUmPedidoQueNãoExiste()
        Dim f = AbrirPedido()
        ' With the number box empty, Salvar must neither report success nor add a header, so
        ' compras keeps only order 5.
        f.txtNumero.Text = ""
        f.Salvar.PerformClick()
        Assert.DoesNotContain("Registro Atualizado Com Sucesso.", Caixas.Textos)
        Assert.Equal(1L, Valor("select count(*) from compras"))
        f.Close()
    End Sub

    <Fact>
    Public Sub RateiaOFreteComICMSST()
        ' RegrasPorEstado=S in [notafiscal] turns on the per-state tax tables. The synezapro row
        ' gives NCM 32091010 in SP an MVA of 35 and an IPI of 10, and estados gives SP an ICMS of
        ' 18.
        Dim f = AbrirPedido("[notafiscal]", "RegrasPorEstado=S")
        Valor("insert into synezapro (Estado, NCM, MVA, ipi) values ('SP', '32091010', 35, 10)")
        Valor("insert into estados (sigla, estado, icms) values ('SP', 'SAO PAULO', 18)")
        f.txtFrete.Text = "40"
        ' The 40,00 of freight is split by item value over the 120,00 total: 30/120 x 40 = 10,00
        ' goes to 00001 and 90/120 x 40 = 30,00 goes to 00002.
        f.Button2.PerformClick()
        ' 00001: 30,00 + 10,00 of freight, IPI 10% = 4,00, ST (1,10 x 1,35 x 18 - 18)% = 3,492.
        Assert.Equal(4.0, CDbl(Valor("select ValIpi from compras2 where codproduto='00001'")))
        Assert.Equal(3.492, CDbl(Valor("select IcmsSubst from compras2 where codproduto='00001'")), 3)
        ' For 00002, 90,00 + 30,00 = 120,00, so the IPI of 10% is 12,00 and the ST is 120 x (1,10
        ' x 1,35 x 0,18 - 0,18) = 10,476.
        Assert.Equal(12.0, CDbl(Valor("select ValIpi from compras2 where codproduto='00002'")))
        Assert.Equal(40.0, CDbl(Valor("select frete from compras where número=5")))
        ' The ST values add up to 3,492 + 10,476 = 13,968, shown as 13,97.
        Assert.Equal("13,97", f.txtTotalICMSST.Text)
        ' 120,00 of products + 40,00 of freight + 16,00 of IPI + 13,97 of ST = 189,97.
        Assert.Equal("189,97", f.txtTotal.Text)
        f.Close()
    End Sub
    <Fact>
    Public Sub ImprimeOPedido()
        Dim f = AbrirPedido()
        File.Delete(Dados.Pasta & "visualizador.log")
        f.Relatorios.PerformClick()
        ' ComprasModulo.caminho is built with backslashes, which are turned into slashes before
        ' the file checks.
        Assert.True(File.Exists(ComprasModulo.caminho.Replace("\", "/")))
        ' With the log removed above, exactly one opened file is expected: the report under the
        ' compras folder.
        Assert.EndsWith("/compras/" & Path.GetFileName(ComprasModulo.caminho.Replace("\", "/")), Dados.Abertos().Single())
        Assert.True(File.Exists(Dados.Pasta & "comprasBARRAS.JPG"))
        Assert.NotNull(f.PictureBox1.Image)
        f.Close()
    End Sub

    <Fact>
    Public Sub EnviaOPedidoPorEmail()
        ' The [compras] section points the sender at the local stub on port 2527, with the
        ' password stored in the form ComprasModulo.CripSenha gives it.
        Dim f = AbrirPedido("[compras]", "smtp=127.0.0.1", "porta=2527", "email=compras@loja.com", "usuario=compras", "senha=" & ComprasModulo.CripSenha("segredo"), "SSL=N")
        If Directory.Exists(Dados.Pasta & "mensagens") Then Directory.Delete(Dados.Pasta & "mensagens", True)
        ' The same stub script as the other e-mail tests writes each received message into the
        ' mensagens folder.
        Dim smtp = Process.Start("bash", """" & Path.GetFullPath(Dados.Pasta & "../../../stubs/smtp/start.sh") & """ 2527 """ & Dados.Pasta & "mensagens""")
        Try
            For i = 1 To 50
                Try
                    Using c As New Net.Sockets.TcpClient("127.0.0.1", 2527)
                    End Using
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            Dim assunto As String = ""
            ' The screen fills the EnvioEmail window. The callback keeps its subject and presses
            ' send.
            Caixas.AoAbrir = Sub(j)
                                 If TypeOf j Is EnvioEmail Then
                                     assunto = CType(j, EnvioEmail).txtAssunto.Text
                                     CType(j, EnvioEmail).btnEnvia.PerformClick()
                                 End If
                             End Sub
            f.EnviarEmail.PerformClick()
            Assert.Contains("E-mail Enviado Com Sucesso", Caixas.Textos)
            ' The subject starts with the order number 5, with two spaces before Nº.
            Assert.StartsWith("Pedido de Compra  Nº 5 de ", assunto)
            Dim mensagem = File.ReadAllText(Directory.GetFiles(Dados.Pasta & "mensagens").Single())
            ' The envelope recipient comes from the supplier's forn_email, and the attachment name
            ' starts with compras-5-.
            Assert.Contains("X-Envelope-To: vendas@tintas.com", mensagem)
            Assert.Contains("compras-5-", mensagem)
        Finally
            smtp.Kill()
        End Try
        f.Close()
    End Sub
    <Fact>
    Public Sub ConfiguraOEmail()
        ' The old [compras] settings must show up in the configuration window, with the password
        ' already decoded.
        Dim f = Abrir("[compras]", "smtp=smtp.antigo", "senha=" & ComprasModulo.CripSenha("velha"), "SSL=S")
        Dim lidos As String = ""
        Caixas.AoAbrir = Sub(j)
                             ' A password window comes before the configuration window, and the
                             ' callback answers it first.
                             If TypeOf j Is frmsenha Then
                                 CType(j, frmsenha).TxtSenha.Text = "<SENHA_CONFIGURACAO>"
                                 CType(j, frmsenha).Button1.PerformClick()
                             ElseIf TypeOf j Is FrmConfiguraçãoINI Then
                                 Dim c = CType(j, FrmConfiguraçãoINI)
                                 lidos = c.txtSMTP.Text & "|" & c.TxtSenha.Text & "|" & c.CheckSSL.Checked
                                 c.txtSMTP.Text = "127.0.0.1"
                                 c.TxtSenha.Text = "nova"
                                 c.CheckSSL.Checked = False
                                 ' The values read back below show that these two clicks store the
                                 ' new settings in the ini.
                                 c.Button1.PerformClick()
                                 c.Button2.PerformClick()
                             End If
                         End Sub
        f.Configurar.PerformClick()
        ' The wait lets the configuration windows finish before the ini is read.
        Caixas.Esperar(1500)
        Assert.Equal("smtp.antigo|velha|True", lidos)
        Assert.Equal("127.0.0.1", ComprasModulo.Fu_le_Meuini("compras", "SMTP", 100))
        ' Applying CripSenha to the stored password gives back the typed "nova", so CripSenha
        ' undoes itself.
        Assert.Equal("nova", ComprasModulo.CripSenha(ComprasModulo.Fu_le_Meuini("compras", "senha", 100)))
        ' Unchecking SSL is stored as N.
        Assert.Equal("N", ComprasModulo.Fu_le_Meuini("compras", "SSL", 3))
        f.Close()
    End Sub

    <Fact>
    Public Sub PesquisaPedidosFornecedoresEProdutos()
        Dim f = AbrirPedido()
        f.btPesquisaForn.PerformClick()
        ' The search windows open without blocking, so the test fetches each one with
        ' Partes.Formulário after the click.
        Dim forn = Partes.Formulário(Of ExplorarFornecedores)()
        forn.txtProcurar.Text = "TINTAS"
        forn.DataGridView1.CurrentCell = forn.DataGridView1.Rows(0).Cells(0)
        ' Clearing the code before the double-click proves that the 7 comes from the search
        ' window.
        f.txtCodFornecedor.Text = ""
        Partes.Chamar(forn, "DataGridView1_DoubleClick")
        Assert.Equal("7", f.txtCodFornecedor.Text)

        f.Pesquisar.PerformClick()
        Dim compras = Partes.Formulário(Of ExplorarCompras)()
        Assert.Equal("TINTAS SA", compras.DataCompras.Rows(0).Cells(1).Value)
        compras.DataCompras.CurrentCell = compras.DataCompras.Rows(0).Cells(0)
        Partes.Chamar(compras, "DataGridView1_DoubleClick")
        Assert.Equal("5", f.txtNumero.Text)

        f.btPesquisaProdutos.PerformClick()
        Dim prod = Partes.Formulário(Of ExplorarProdutos)()
        prod.txtProcurar.Text = "AZUL"
        ' The new-row placeholder of the editable grid is left out of the count.
        Assert.Equal(1, prod.DataGridProdutos.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        prod.DataGridProdutos.CurrentCell = prod.DataGridProdutos.Rows(0).Cells(0)
        Partes.Chamar(prod, "DataGridView1_DoubleClick")
        Assert.Equal("00002", f.txtCodProduto.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub GeraPedidoDoEstoqueMínimo()
        Dim f = Abrir()
        Dim pedido As String = ""
        Caixas.AoAbrir = Sub(j)
                             If TypeOf j Is EstoqueMinimo Then
                                 Dim m = CType(j, EstoqueMinimo)
                                 ' Localizar with the default filter lists products below their
                                 ' minimum. Only 00001 qualifies, with stock 2 against a minimum
                                 ' of 5, so the order gets 5 - 2 = 3.
                                 m.btLocalizar.PerformClick()
                                 m.CheckBox2.Checked = True
                                 m.btGerarPedido.PerformClick()
                                 pedido = m.txtNumeroPed.Text
                                 m.btSair.PerformClick()
                             End If
                         End Sub
        f.VerificarEstoqueMinimo.PerformClick()
        ' The new order takes number 41 from the counter of 40, and the counter is saved.
        Assert.Equal("41", pedido)
        Assert.Contains("Pedido: 41, Criado com Sucesso.", Caixas.Textos)
        Assert.Equal("00001", Valor("select codproduto from compras2 where número=41"))
        Assert.Equal(3.0, CDbl(Valor("select Quantidade from compras2 where número=41")))
        Assert.Equal(41, CInt(Valor("select pedidocompra from status")))
        ' the order opens with its items
        f.txtNumero.Text = "41"
        Enter(f, "txtNumero_KeyPress", f.txtNumero)
        Assert.Equal({"00001"}, f.DataGridCompra.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Produto").Value)).ToArray())
        Assert.Equal("0,00", f.txtTotal.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub GeraPedidoDasAnotaçõesPorDescrição()
        Dim f = Abrir()
        ' Setting comprar=7 on 00002 and searching the notes by the description "AZUL" selects it,
        ' and the order item must take that quantity of 7.
        Valor("update produtos set comprar=7 where estoque_codigo='00002'")
        Caixas.AoAbrir = Sub(j)
                             If TypeOf j Is EstoqueMinimo Then
                                 Dim m = CType(j, EstoqueMinimo)
                                 m.RadioAnotaçõesDescrição.Checked = True
                                 m.txtdescrição.Text = "AZUL"
                                 m.btLocalizar.PerformClick()
                                 m.CheckBox2.Checked = True
                                 m.btGerarPedido.PerformClick()
                                 m.btSair.PerformClick()
                             End If
                         End Sub
        f.VerificarEstoqueMinimo.PerformClick()
        Assert.Equal(7.0, CDbl(Valor("select Quantidade from compras2 where número=41 and codproduto='00002'")))
        f.Close()
    End Sub

    <Fact>
    Public Sub GeraOArquivoEDI()
        ' EDI=sherwin in [Compras] selects the EDI output. The file goes under compras, named from
        ' the upper-cased value, 001 and the order number 5.
        Dim f = AbrirPedido("[Compras]", "EDI=sherwin")
        f.EDI.PerformClick()
        Dim linhas = File.ReadAllLines(Dados.Pasta & "compras/SHERWIN_001_5.txt")
        Assert.StartsWith("019  00100000000000000000005", linhas(0))
        Assert.StartsWith("04000100001   EN 7890000000001 TINTA BRANCA", linhas(2))
        Assert.StartsWith("04000200002   EN 7890000000002 TINTA AZUL", linhas(3))
        Assert.StartsWith("09000000000012000", linhas(4))
        f.Close()
    End Sub
    <Fact>
    Public Sub ItemDeFabricanteDeOutroEstadoComMVAAjustado()
        Dim f = Abrir("[notafiscal]", "RegrasPorEstado=S")
        ' The supplier moves to MG, which has an ICMS of 18 there, so the item becomes interstate.
        Valor("update fornecedores set forn_estado='MG'")
        Valor("insert into estados (sigla, estado, icms) values ('MG', 'MINAS GERAIS', 18)")
        Item(f, "1", "10", "10")
        ' Without a synezapro row for the NCM, the item is refused with a message and nothing is
        ' written.
        Assert.Contains("NCM não encontrado em SynezaPro: 32091010", Caixas.Textos)
        Assert.Equal(0L, Valor("select count(*) from compras2"))
        ' This row is keyed to SP while the supplier is in MG, and the second attempt is accepted.
        Valor("insert into synezapro (Estado, NCM, MVA, ipi) values ('SP', '32091010', 35, 10)")
        Item(f, "1", "10", "10")
        ' MVA 35 adjusted to 44,878 for 12% interstate ICMS: ST (1,10 x 1,44878 x 18 - 12)% of 100,00.
        Assert.Equal(16.6858, CDbl(Valor("select IcmsSubst from compras2 where codproduto='00001'")), 4)
        ' The IPI of 10% on 10 x 10,00 is 10,00.
        Assert.Equal(10.0, CDbl(Valor("select ValIpi from compras2 where codproduto='00001'")))
        f.Close()
    End Sub

    <Fact>
    Public Sub ItemDeDistribuidorDepoisDeUmDeFabricanteNãoLevaIPI()
        Dim f = Abrir("[notafiscal]", "RegrasPorEstado=S")
        Valor("update fornecedores set forn_estado='MG'")
        Valor("insert into estados (sigla, estado, icms) values ('MG', 'MINAS GERAIS', 18)")
        Valor("insert into synezapro (Estado, NCM, MVA, ipi) values ('SP', '32091010', 35, 10)")
        Item(f, "1", "10", "10")
        ' Changing forn_obs turns the same supplier into a distributor before the second item, so
        ' nothing carried over from the first item may give the second one IPI.
        Valor("update fornecedores set forn_obs='DISTRIBUIDOR'")
        Item(f, "2", "10", "10")
        ' No IPI: ST (1,00 x 1,44878 x 18 - 12)% of 100,00.
        Assert.Equal(14.078, CDbl(Valor("select IcmsSubst from compras2 where codproduto='00002'")), 3)
        f.Close()
    End Sub

    <Fact>
    Public Sub EnterNoIPISemQuantidade()
        Dim f = Abrir()
        f.txtValor.Text = "10"
        f.txtIPI.Text = "5"
        ' With a price and an IPI rate but no quantity, Enter must give an IPI value of 0,00 and
        ' leave the quantity empty.
        Enter(f, "txtIPI_KeyPress", f.txtIPI)
        Assert.Equal("0,00", f.txtVrIPI.Text)
        Assert.Equal("", f.txtQTE.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub SemPermissãoNãoGrava()
        Dim f = AbrirPedido()
        ' The right is revoked after the first screen has opened, so the screen is closed and
        ' opened again before the save is tried.
        Valor("update permissao set alteracao=False where idfuncao=24")
        f.Close()
        f = Partes.Formulário(Of Compras)()
        f.Show()
        f.txtContato.Text = "BETO"
        f.Salvar.PerformClick()
        Assert.Contains("Usuário Não tem Permissão Para Alterar.", Caixas.Textos)
        ' The contact of order 5 must still be the seeded ANA.
        Assert.Equal("ANA", Valor("select Contato from compras where número=5"))
        f.Close()
    End Sub
End Class
