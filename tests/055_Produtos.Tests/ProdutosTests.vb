Imports System.IO
Imports System.Reflection
Imports System.ComponentModel
Imports TestSupport
Imports Xunit
Imports Produtos

<Collection("Serial")>
Public Class ProdutosTests
    Implements IDisposable

    ' A form as the program reaches it: the default instance My.Forms.<nome> of the catalogue's assembly.
    Private Shared Function Tela(nome As String) As Form
        Dim forms = GetType(CatalogoProdutos).Assembly.GetType("Produtos.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Return CType(forms.GetType().GetProperty(nome).GetValue(forms), Form)
    End Function

    Private Shared Function Campo(f As Form, nome As String) As Control
        Return f.Controls.Find(nome, True)(0)
    End Function

    Private Shared Sub Chamar(f As Object, metodo As String, ParamArray args() As Object)
        f.GetType().GetMethod(metodo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(f, args)
    End Sub

    Public Sub New()
        Dados.Criar()
        File.WriteAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "[Produtos]" & vbCrLf & "ValidadeIBPT=31/12/2099" & vbCrLf & "ListarEstoqueMinimo=N" & vbCrLf)
        Dados.Consultar("emp01.mdb", "insert into permissao (idusuario, idfuncao, consulta, alteracao, exclusao) values (1, 13, true, true, true)")
        Caixas.Responder()
    End Sub

    ' Readers the code leaves open (module fields) hold the old database files: closed before the next test makes new ones.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim modulo = GetType(CatalogoProdutos).Assembly.GetType("Produtos.ModuloProduto")
        For Each membro In modulo.GetFields(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
            Dim valor = membro.GetValue(Nothing)
            If TypeOf valor Is IDisposable AndAlso Not TypeOf valor Is Component Then CType(valor, IDisposable).Dispose()
        Next
    End Sub

    ' The catalogue as the Menu starts it: Load reads the company, the user's permissions and fills the combos.
    Private Shared Function Catalogo() As CatalogoProdutos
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
        Assert.Equal("1 Produtos ", Campo(f, "textbox1").Text)
        Assert.Contains("FERRAGENS", CType(Campo(f, "txtLinha"), ComboBox).Items.Cast(Of Object).Select(Function(i) i.ToString))
        Assert.Contains("MASTER", f.Text)
        f.Dispose()
    End Sub

    Private Shared Sub Produto(código As String, descrição As String, Optional referência As String = "")
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição, estoque_referência, cfop, SubstTributária, estoque_anterior, entradas, saídas, estoque_ativo) values (?, ?, ?, '5102', '1', 0, 0, 0, '1')", código, descrição, referência)
    End Sub

    Private Shared Sub Teclar(caixa As Control, tecla As Char)
        Chamar(caixa.FindForm(), caixa.Name & "_KeyPress1", caixa, New KeyPressEventArgs(tecla))
    End Sub

    Private Shared Sub Botão(f As CatalogoProdutos, tag As String)
        Dim barra = CType(Campo(f, "ToolBar1"), ToolBar)
        Dim b = barra.Buttons.Cast(Of ToolBarButton).First(Function(x) CStr(x.Tag) = tag)
        Chamar(f, "ToolBar1_ButtonClick", barra, New ToolBarButtonClickEventArgs(b))
    End Sub

    <Fact>
    Public Sub LocalizarPorCodigoEReferencia()
        Produto("00007", "PARAFUSO", "ABC123")
        Dados.Consultar("emp01.mdb", "insert into icms (descrição) values ('5102')")
        Dim f = Catalogo()
        Campo(f, "txtCodigo").Text = "7"
        Teclar(Campo(f, "txtCodigo"), ChrW(13))
        Assert.Equal("00007", Campo(f, "txtCodigo").Text)
        Assert.Equal("PARAFUSO", Trim(Campo(f, "txtDescricao").Text))
        Assert.Equal("5102", Campo(f, "txtECF").Text)
        Assert.True(CType(Campo(f, "CheckSubstTrib"), CheckBox).Checked)

        ' six characters or more are a reference
        Campo(f, "txtCodigo").Text = "ABC123"
        Teclar(Campo(f, "txtCodigo"), ChrW(13))
        Assert.Equal("00007", Campo(f, "txtCodigo").Text)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub NavegarPrimeiroProximo()
        Produto("00001", "A")
        Produto("00002", "B")
        Dim f = Catalogo()
        Botão(f, "UltimoRegistro")
        Assert.Equal("B", Trim(Campo(f, "txtDescricao").Text))
        Botão(f, "PrimeiroRegistro")
        Assert.Equal("A", Trim(Campo(f, "txtDescricao").Text))
        Botão(f, "ProximoRegistro")
        Assert.Equal("B", Trim(Campo(f, "txtDescricao").Text))
        f.Dispose()
    End Sub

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
        Produto("00041", "OUTRO")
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

    <Fact>
    Public Sub SalvarEmTodasAsLojas()
        File.AppendAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "AtualizarLojas=S" & vbCrLf)
        Dim f = Catalogo()
        Botão(f, "Novo")
        Preencher(f)
        Botão(f, "Salvar")
        Assert.Equal("ARRUELA", Dados.Consultar("emp01.mdb", "select estoque_descrição from produtos where estoque_codigo='00001'"))
        Assert.Contains(Caixas.Textos, Function(t) t.Contains("Produto atualizado na filial: EMPRESA DEMONSTRAÇÃO LTDA"))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub IncluirLinhaAoDigitar()
        Dim f = Catalogo()
        Campo(f, "txtLinha").Text = "TINTAS"
        Chamar(f, "txtLinha_KeyPress", Campo(f, "txtLinha"), New KeyPressEventArgs(ChrW(13)))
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
        Preencher(f)
        Campo(f, "txtDescricao").Text = "PREGO"
        CType(Campo(f, "Copiar"), Button).PerformClick()
        Assert.Equal("PREGO", Dados.Consultar("emp01.mdb", "select estoque_descrição from produtos where estoque_codigo='00006'"))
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
        Dim p = Tela("procuraprodutos")
        Campo(p, "txtProcurarPor").Text = "SERR"
        CType(Campo(p, "btProcurar"), Button).PerformClick()
        Dim grade = CType(Campo(p, "DataGridViewProcuraProduto"), DataGridView)
        Assert.Equal(1, grade.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        grade.Rows(0).Selected = True
        Chamar(p, "DataGridViewProcuraProduto_CellDoubleClick", grade, New DataGridViewCellEventArgs(0, 0))
        Assert.Equal("00002", Campo(f, "txtCodigo").Text)
        p.Dispose()
        f.Dispose()
    End Sub

    <Fact>
    Public Sub EntradaESaidaRapida()
        Produto("00001", "MARTELO")
        File.AppendAllText(Path.Combine(Dados.Pasta, "estoque.ini"), "servico=S" & vbCrLf & "corrigirestoque=S" & vbCrLf)
        Dim f = Catalogo()
        Dim p = Tela("procuraprodutos")
        p.Show()
        CType(Campo(p, "btProcurar"), Button).PerformClick()
        Dim grade = CType(Campo(p, "DataGridViewProcuraProduto"), DataGridView)
        grade.Rows(0).Selected = True
        Campo(p, "txtEntrada").Text = "5"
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
        Dados.Consultar("emp01.mdb", "insert into movimento (CodPro, Data, NumDoc, tipo, qte, ValUnitário, desconto, cliente, vendedor) values ('00001', #2024-03-01#, '123', 'S', 2, 10, 0, '1', 1)")
        Dim f = Catalogo()
        Campo(f, "txtCodigo").Text = "1"
        Teclar(Campo(f, "txtCodigo"), ChrW(13))
        Dim abas = CType(Campo(f, "TabControl1"), TabControl)
        abas.SelectedTab = abas.TabPages("Vendas")
        Dim grade = CType(Campo(f, "DataGridViewMovimento"), DataGridView)
        Chamar(f, "tabcontrol1_click", abas, EventArgs.Empty)
        Assert.Equal(1, grade.Rows.Count)
        Assert.Equal("123", grade.Rows(0).Cells("Documento").Value)
        f.Dispose()
    End Sub

End Class
