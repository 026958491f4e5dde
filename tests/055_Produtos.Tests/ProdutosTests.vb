' Drives the product catalogue form and the forms it opens from start to finish, against the
' databases and estoque.ini in Dados.Pasta. Private handlers, controls and the program's default
' form instances are reached through reflection. The shared constructor fixes the data folder
' once. Each test's constructor rebuilds the databases, writes a fresh ini, grants permission
' function 13 and calls Caixas.Responder. Dispose closes the disposable non-component values in
' the program's module fields, so the next rebuild can replace the files. Tests seed rows with
' Dados.Consultar, open the catalogue with Catalogo or Abrir, act through Botão, Teclar and
' Chamar, then check both the controls and the stored rows.
Imports System.IO
Imports System.Reflection
Imports System.ComponentModel
Imports TestSupport
Imports Xunit
Imports Produtos

''' <summary>
''' xUnit runs the tests of one collection one at a time. These tests share the data folder,
''' registry settings, /proc counts and the default form instances.
''' </summary>
<Collection("Serial")>
Public Class ProdutosTests
    Implements IDisposable

    ' A form as the program reaches it: the default instance My.Forms.<nome> of the catalogue's assembly.
    Private Shared Function Tela(nome As String) As Form
        ' MyProject.Forms is a Friend shared property of the program's assembly, hence the
        ' NonPublic static lookup.
        Dim forms = GetType(CatalogoProdutos).Assembly.GetType("Produtos.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        ' Reads the property named after the form class. VB default instances are created on first
        ' read and returned again afterwards, so this is the same instance the program shows.
        Return CType(forms.GetType().GetProperty(nome).GetValue(forms), Form)
    End Function

    Private Shared Function Campo(f As Form, nome As String) As Control
        ' With searchAllChildren True, Find also looks inside tab pages and panels. Taking (0)
        ' throws when no control has that name.
        Return f.Controls.Find(nome, True)(0)
    End Function

    Private Shared Sub Chamar(f As Object, metodo As String, ParamArray args() As Object)
        ' Instance methods are found public or not. args must match the parameters, and any
        ' exception thrown inside the handler arrives wrapped in a TargetInvocationException.
        f.GetType().GetMethod(metodo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(f, args)
    End Sub

    Shared Sub New()
        ' Runs once for the class, before the first test's constructor.
        Dados.AjustarPasta()
    End Sub

    Public Sub New()
        ' xUnit builds a new instance for each test, so each test starts from freshly created
        ' databases.
        Dados.Criar()
        ' Overwrites the whole ini. IbptDeTodosOsProdutosNaAbertura writes it without ValidadeIBPT
        ' to get the update at start, and ListaDeEstoqueMinimo expects ListarEstoqueMinimo to turn
        ' from N to S.
        File.WriteAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "[Produtos]" & vbCrLf & "ValidadeIBPT=31/12/2099" & vbCrLf & "ListarEstoqueMinimo=N" & vbCrLf & "ServidorIBPT=localhost" & vbCrLf)
        ' Grants user 1 query, change and delete rights on function 13.
        Dados.Consultar("emp01.mdb", "insert into permissao (idusuario, idfuncao, consulta, alteracao, exclusao) values (1, 13, true, true, true)")
        Caixas.Responder()
    End Sub

    ' Readers the code leaves open (module fields) hold the old database files: closed before the next test makes new ones.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim modulo = GetType(CatalogoProdutos).Assembly.GetType("Produtos.ModuloProduto")
        For Each membro In modulo.GetFields(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
            Dim valor = membro.GetValue(Nothing)
            ' Component values, such as forms or controls kept in module fields, are left to their
            ' owners. Nothing values fail the TypeOf test and are skipped.
            If TypeOf valor Is IDisposable AndAlso Not TypeOf valor Is Component Then CType(valor, IDisposable).Dispose()
        Next
    End Sub

    ' The catalogue as the Menu starts it: Load reads the company, the user's permissions and fills the combos.
    Private Shared Function Catalogo() As CatalogoProdutos
        ' Tela gives the program's default instance, and Show runs its Load handler.
        Dim f = CType(Tela("CatalogoProdutos"), CatalogoProdutos)
        f.Show()
        Caixas.Esperar()
        Return f
    End Function

    <Fact>
    Public Sub AbrirCatalogo()
        Dados.Consultar("emp01.mdb", "insert into linha (linha_descricao) values ('FERRAGENS')")
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição) values ('00001', 'PARAFUSO')")
        Dim f = Catalogo()
        ' textbox1 counts the products, one here, with the trailing space the form writes.
        Assert.Equal("1 Produtos ", Campo(f, "textbox1").Text)
        Assert.Contains("FERRAGENS", CType(Campo(f, "txtLinha"), ComboBox).Items.Cast(Of Object).Select(Function(i) i.ToString))
        Assert.Contains("MASTER", f.Text)
        f.Dispose()

        ' No company code in the registry: the catalogue opens company 1.
        Try
            ' An empty company code in the registry sends Load to its fallback of company 1, with
            ' a message.
            SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            f = Catalogo()
            Assert.Contains("Empresa  não localizada, configurando empresa padrão(1).", Caixas.Textos)
            Assert.Equal("1 Produtos ", Campo(f, "textbox1").Text)
            f.Dispose()
        Finally
            ' Finally puts the code back even when an assertion fails, since the registry outlives
            ' the test.
            SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "1")
        End Try
    End Sub

    ' The files this process holds open (a connection left open keeps its database file open).
    Private Shared Function ArquivosAbertos() As Integer
        ' On Linux /proc/self/fd holds one entry per descriptor this process has open. Only the
        ' change in this count is compared, never the count itself.
        Return Directory.GetFileSystemEntries("/proc/self/fd").Length
    End Function

    Private Shared Sub Produto(código As String, descrição As String, Optional referência As String = "")
        ' The ? parameters are positional: código, descrição, referência. Each product gets CFOP
        ' 5102, SubstTributária '1', zero stock movements and is active.
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição, estoque_referência, cfop, SubstTributária, estoque_anterior, entradas, saídas, estoque_ativo) values (?, ?, ?, '5102', '1', 0, 0, 0, '1')", código, descrição, referência)
    End Sub

    Private Shared Sub Teclar(caixa As Control, tecla As Char)
        ' Only works for boxes whose handler is named after the control with _KeyPress1 appended.
        Chamar(caixa.FindForm(), caixa.Name & "_KeyPress1", caixa, New KeyPressEventArgs(tecla))
    End Sub

    Private Shared Sub Botão(f As CatalogoProdutos, tag As String)
        Dim barra = CType(Campo(f, "ToolBar1"), ToolBar)
        ' Toolbar buttons are matched by Tag, not by text. First throws when no button carries the
        ' tag.
        Dim b = barra.Buttons.Cast(Of ToolBarButton).First(Function(x) CStr(x.Tag) = tag)
        ' Builds the click event for that button and hands it to the form's own toolbar handler.
        Chamar(f, "ToolBar1_ButtonClick", barra, New ToolBarButtonClickEventArgs(b))
    End Sub

    <Fact>
    Public Sub LocalizarPorCodigoEReferencia()
        Produto("00007", "PARAFUSO", "ABC123")
        Dados.Consultar("emp01.mdb", "insert into icms (descrição) values ('5102')")
        Dim f = Catalogo()
        ' Only "7" is typed. Enter loads 00007 and rewrites the box with the full code.
        Campo(f, "txtCodigo").Text = "7"
        Teclar(Campo(f, "txtCodigo"), ChrW(13))
        Assert.Equal("00007", Campo(f, "txtCodigo").Text)
        Assert.Equal("PARAFUSO", Trim(Campo(f, "txtDescricao").Text))
        ' The product's CFOP 5102 exists in the icms table, and the form shows it in txtECF.
        Assert.Equal("5102", Campo(f, "txtECF").Text)
        ' SubstTributária '1' checks the substitution box.
        Assert.True(CType(Campo(f, "CheckSubstTrib"), CheckBox).Checked)

        ' six characters or more are a reference
        Campo(f, "txtCodigo").Text = "ABC123"
        Teclar(Campo(f, "txtCodigo"), ChrW(13))
        Assert.Equal("00007", Campo(f, "txtCodigo").Text)

        ' The update has no where clause, so the only product gets the barcode.
        Dados.Consultar("emp01.mdb", "update produtos set estoque_codbarras='7891234567895'")
        ' Novo clears the screen, so only the barcode lookup can bring 00007 back.
        Botão(f, "Novo")
        Campo(f, "txtCodBarras").Text = "7891234567895"
        Teclar(Campo(f, "txtCodBarras"), ChrW(13))
        Assert.Equal("00007", Campo(f, "txtCodigo").Text)
        f.Dispose()
    End Sub

    ' A product saved by the catalogue (its reference kept with a trailing space) is found by that reference.
    <Fact>
    Public Sub LocalizarPorReferenciaSalva()
        Dim f = Catalogo()
        Botão(f, "Novo")
        Preencher(f)
        Botão(f, "Salvar")
        Botão(f, "Novo")
        ' REF0001 has seven characters, so Enter takes it as a reference rather than a code.
        Campo(f, "txtCodigo").Text = "REF0001"
        Teclar(Campo(f, "txtCodigo"), ChrW(13))
        Assert.Equal("00001", Campo(f, "txtCodigo").Text)
        ' A successful lookup raises no "not found" message.
        Assert.DoesNotContain("Produto não Localizado.", Caixas.Textos)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub NavegarPrimeiroProximo()
        Produto("00001", "A")
        Produto("00002", "B")
        Dim f = Catalogo()
        ' Each move, also past either end, releases the connection it opened: no more files stay open than before.
        Botão(f, "UltimoRegistro")
        Assert.Equal("B", Trim(Campo(f, "txtDescricao").Text))
        ' The baseline is taken after a first move, so it already counts whatever a loaded record
        ' keeps open.
        Dim antes = ArquivosAbertos()
        Botão(f, "PrimeiroRegistro")
        Assert.Equal("A", Trim(Campo(f, "txtDescricao").Text))
        ' Moving back from the first record and forward from the last both stay within the two
        ' records.
        Botão(f, "RegistroAnterior")
        Botão(f, "ProximoRegistro")
        Assert.Equal("B", Trim(Campo(f, "txtDescricao").Text))
        Botão(f, "ProximoRegistro")
        Botão(f, "UltimoRegistro")
        ' The upper bound of antes means no move left another descriptor open.
        Assert.InRange(ArquivosAbertos(), 0, antes)
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Fills the fields a save needs, with decimal commas as the screen expects. No code is set, so
    ''' the save assigns one.
    ''' </summary>
    Private Shared Sub Preencher(f As CatalogoProdutos)
        Campo(f, "txtDescricao").Text = "ARRUELA"
        Campo(f, "txtReferencia").Text = "REF0001"
        Campo(f, "Tributo").Text = "10,5"
        Campo(f, "TributoST").Text = "4,2"
        Campo(f, "txtNCM").Text = "73182200"
        Campo(f, "txtOrigem").Text = "0 - Nacional"
        Campo(f, "txtSit2").Text = "102 - Tributada Sem Permissão de Crédito"
        Campo(f, "txtAVista").Text = "12,50"
    End Sub

    <Fact>
    Public Sub IncluirEAlterarProduto()
        ' 00041 already exists, so the new product is saved as 00042, one past the highest code.
        Produto("00041", "OUTRO")
        ' Adds CFOP 5405 to icms, so the changed product's CFOP can be shown when it is loaded
        ' again.
        Dados.Consultar("emp01.mdb", "insert into icms (descrição) values ('5405')")
        Dim f = Catalogo()
        Botão(f, "Novo")
        Preencher(f)
        Botão(f, "Salvar")
        Assert.Equal("00042", Campo(f, "txtCodigo").Text)
        Assert.Equal("ARRUELA", Dados.Consultar("emp01.mdb", "select estoque_descrição from produtos where estoque_codigo='00042'"))
        Assert.Contains("Registro Atualizado.", Caixas.Textos)

        ' a change keeps what the screen shows of the product (CFOP, ST)
        Dados.Consultar("emp01.mdb", "update produtos set cfop='5405', SubstTributária='1', CodSubstTributária='10' where estoque_codigo='00042'")
        ' Enter on "42" reloads 00042 with the CFOP and ST values just written, and those are what
        ' the save must keep.
        Campo(f, "txtCodigo").Text = "42"
        Teclar(Campo(f, "txtCodigo"), ChrW(13))
        Campo(f, "txtDescricao").Text = "ARRUELA LISA"
        Botão(f, "Salvar")
        Assert.Equal("ARRUELA LISA", Dados.Consultar("emp01.mdb", "select estoque_descrição from produtos where estoque_codigo='00042'"))
        Assert.Equal("5405", Trim(Dados.Consultar("emp01.mdb", "select cfop from produtos where estoque_codigo='00042'")))
        Assert.Equal("1", Dados.Consultar("emp01.mdb", "select SubstTributária from produtos where estoque_codigo='00042'"))
        Assert.Equal("10", Trim(Dados.Consultar("emp01.mdb", "select CodSubstTributária from produtos where estoque_codigo='00042'")))
        f.Dispose()
    End Sub

    ' A description with braces is saved, and its save is logged with the SQL that carries it.
    <Fact>
    Public Sub IncluirProdutoComChavesNaDescricao()
        ' The log is removed first, so its text after the save comes from this save alone.
        File.Delete(Path.Combine(Dados.Pasta, "LOGWALLEG.dat"))
        Dim f = Catalogo()
        Botão(f, "Novo")
        Preencher(f)
        Campo(f, "txtDescricao").Text = "ARRUELA {LISA}"
        Botão(f, "Salvar")
        Assert.Equal("ARRUELA {LISA}", Dados.Consultar("emp01.mdb", "select estoque_descrição from produtos where estoque_codigo='00001'"))
        ' Braces in the description must not make the save fail.
        Assert.DoesNotContain(Caixas.Textos, Function(t) t.StartsWith("Erro Durante Atualização"))
        Assert.Contains("ARRUELA {LISA}", File.ReadAllText(Path.Combine(Dados.Pasta, "LOGWALLEG.dat")))
        f.Dispose()
    End Sub

    ' A description with an apostrophe is saved, new and changed, on an Access company and on an SQL Server one.
    <Fact>
    Public Sub IncluirEAlterarProdutoComApostrofo()
        For Each tipo In {"", "SQL"}
            ' Both kinds of company point at emp01, the database the asserts read.
            Dados.Consultar("empresa.mdb", "update empresa set TipoBcoDados=?, TipoDataSql='101', NomeDoBanco='emp01', Servidor='localhost', Usuario='sa', Senha=''", tipo)
            ' Emptied on each pass, so the new product is 00001 both times.
            Dados.Consultar("emp01.mdb", "delete from produtos")
            Dim f = Catalogo()
            Botão(f, "Novo")
            Preencher(f)
            Campo(f, "txtDescricao").Text = "PÃO D'ÁGUA"
            Botão(f, "Salvar")
            Assert.Equal("PÃO D'ÁGUA", Dados.Consultar("emp01.mdb", "select estoque_descrição from produtos where estoque_codigo='00001'"))
            Campo(f, "txtCodigo").Text = "1"
            ' Enter reloads 00001 so the second save is a change rather than a new product.
            Teclar(Campo(f, "txtCodigo"), ChrW(13))
            Campo(f, "txtDescricao").Text = "CAIXA D'ÁVILA"
            Botão(f, "Salvar")
            Assert.Equal("CAIXA D'ÁVILA", Dados.Consultar("emp01.mdb", "select estoque_descrição from produtos where estoque_codigo='00001'"))
            ' The cash price of 12,50 set by Preencher survives the change, stored as 12.5.
            Assert.Equal(12.5, CDbl(Dados.Consultar("emp01.mdb", "select estoque_avista from produtos where estoque_codigo='00001'")))
            f.Dispose()
        Next
        ' Checked once, after both company kinds have run.
        Assert.DoesNotContain(Caixas.Textos, Function(t) t.StartsWith("Erro incluindo/alterando produto"))
    End Sub

    ' A linha typed on a new product, with no linha yet, takes the first code.
    <Fact>
    Public Sub SalvarComLinhaNova()
        Dim f = Catalogo()
        Botão(f, "Novo")
        Preencher(f)
        ' The linha is typed, not picked, and the table has no linha yet.
        Campo(f, "txtLinha").Text = "FERRAGENS"
        Botão(f, "Salvar")
        Assert.DoesNotContain(Caixas.Textos, Function(t) t.StartsWith("Erro Durante Leitura da Tabela"))
        ' The new linha got code 1, and the product saved with it.
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select estoque_linha from produtos")))
        f.Dispose()
    End Sub

    ' On an SQL Server company a price of 0,00 goes into the update as 0.00, not as an empty value.
    <Fact>
    Public Sub AlterarProdutoComPrecoZeradoEmSql()
        Dados.Consultar("empresa.mdb", "update empresa set TipoBcoDados='SQL', NomeDoBanco='emp01', Servidor='localhost', Usuario='sa', Senha=''")
        Produto("00042", "ARRUELA")
        ' The promotion price of 0 is shown as 0,00, which the SQL update has to carry as a
        ' number.
        Dados.Consultar("emp01.mdb", "update produtos set estoque_avista=12.5, estoque_promocao=0")
        Dim f = Abrir("42")
        Campo(f, "txtDescricao").Text = "ARRUELA LISA"
        Botão(f, "Salvar")
        Assert.Equal("ARRUELA LISA", Dados.Consultar("emp01.mdb", "select estoque_descrição from produtos"))
        ' The zero price is still 0 after the change.
        Assert.Equal(0.0, CDbl(Dados.Consultar("emp01.mdb", "select estoque_promocao from produtos")))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub SalvarEmTodasAsLojas()
        ' AtualizarLojas=S makes a save also update each branch company and report it in a
        ' message.
        File.AppendAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "AtualizarLojas=S" & vbCrLf)
        Dim f = Catalogo()
        Botão(f, "Novo")
        Preencher(f)
        Botão(f, "Salvar")
        Assert.Equal("ARRUELA", Dados.Consultar("emp01.mdb", "select estoque_descrição from produtos where estoque_codigo='00001'"))
        ' The company named in the message is the one in the test's empresa.mdb.
        Assert.Contains(Caixas.Textos, Function(t) t.Contains("Produto atualizado na filial: EMPRESA DEMONSTRAÇÃO LTDA"))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub IncluirLinhaAoDigitar()
        Dim f = Catalogo()
        Campo(f, "txtLinha").Text = "TINTAS"
        ' Enter in the linha box stores the typed text as a new linha.
        Chamar(f, "txtLinha_KeyPress", Campo(f, "txtLinha"), New KeyPressEventArgs(ChrW(13)))
        ' The single linha row is the one just typed.
        Assert.Equal("TINTAS", Dados.Consultar("emp01.mdb", "select linha_descricao from linha"))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub CopiarProduto()
        Produto("00005", "PREGO")
        Dados.Consultar("emp01.mdb", "insert into servicos (codpro, servico, valor1, valor2, valor3, obs) values ('00005', 'MONTAGEM', 1, 2, 3, ' ')")
        Dim f = Catalogo()
        Campo(f, "txtCodigo").Text = "5"
        Teclar(Campo(f, "txtCodigo"), ChrW(13))
        ' Preencher overwrites the loaded product's fields. The description is then set back to
        ' PREGO before the copy.
        Preencher(f)
        Campo(f, "txtDescricao").Text = "PREGO"
        CType(Campo(f, "Copiar"), Button).PerformClick()
        ' The copy gets 00006, one past the highest code, and keeps the description.
        Assert.Equal("PREGO", Dados.Consultar("emp01.mdb", "select estoque_descrição from produtos where estoque_codigo='00006'"))
        ' The original's services go with the copy under the new code.
        Assert.Equal("MONTAGEM", Dados.Consultar("emp01.mdb", "select servico from servicos where codpro='00006'"))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ExcluirProduto()
        Produto("00003", "BROCA")
        Dados.Consultar("emp01.mdb", "insert into servicos (codpro, servico) values ('00003', 'AFIAR')")
        Dim f = Catalogo()
        Campo(f, "txtCodigo").Text = "3"
        Teclar(Campo(f, "txtCodigo"), ChrW(13))
        Botão(f, "Excluir")
        ' Deleting the product also removes the services of that product.
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from produtos")))
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from servicos")))
        Assert.Contains("Registro Excluido.", Caixas.Textos)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub PesquisarEEscolher()
        Produto("00001", "MARTELO")
        Produto("00002", "SERROTE")
        Dim f = Catalogo()
        Botão(f, "Pesquisar")
        ' Tela returns the default instance, the search form the toolbar button opened.
        Dim p = Tela("procuraprodutos")
        Campo(p, "txtProcurarPor").Text = "SERR"
        CType(Campo(p, "btProcurar"), Button).PerformClick()
        Dim grade = CType(Campo(p, "DataGridViewProcuraProduto"), DataGridView)
        ' Only SERROTE matches "SERR". The empty new row is not counted.
        Assert.Equal(1, grade.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        ' the search leaves its first row selected, and Enter on the grid picks it
        Chamar(p, "DataGridViewProcuraProduto_KeyDown", grade, New KeyEventArgs(Keys.Enter))
        Assert.Equal("00002", Campo(f, "txtCodigo").Text)
        Assert.Equal("SERROTE", Trim(Campo(f, "txtDescricao").Text))
        p.Dispose()

        ' the price list: typing filters it, Pesquisar searches again, leaving no connection open; a double click loads the product
        Dim abertos = ArquivosAbertos()
        Botão(f, "Procurar2")
        Dim p2 = Tela("procuraprodutos2")
        Campo(p2, "txtProcurarPor").Text = "MART"
        CType(Campo(p2, "Button1"), Button).PerformClick()
        ' The second click repeats the search on the same form, where a connection left by the
        ' first search would show up.
        CType(Campo(p2, "Button1"), Button).PerformClick()
        Assert.InRange(ArquivosAbertos(), 0, abertos)
        Dim grade2 = CType(Campo(p2, "DataGridViewProcuraProduto"), DataGridView)
        ' Only MARTELO matches "MART".
        Assert.Equal("00001", grade2.Rows.Cast(Of DataGridViewRow).Single(Function(r) Not r.IsNewRow).Cells(0).Value)
        grade2.Rows(0).Selected = True
        ' The double click on the selected row loads that product into the catalogue.
        Chamar(p2, "DataGridViewProcuraProduto_CellDoubleClick", grade2, New DataGridViewCellEventArgs(0, 0))
        Assert.Equal("MARTELO", Trim(Campo(f, "txtDescricao").Text))
        p2.Dispose()
        f.Dispose()
    End Sub

    ' With servico=S a click on a product of the search lists its services.
    <Fact>
    Public Sub ServicosNaPesquisa()
        Produto("00001", "PORTA")
        ' Gives 00001 the one service the click has to list.
        Dados.Consultar("emp01.mdb", "insert into servicos (codpro, servico, valor1, valor2, valor3, UltimaAlteração) values ('00001', 'INSTALAÇÃO', 50, 60, 70, #2024-03-01#)")
        Ini("servico=S")
        Dim f = Catalogo()
        Dim p = Tela("procuraprodutos")
        ' Tela alone does not show the form. Show runs its Load before the search.
        p.Show()
        CType(Campo(p, "btProcurar"), Button).PerformClick()
        Dim grade = CType(Campo(p, "DataGridViewProcuraProduto"), DataGridView)
        grade.Rows(0).Selected = True
        ' The CellClick handler lists the services of the selected product.
        Chamar(p, "DataGridViewProcuraProduto_CellClick", grade, New DataGridViewCellEventArgs(0, 0))
        Assert.Equal("INSTALAÇÃO", CType(Campo(p, "DataGridViewServiços"), DataGridView).Rows(0).Cells(1).Value)
        p.Dispose()
        f.Dispose()
    End Sub

    <Fact>
    Public Sub EntradaESaidaRapida()
        Produto("00001", "MARTELO")
        ' The entry button is expected to work with servico=S and corrigirestoque=S.
        File.AppendAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "servico=S" & vbCrLf & "corrigirestoque=S" & vbCrLf)
        Dim f = Catalogo()
        Dim p = Tela("procuraprodutos")
        p.Show()
        CType(Campo(p, "btProcurar"), Button).PerformClick()
        Dim grade = CType(Campo(p, "DataGridViewProcuraProduto"), DataGridView)
        grade.Rows(0).Selected = True
        Campo(p, "txtEntrada").Text = "5"
        ' Button2 takes the 5 in txtEntrada for the selected product. It adds it to entradas and
        ' records an ajuste row of 5.
        CType(Campo(p, "Button2"), Button).PerformClick()
        Assert.Equal(5.0, CDbl(Dados.Consultar("emp01.mdb", "select entradas from produtos where estoque_codigo='00001'")))
        Assert.Equal(5.0, CDbl(Dados.Consultar("emp01.mdb", "select qte from ajuste where Código='00001'")))
        p.Dispose()
        f.Dispose()
    End Sub

    <Fact>
    Public Sub HistoricoDeVendas()
        Produto("00001", "MARTELO")
        Dados.Consultar("emp01.mdb", "insert into vendedores (código, nome) values (1, 'JOSE')")
        ' One sale of type S on document 123, which the Vendas tab has to list.
        Dados.Consultar("emp01.mdb", "insert into movimento (CodPro, Data, NumDoc, tipo, qte, ValUnitário, desconto, cliente, vendedor) values ('00001', #2024-03-01#, '123', 'S', 2, 10, 0, '1', 1)")
        Dim f = Catalogo()
        Campo(f, "txtCodigo").Text = "1"
        Teclar(Campo(f, "txtCodigo"), ChrW(13))
        Dim abas = CType(Campo(f, "TabControl1"), TabControl)
        abas.SelectedTab = abas.TabPages("Vendas")
        Dim grade = CType(Campo(f, "DataGridViewMovimento"), DataGridView)
        ' The Click handler fills the grid of the selected tab.
        Chamar(f, "tabcontrol1_click", abas, EventArgs.Empty)
        ' Rows.Count includes any new row, so the grid holds exactly the one sale and no empty
        ' row.
        Assert.Equal(1, grade.Rows.Count)
        Assert.Equal("123", grade.Rows(0).Cells("Documento").Value)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub HistoricosDasAbas()
        Produto("00001", "MARTELO")
        Produto("00002", "CABO")
        ' Gives the kit item a promotion price of 4, which the kit total uses.
        Dados.Consultar("emp01.mdb", "update produtos set estoque_promocao=4 where estoque_codigo='00002'")
        Dados.Consultar("emp01.mdb", "insert into clientes (codigocliente, razaosocial) values (1, 'JOAO')")
        Dados.Consultar("emp01.mdb", "insert into fornecedores (forn_codigo, forn_razao) values (1, 'ACME')")
        Dados.Consultar("emp01.mdb", "insert into compras (Número, DataPedido, codfor, comprador, Obs) values (7, #2024-03-01#, 1, 'ANA', ' ')")
        Dados.Consultar("emp01.mdb", "insert into compras2 (número, codproduto, Quantidade, UN, Valor, ValIpi, IcmsSubst) values (7, '00001', 3, 'UN', 5, 0, 0)")
        ' The note line has Qtde 2, matching the "Notas: 2" expected on the tab.
        Dados.Consultar("emp01.mdb", "insert into itensnota (NúmerodaNota, código, Qtde, Unitário, Total, NumPedido) values ('100', '00001', 2, 10, 20, 5)")
        Dados.Consultar("emp01.mdb", "insert into itens_in (coditem, codfor, DataEntrada, NFiscal, Qte, Unitário, Pericm, ValIcms, peripi, valipi, BaseIcmsSubst, ValorIcmsSubst, totitem, SitTributária, CFOP, flag) values ('00001', 1, #2024-03-02#, '55', 3, 5, 0, 0, 0, 0, 0, 0, 15, '000', '1102', 'A')")
        Dados.Consultar("emp01.mdb", "insert into ajuste (Código, Data, Anterior, qte, Usuario, Obs) values ('00001', #2024-03-03#, 0, 4, 'MASTER', 'INVENTARIO')")
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, produto, qte, valor, desconto, data, cliente) values (5, '00001', 2, 10, 0, #2024-03-04#, 1)")
        Dados.Consultar("emp01.mdb", "insert into kit (codpro, item, qtde) values ('00001', '00002', 2)")
        Dados.Consultar("emp01.mdb", "insert into grade (código, id, referência, descrição, Variação, qte, preço) values ('00001', 1, 'R1', 'MARTELO P', 'P', 1, 9)")
        Dim f = Catalogo()
        Campo(f, "txtCodigo").Text = "1"
        Teclar(Campo(f, "txtCodigo"), ChrW(13))
        Dim abas = CType(Campo(f, "TabControl1"), TabControl)
        ' Each entry is "tab name:grid name", split on the colon below.
        For Each aba In {"Compras:DataGridViewCompras", "TabNotas:DataGridViewNotas", "Entradas:DataGridViewEntradas", "Ajustes:DataGridViewAjuste", "Pedidos:DataGridViewPedidos", "Kit:DataGridViewKit", "Grade:DataGridViewGrade"}
            abas.SelectedTab = abas.TabPages(aba.Split(":"c)(0))
            Chamar(f, "tabcontrol1_click", abas, EventArgs.Empty)
            ' Each tab's grid must show exactly one data row. The entry text names the failing
            ' tab.
            Assert.True(CType(Campo(f, aba.Split(":"c)(1)), DataGridView).Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow) = 1, aba)
        Next
        Assert.Equal("Notas: 2", abas.TabPages("TabNotas").Text)
        ' The kit holds 2 of 00002 at the promotion price of 4, giving 2 × 4 = 8.
        Assert.Equal("Total do Kit R$ 8", Campo(f, "SomaKit").Text)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub MateriasPrimasDoKit()
        Produto("00001", "MESA")
        Produto("00002", "TAMPO")
        Produto("00003", "PE")
        Dados.Consultar("emp01.mdb", "insert into produtomat (codpro, matprima, qte) values ('00001', '00002', 1)")
        Dados.Consultar("emp01.mdb", "insert into produtomat (codpro, matprima, qte) values ('00001', '00003', 4)")
        ' Opens the finished product 00001, whose raw materials are 00002 and 00003.
        Dim f = Abrir("1")
        Dim abas = CType(Campo(f, "TabControl1"), TabControl)
        abas.SelectedTab = abas.TabPages("MatPrima")
        Chamar(f, "tabcontrol1_click", abas, EventArgs.Empty)
        Dim grade = CType(Campo(f, "DataGridViewMatPrima"), DataGridView)
        ' Cells 1 to 3 are the raw material's code, its description (trimmed) and the quantity, in
        ' insertion order.
        Assert.Equal({"00002 TAMPO 1", "00003 PE 4"}, grade.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(1).Value & " " & Trim(r.Cells(2).Value) & " " & r.Cells(3).Value))
        f.Dispose()
    End Sub

    Private Shared Sub Ini(ParamArray linhas() As String)
        ' Lines are appended after what is already in the ini, so they fall under its last
        ' section, [Produtos] unless an earlier line opened another.
        File.AppendAllText(Path.Combine(Dados.Pasta, "estoque.ini"), String.Join(vbCrLf, linhas) & vbCrLf)
    End Sub

    ' The catalogue showing one product, found by its code.
    Private Shared Function Abrir(código As String) As CatalogoProdutos
        Dim f = Catalogo()
        Campo(f, "txtCodigo").Text = código
        ' Enter on the code box loads the product, padding a short code to five digits.
        Teclar(Campo(f, "txtCodigo"), ChrW(13))
        Return f
    End Function

    ' A branch on SQL Server: company 2, whose catalog emp02 the data stand-in serves as a copy of emp01.
    Private Shared Sub Filial()
        ' Adds company 2 of type SQL with database emp02. Its Fantasia, FILIAL, is the name the
        ' transfer form's combo is set to.
        Dados.Consultar("empresa.mdb", "insert into empresa (código, Empresa, Fantasia, Estado, TipoBcoDados, NomeDoBanco, Servidor, Usuario, Senha, Regime, ativo) values ('2', 'FILIAL LTDA', 'FILIAL', 'SP', 'SQL', 'emp02', 'localhost', 'sa', '', '1', 'S')")
        ' The copy is taken after the products are seeded, so the branch starts with the same
        ' products. True overwrites any earlier copy.
        File.Copy(Path.Combine(Dados.Pasta, "emp01.mdb"), Path.Combine(Dados.Pasta, "emp02.mdb"), True)
    End Sub

    Private Shared Sub Ibpt()
        ' One IBPT row for NCM 73182200. Its rates are stored as text with a decimal point.
        Dados.Consultar("ImpostoIBPT.mdb", "insert into IBPTSP (codigo, descricao, NacionalFederal, ImportadosFederal, estadual, municipal, vigenciafim, chave, versao, fonte) values ('73182200', 'ARRUELAS', '13.45', '15.00', '18.00', '0.00', '2099-12-31', 'K1', '24.1.A', 'IBPT')")
    End Sub

    <Fact>
    Public Sub TotaisDePedidosEmAberto()
        Ini("totalizarpedidosemaberto=S")
        Produto("00001", "MARTELO")
        Dados.Consultar("emp01.mdb", "update produtos set entradas=10, estoque_unidade='UN'")
        ' The order is dated Today and not invoiced, so it counts as open.
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, produto, qte, data, faturado) values (9, '00001', 3, ?, false)", Today)
        Dados.Consultar("emp01.mdb", "insert into armazem (código, qte) values ('00001', 2)")
        Dim f = Abrir("1")
        ' The one open order takes 3.
        Assert.Equal("3", Campo(f, "txtPedidos").Text)
        ' 10 in less 3 ordered gives 7 available.
        Assert.Equal("7", Campo(f, "txtDisponível").Text)
        CType(Campo(f, "Button6"), Button).PerformClick()
        ' Button6 shows the warehouse quantity of 2.
        Assert.Equal("2", Campo(f, "txtGalpão").Text)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub IbptDeUmNcm()
        Ibpt()
        Dim f = Catalogo()
        Campo(f, "txtNCM").Text = "73182200"
        Chamar(f, "ValidaNcm_Click", f, EventArgs.Empty)
        ' Caixas.Esperar is called before checking, so the IBPT update has run by the time the
        ' boxes are read.
        Caixas.Esperar()
        ' 31,45 matches NacionalFederal 13.45 plus estadual 18.00.
        Assert.Equal("31,45", Campo(f, "Tributo").Text)
        ' 33,00 matches ImportadosFederal 15.00 plus estadual 18.00.
        Assert.Equal("33,00", Campo(f, "TributoST").Text)
        Assert.Contains("Imposto IBPT atualizado com sucesso.", Caixas.Textos)
        f.Dispose()
    End Sub

    ' Without a valid IBPT date the start brings every product's rates up to date.
    <Fact>
    Public Sub IbptDeTodosOsProdutosNaAbertura()
        ' Rewrites the ini without ValidadeIBPT, which the start then reacts to.
        File.WriteAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "[Produtos]" & vbCrLf & "ListarEstoqueMinimo=N" & vbCrLf & "ServidorIBPT=localhost" & vbCrLf)
        Ibpt()
        Produto("00001", "ARRUELA")
        Dados.Consultar("emp01.mdb", "update produtos set ncm='73182200'")
        Dim f = Catalogo()
        Caixas.Esperar()
        ' The product with NCM 73182200 got the same 31.45 rate.
        Assert.Equal(31.45, CDbl(Dados.Consultar("emp01.mdb", "select tributo from produtos")))
        ' After the update the start writes the validity date into the ini.
        Assert.Contains("ValidadeIBPT=31/12/2099", File.ReadAllText(Path.Combine(Dados.Pasta, "estoque.ini")))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ProcurarCest()
        Dados.Consultar("cest.mdb", "insert into cest (Cest, NCM, Descricao) values ('17.001.00', '19053100', 'BOLACHAS')")
        Produto("00001", "BISCOITO")
        Dados.Consultar("emp01.mdb", "update produtos set ncm='19053100'")
        Dim f = Catalogo()
        ' Button2_Click_1 shows the ProcurarCEST form, which stays open for the steps below.
        Chamar(f, "Button2_Click_1", f, EventArgs.Empty)
        Dim p = Tela("ProcurarCEST")
        Campo(p, "TxtDescrição").Text = "BOLACHA"
        Campo(p, "ComboSeguimento").Text = "17 - Produtos alimentícios"
        ' Searches by description within the chosen segment.
        CType(Campo(p, "BtProcurar"), Button).PerformClick()
        ' the CEST of every product by its NCM
        CType(Campo(p, "Button3"), Button).PerformClick()
        ' The CEST code is stored without its dots: 17.001.00 becomes 1700100.
        Assert.Equal("1700100", Dados.Consultar("emp01.mdb", "select cest from produtos"))
        Dim grade = CType(Campo(p, "DataGridView1"), DataGridView)
        grade.Rows(0).Selected = True
        ' The double click on the selected row copies its CEST into the catalogue.
        Chamar(p, "DataGridView1_CellDoubleClick", grade, New DataGridViewCellEventArgs(0, 0))
        Assert.Equal("1700100", Campo(f, "txtCest").Text)
        p.Dispose()
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ProcurarNcm()
        Dados.Consultar("ncm.mdb", "insert into ncm (NCM, Descricao) values ('73182200', 'ARRUELAS')")
        Dim f = Catalogo()
        ' The NCM form is driven from the hook, which runs while Button1_Click_2 opens it. The
        ' assertion after the call sees what the double click put in txtNCM.
        Caixas.AoAbrir = Sub(x)
                             If TypeOf x IsNot ProcuraNCM Then Return
                             Campo(x, "TxtDescrição").Text = "ARRUELA"
                             CType(Campo(x, "BtProcurar"), Button).PerformClick()
                             Dim grade = CType(Campo(x, "DataGridView1"), DataGridView)
                             grade.Rows(0).Selected = True
                             Chamar(x, "DataGridView1_CellDoubleClick", grade, New DataGridViewCellEventArgs(0, 0))
                         End Sub
        Chamar(f, "Button1_Click_2", f, EventArgs.Empty)
        Assert.Equal("73182200", Campo(f, "txtNCM").Text)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub AlteracaoEmLote()
        Produto("00001", "MARTELO")
        Produto("00002", "SERROTE")
        Dados.Consultar("emp01.mdb", "update produtos set estoque_avista=20")
        Dados.Consultar("emp01.mdb", "insert into linha (linha_descricao) values ('FERRAGENS')")
        Dim f = Catalogo()
        CType(Campo(f, "btAtualizacoes"), Button).PerformClick()
        ' The screen the click opened is found among the open forms.
        Dim a = Application.OpenForms.OfType(Of AlteracaoProdutos).First()
        Campo(a, "txtCodigo1").Text = "00001"
        Campo(a, "txtCodigo2").Text = "00002"
        CType(Campo(a, "Button1"), Button).PerformClick()
        CType(Campo(a, "CheckLinha"), CheckBox).Checked = True
        ' Checking CheckLinha enables the linha combo.
        Assert.True(Campo(a, "ComboLinha").Enabled)
        Campo(a, "ComboLinha").Text = "FERRAGENS"
        CType(Campo(a, "CheckEstoqueMinimo"), CheckBox).Checked = True
        Campo(a, "txtEstoqueMinimo").Text = "5"
        ' and +10 % on the cash price
        CType(Campo(a, "CheckPrecoAVista"), CheckBox).Checked = True
        CType(Campo(a, "CheckPorPercentual"), RadioButton).Checked = True
        Campo(a, "txtPrecoAVista").Text = "10"
        ' With both products at 20, +10 % gives 20 × 1.10 = 22.
        CType(Campo(a, "btProcessar"), Button).PerformClick()
        ' The subquery works because exactly one linha row exists.
        Assert.Equal(2, CInt(Dados.Consultar("emp01.mdb", "select count(*) from produtos where estoque_minimo=5 and estoque_linha=(select linha_codigo from linha)")))
        Assert.Equal(2, CInt(Dados.Consultar("emp01.mdb", "select count(*) from produtos where estoque_avista=22")))
        a.Dispose()
        f.Dispose()
    End Sub

    ' Enter on a price whose cost is empty gives no margin.
    <Fact>
    Public Sub PrecoComCustoVazio()
        Dim f = Catalogo()
        Botão(f, "Novo")
        ' The cost box is left empty on purpose, before Enter is pressed in the cash price box.
        Campo(f, "txtCustoMedio").Text = ""
        Campo(f, "txtAVista").Text = "10"
        Chamar(f, "txtAVista_KeyPress", Campo(f, "txtAVista"), New KeyPressEventArgs(ChrW(13)))
        ' With no cost the margin is shown as 0 rather than failing.
        Assert.Equal("0", Campo(f, "txtMargemAVista").Text)
        f.Dispose()
    End Sub

    ' Argox labels go to the ACBr monitor (stand-in) as ETQ commands.
    <Fact>
    Public Sub Etiquetas()
        ' The trailing slash is trimmed because pasta goes into the ini path and the process
        ' arguments as is.
        Dim pasta = Dados.Pasta.TrimEnd("/"c)
        ' ImpressoraCodBarras must come before the [NotaFiscal] header so it stays in [Produtos].
        ' The monitor folder is set under [NotaFiscal].
        Ini("ImpressoraCodBarras=PDF", "[NotaFiscal]", "PathAcBrNfeMonitor=" & pasta)
        ' sai.txt is deleted so the wait below sees only the answer to this print.
        File.Delete(Path.Combine(pasta, "sai.txt"))
        Directory.CreateDirectory(Path.Combine(pasta, "arquivos"))
        ' Starts the monitor program from the data folder under mono, with the folder as its
        ' argument.
        Dim monitor = Process.Start(New ProcessStartInfo("mono", """" & pasta & "/ACBrMonitor.exe"" """ & pasta & """") With {.UseShellExecute = False})
        Try
            Produto("00001", "MARTELO")
            Dados.Consultar("emp01.mdb", "update produtos set estoque_codbarras='7891234567895'")
            Dim f = Abrir("1")
            Botão(f, "Etiquetas")
            Dim e = Tela("FrmEtiquetas")
            Campo(e, "ComboFormato").Text = "Argox - 2 colunas (50x30mm)"
            CType(Campo(e, "BtnPrint"), Button).PerformClick()
            Dim fim = Now.AddSeconds(20)
            ' Polls every 200 ms for at most 20 seconds until sai.txt appears.
            While Not File.Exists(Path.Combine(pasta, "sai.txt")) AndAlso Now < fim
                Caixas.Esperar(200)
            End While
            Assert.Contains("ETQ.Imprimir", File.ReadAllText(Path.Combine(pasta, "sai.txt")))
            ' The barcode image is written to arquivos, named after the barcode.
            Assert.True(File.Exists(Path.Combine(pasta, "arquivos", "BARRAS-7891234567895.JPG")))
            e.Dispose()
            f.Dispose()
        Finally
            ' Killed in Finally, so the monitor does not outlive a failed test.
            monitor.Kill()
        End Try
    End Sub

    ' Numbered tickets print while a product with a barcode is shown.
    <Fact>
    Public Sub EtiquetasSenhas()
        Ini("ImpressoraCodBarras=PDF")
        Directory.CreateDirectory(Path.Combine(Dados.Pasta, "arquivos"))
        Produto("00001", "MARTELO")
        Dados.Consultar("emp01.mdb", "update produtos set estoque_codbarras='7891234567895'")
        Dim f = Abrir("1")
        Botão(f, "Etiquetas")
        Dim e = Tela("FrmEtiquetas")
        Campo(e, "ComboFormato").Text = "Bematech - Senhas"
        Campo(e, "txtSenhaInicial").Text = "5"
        CType(Campo(e, "BtnPrint"), Button).PerformClick()
        ' After printing, the labels form is hidden.
        Assert.False(e.Visible)
        ' Starting at 5, the ticket counter ends at 6.
        Assert.Equal(6, CInt(Partes.Membro(e, "contadorSenhas")))
        e.Dispose()
        f.Dispose()
    End Sub

    <Fact>
    Public Sub TransferirEstoqueParaFilial()
        Produto("00001", "MARTELO")
        Dados.Consultar("emp01.mdb", "update produtos set estoque_anterior=10")
        Filial()
        Dim f = Abrir("1")
        ' The transfer form is matched by its Name rather than its type.
        Caixas.AoAbrir = Sub(x)
                             If x.Name <> "FrmTransferirEstoque" Then Return
                             Campo(x, "ComboFilial").Text = "FILIAL"
                             Campo(x, "txtquantidade").Text = "4"
                             CType(Campo(x, "Button1"), Button).PerformClick()
                             x.Close()
                         End Sub
        Botão(f, "Transferencia")
        ' The branch received 4 as entradas.
        Assert.Equal(4.0, CDbl(Dados.Consultar("emp02.mdb", "select entradas from produtos")))
        Assert.Equal(4.0, CDbl(Dados.Consultar("emp01.mdb", "select saídas from produtos")))
        Assert.Equal(-4.0, CDbl(Dados.Consultar("emp01.mdb", "select qte from ajuste")))
        ' The ajuste row records the 10 in stock before the move and -4 taken out.
        Assert.Equal(10.0, CDbl(Dados.Consultar("emp01.mdb", "select anterior from ajuste")))
        f.Dispose()
    End Sub

    ' A quantity with a decimal comma is debited as typed; a product the branch doesn't have is not debited here.
    <Fact>
    Public Sub TransferirEstoqueFracionadoEProdutoAusenteNaFilial()
        Produto("00001", "CORDA")
        Produto("00002", "ARAME")
        Dados.Consultar("emp01.mdb", "update produtos set estoque_anterior=10")
        Filial()
        ' 00002 is removed from the branch only, so the second transfer has no target product.
        Dados.Consultar("emp02.mdb", "delete from produtos where estoque_codigo='00002'")
        Dim f = Abrir("1")
        Caixas.AoAbrir = Sub(x)
                             If x.Name <> "FrmTransferirEstoque" Then Return
                             Campo(x, "ComboFilial").Text = "FILIAL"
                             ' The quantity is typed with a decimal comma and must be taken as
                             ' 2.5.
                             Campo(x, "txtquantidade").Text = "2,5"
                             CType(Campo(x, "Button1"), Button).PerformClick()
                             x.Close()
                         End Sub
        Botão(f, "Transferencia")
        Assert.Equal(2.5, CDbl(Dados.Consultar("emp01.mdb", "select saídas from produtos where estoque_codigo='00001'")))
        Assert.Equal(-2.5, CDbl(Dados.Consultar("emp01.mdb", "select qte from ajuste where código='00001'")))

        Campo(f, "txtCodigo").Text = "2"
        Teclar(Campo(f, "txtCodigo"), ChrW(13))
        Botão(f, "Transferencia")
        ' The product the branch lacks is not debited and gets no ajuste row.
        Assert.Equal(0.0, CDbl(Dados.Consultar("emp01.mdb", "select saídas from produtos where estoque_codigo='00002'")))
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from ajuste where código='00002'")))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub EstoqueNasFiliais()
        Ini("AtualizarLojas=S")
        Produto("00001", "MARTELO")
        Filial()
        ' Only the branch copy holds 7.
        Dados.Consultar("emp02.mdb", "update produtos set estoque_anterior=7")
        Dim f = Catalogo()
        Dim p = Tela("procuraprodutos")
        p.Show()
        CType(Campo(p, "btProcurar"), Button).PerformClick()
        CType(Campo(p, "DataGridViewProcuraProduto"), DataGridView).Rows(0).Selected = True
        Dim linhas As New List(Of String)
        ' Collects code=stock pairs from the consultation form, skipping the new row, then closes
        ' it.
        Caixas.AoAbrir = Sub(x)
                             If x.Name <> "FrmConsultaEstoque" Then Return
                             For Each r As DataGridViewRow In CType(Campo(x, "DataGridView1"), DataGridView).Rows
                                 If Not r.IsNewRow Then linhas.Add(r.Cells(0).Value & "=" & r.Cells(1).Value)
                             Next
                             x.Close()
                         End Sub
        ' F2 in the search form's KeyDown opens the stock-by-company consultation for the selected
        ' product.
        Chamar(p, "procuraprodutos_KeyDown", p, New KeyEventArgs(Keys.F2))
        ' The list holds just the branch with its 7.
        Assert.Equal({"FILIAL=7"}, linhas)
        p.Dispose()
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ServicosDoProduto()
        Produto("00001", "PORTA")
        Dados.Consultar("emp01.mdb", "insert into tiposervicos (servico) values ('INSTALAÇÃO')")
        Dim f = Abrir("1")
        Botão(f, "Serviços")
        Dim s = Tela("FrmServiços")
        ' Selects the first and only service type.
        CType(Campo(s, "ComboBoxServiços"), ComboBox).SelectedIndex = 0
        Campo(s, "TxtPreço1").Text = "50"
        Campo(s, "TxtPreço2").Text = "60"
        Campo(s, "TxtPreço3").Text = "70"
        CType(Campo(s, "Button1"), Button).PerformClick()
        ' valor2 is the second of the three prices typed.
        Assert.Equal(60.0, CDbl(Dados.Consultar("emp01.mdb", "select valor2 from servicos where codpro='00001' and servico='INSTALAÇÃO'")))
        ' RowCount of 1 means the grid lists the saved service with no empty row.
        Assert.Equal(1, CType(Campo(s, "DataGridView1"), DataGridView).RowCount)

        ' the list as PDF, and a new kind of service
        Dim pdf = Path.Combine(Environment.CurrentDirectory, ".pdf")
        File.Delete(pdf)
        CType(Campo(s, "Button5"), Button).PerformClick()
        Assert.True(File.Exists(pdf))
        Caixas.AoAbrir = Sub(x)
                             If TypeOf x IsNot FrmTiposServiços Then Return
                             Campo(x, "TxtServiço").Text = "PINTURA"
                             ' Enter in the type box stores PINTURA, and the form is then closed
                             ' so the click on Button6 returns.
                             Chamar(x, "TxtServiço_KeyDown", Campo(x, "TxtServiço"), New KeyEventArgs(Keys.Enter))
                             x.Close()
                         End Sub
        CType(Campo(s, "Button6"), Button).PerformClick()
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from tiposervicos where servico='PINTURA'")))
        s.Dispose()
        f.Dispose()
    End Sub

    ' Delete in the list of every product's services removes the service of the selected row's product.
    <Fact>
    Public Sub ExcluirServicoNaListaDeTodos()
        Produto("00001", "PORTA")
        Dados.Consultar("emp01.mdb", "insert into servicos (codpro, servico, valor1, valor2, valor3, obs) values ('00001', 'MONTAGEM', 1, 2, 3, ' ')")
        Dim f = Abrir("1")
        Botão(f, "Serviços")
        Dim s = Tela("FrmServiços")
        ' CheckExibir switches the grid to every product's services.
        CType(Campo(s, "CheckExibir"), CheckBox).Checked = True
        Dim grade = CType(Campo(s, "DataGridView1"), DataGridView)
        grade.Rows(0).Selected = True
        ' The Delete key on the grid removes the selected row's service.
        Chamar(s, "DataGridView1_KeyDown", grade, New KeyEventArgs(Keys.Delete))
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from servicos")))
        s.Dispose()
        f.Dispose()
    End Sub

    <Fact>
    Public Sub Configuracoes()
        Dim f = Catalogo()
        Caixas.AoAbrir = Sub(x)
                             ' The password form opens first, then the configuration form, and the
                             ' hook answers each in turn.
                             If TypeOf x Is frmsenha Then
                                 Campo(x, "TxtSenha").Text = "SENHA_CONFIGURACAO"
                                 CType(Campo(x, "Button1"), Button).PerformClick()
                             ElseIf TypeOf x Is FrmConfiguraçãoINI Then
                                 Campo(x, "TxtEmail").Text = "loja@example.com"
                                 Campo(x, "TxtSenha").Text = ""
                                 CType(Campo(x, "Button1"), Button).PerformClick()
                                 ' Closing the form lets the toolbar click return.
                                 x.Close()
                             End If
                         End Sub
        Botão(f, "Configurações")
        ' The e-mail typed in the configuration form is written to the ini.
        Assert.Contains("email=loja@example.com", File.ReadAllText(Path.Combine(Dados.Pasta, "estoque.ini")))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ConfiguracoesTesteDeEmailSemRemetenteAvisa()
        ' A new instance, not the default one, shown alone without the catalogue.
        Dim x As New FrmConfiguraçãoINI()
        x.Show()
        Campo(x, "TxtEmail").Text = ""
        Chamar(x, "Button3_Click_1", x, EventArgs.Empty)
        ' With no sender the test e-mail fails with a message.
        Assert.StartsWith("Erro ao enviar e-mail", Caixas.Textos.Last())
        ' The cursor is set back to Default even when the send fails.
        Assert.Equal(Cursors.Default, x.Cursor)
        x.Dispose()
    End Sub

    ' The report and inventory programs of the program folder.
    <Fact>
    Public Sub RelatoriosEInventario()
        Dim f = Catalogo()
        ' Each entry is "file name:toolbar tag".
        For Each nome In {"relatorioprodutos.ex:Relatórios", "inventário.ex:Inventário"}
            Dim programa = Path.Combine(Dados.Pasta, nome.Split(":"c)(0))
            ' A shell script that creates "<its own path>.iniciado" when run, so the start can be
            ' seen from outside.
            File.WriteAllText(programa, "#!/bin/sh" & vbLf & "touch ""$0.iniciado""" & vbLf)
            ' chmod makes the script executable, and the test waits for chmod to finish before
            ' using it.
            Process.Start("chmod", "+x """ & programa & """").WaitForExit()
            File.Delete(programa & ".iniciado")
            Botão(f, nome.Split(":"c)(1))
            ' Gives the started process a second to create its marker file.
            Caixas.Esperar(1000)
            Assert.True(File.Exists(programa & ".iniciado"), nome)
        Next
        f.Dispose()
    End Sub

    <Fact>
    Public Sub GraficoDeVendas()
        Produto("00001", "MARTELO")
        ' Three sales of type S and one entry of type E.
        For Each venda In {"#2024-03-01#, 'S', 2", "#2024-03-20#, 'S', 3", "#2024-05-02#, 'S', 1", "#2024-05-03#, 'E', 9"}
            Dados.Consultar("emp01.mdb", "insert into movimento (CodPro, Data, tipo, qte) values ('00001', " & venda & ")")
        Next
        Dim f = Abrir("1")
        CType(Campo(f, "btGraficos"), Button).PerformClick()
        Dim g = Tela("GraficoPro")
        ' March has 2 + 3 = 5 and May has 1. The E row of 9 is not counted, and a month without
        ' sales gets no point.
        Assert.Equal("03/2024=5;05/2024=1", String.Join(";", CType(Campo(g, "Chart1"), DataVisualization.Charting.Chart).Series("Vendas").Points.Select(Function(p) p.AxisLabel & "=" & p.YValues(0))))
        g.Dispose()
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ImprimirListaDaPesquisa()
        Produto("00001", "MARTELO")
        ' Gives the product a table price and a non-empty memo before the search.
        Dados.Consultar("emp01.mdb", "update produtos set estoque_tabela=10, estoque_memo=' '")
        Dim f = Catalogo()
        Dim p = Tela("procuraprodutos")
        p.Show()
        CType(Campo(p, "btProcurar"), Button).PerformClick()
        Dim pdf = Path.Combine(Environment.CurrentDirectory, ".pdf")
        File.Delete(pdf)
        CType(Campo(p, "Button3"), Button).PerformClick()
        ' Passes when the PDF exists with some content.
        Assert.True(New FileInfo(pdf).Length > 0)
        p.Dispose()
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ListaDeEstoqueMinimo()
        Produto("00001", "MARTELO")
        Produto("00002", "SERROTE")
        ' Both products have a minimum of 5 and 3 in stock.
        Dados.Consultar("emp01.mdb", "update produtos set estoque_minimo=5, estoque_anterior=3")
        ' 00002 reaches 3 + 4 = 7, not below its minimum, so only 00001 stays listed.
        Dados.Consultar("emp01.mdb", "update produtos set entradas=4 where estoque_codigo='00002'")
        ' Old lists are removed, so the Single below finds this run's file.
        For Each csv In Directory.GetFiles(Dados.Pasta, "EstoqueMinimo-*.csv") : File.Delete(csv) : Next
        Dim f = Catalogo()
        ' Mono opens no document here (Process.Start: "Access denied"), which comes after the list is written.
        Dim erro = Record.Exception(Sub() Botão(f, "EstoqueMinimo"))
        ' Either no error, or the wrapped Win32Exception from opening the document, which comes
        ' after the list is written.
        Assert.True(erro Is Nothing OrElse TypeOf erro.InnerException Is Win32Exception)
        Dim linhas = File.ReadAllLines(Directory.GetFiles(Dados.Pasta, "EstoqueMinimo-*.csv").Single())
        ' Skip(1) drops the header. The row is code;description;minimum;stock for the one product
        ' below its minimum.
        Assert.Equal({"00001;MARTELO;5;3"}, linhas.Skip(1))
        ' Running the list switches ListarEstoqueMinimo to S in the ini.
        Assert.Contains("ListarEstoqueMinimo=S", File.ReadAllText(Path.Combine(Dados.Pasta, "estoque.ini")))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub FiguraDoProduto()
        ' The dialog opens on an empty figuras: Mono's dialog draws a picture's thumbnail on a thread that a Close can
        ' deadlock with, so the picture is picked from another folder.
        Dim pasta = Path.Combine(Dados.Pasta, "figuras")
        ' figuras is recreated empty, so the dialog opens on a folder with no pictures.
        If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
        Directory.CreateDirectory(pasta)
        Dim figura = Path.Combine(Dados.Pasta, "martelo.png")
        ' A 4×4 PNG is written in the data folder, outside figuras.
        Using b As New Bitmap(4, 4), s = File.Create(figura)
            b.Save(s, Imaging.ImageFormat.Png)
        End Using
        Dim f = Catalogo()
        ' The catalogue's OpenFileDialog field, read so the hook can set its file name.
        Dim dialogo = CType(Partes.Membro(f, "OpenFileDialog1"), OpenFileDialog)
        Caixas.AoAbrir = Sub(x)
                             ' The hook leaves the catalogue alone. Any other form opening here is
                             ' the dialog's window under Mono, which gets the file name and is
                             ' closed.
                             If x Is f Then Return
                             dialogo.FileName = figura
                             x.Close()
                         End Sub
        Chamar(f, "LocalizarFigura_Click", f, EventArgs.Empty)
        ' Only the file name, without its folder, goes into txtFigura.
        Assert.Equal("martelo.png", Campo(f, "txtFigura").Text)
        Assert.NotNull(CType(Campo(f, "PictureBox1"), PictureBox).Image)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub SairFechaOCatalogo()
        Dim f = Catalogo()
        Botão(f, "Sair")
        ' Sair leaves the catalogue disposed, not only hidden.
        Assert.True(f.IsDisposed)
    End Sub

End Class
