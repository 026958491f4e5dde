' Drives the exportar form end to end against the emp01.mdb test database. Each test opens the
' form, ticks one data set (products, clients, cash or orders) and clicks the action button. It
' then checks the message texts gathered in Caixas.Textos and either the XML files written under
' Arquivos or the rows left in the database. The constructor rebuilds the data, empties the export
' folder and seeds fixed rows, and Dispose closes every form, so no test sees another's form or
' file. Import tests export first, change the database, then load the file back through Carregar
' or Importar to show rows being added, restored or replaced.
Imports System.IO
Imports ExportarDados

<Collection("Serial")>
Public Class ExportarDadosTests
    Implements IDisposable

    ''' <summary>
    ''' Folder of the exported XML files: Linhas reads them back and Carregar types paths from it
    ''' into the file dialog.
    ''' </summary>
    Private ReadOnly Arquivos As String = Dados.Pasta & "arquivos/"

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Public Sub New()
        Dados.Criar()
        Caixas.Responder()
        ' Deleting the export folder stops a file exported by an earlier test from satisfying this
        ' test's reads.
        If Directory.Exists(Arquivos) Then Directory.Delete(Arquivos, True)
        ' Two active products, A1 priced 2.5 and B2 priced 1, so a product export reports 2
        ' records.
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição, estoque_avista, estoque_unidade, estoque_linha, estoque_setor, estoque_marca, moeda, estoque_ativo) values ('A1', 'PARAFUSO', 2.5, 'UN', 0, 0, 0, 1, '1')")
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição, estoque_avista, estoque_unidade, estoque_linha, estoque_setor, estoque_marca, moeda, estoque_ativo) values ('B2', 'PORCA', 1, 'UN', 0, 0, 0, 1, '1')")
        ' Client 5 has a separate NF-e address and client 6 has none, so the client export is
        ' checked for that second column.
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial, CgcCpf, Email, emailnfe, pessoa, ipisuspenso) values (5, 'CLIENTE ALFA', '11222333000181', 'alfa@exemplo.com.br', 'nfe@alfa.com.br', 'J', False)")
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial, CgcCpf, Email, pessoa, ipisuspenso) values (6, 'CLIENTE BETA', '12345678909', 'beta@exemplo.com.br', 'F', False)")
        ' Two cash entries dated today, a credit of 10 and a debit of 4: the month's file holds 2
        ' rows, and re-imported values sum to 14.
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, documento, valor, pedidos, obs) values (?, 'C', 'DINHEIRO', 'D1', 10, '100', 'VENDA')", Date.Today)
        Dados.Consultar("emp01.mdb", "insert into caixa (data, DC, recebimento, documento, valor, pedidos, obs) values (?, 'D', 'CHEQUE', 'D2', 4, '101', 'TROCO')", Date.Today)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a copy first because closing a form removes it from OpenForms while the
        ' loop runs.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        ' With the default instance set to Nothing, the next access through My.Forms builds a new
        ' form instead of returning the closed one.
        ExportarDados.My.MyProject.Forms.exportar = Nothing
    End Sub

    Private Function Abrir() As exportar
        Dim f = Partes.Formulário(Of exportar)()
        f.Show()
        Caixas.Esperar(100)
        Return f
    End Function

    ''' <summary>
    ''' Selects export mode, ticks the given box and runs the export, then fails the test if any
    ''' gathered text begins with Erro.
    ''' </summary>
    Private Sub Exportar(f As exportar, marca As CheckBox)
        f.RadioExportar.Checked = True
        marca.Checked = True
        f.Button1.PerformClick()
        Assert.DoesNotContain(Caixas.Textos, Function(t) t.StartsWith("Erro"))
    End Sub

    ''' <summary>
    ''' Imports from the file the form picks by itself, with CheckTodos ticked; unlike Exportar, it
    ''' asserts nothing.
    ''' </summary>
    Private Sub Importar(f As exportar, marca As CheckBox)
        f.RadioImportar.Checked = True
        marca.Checked = True
        f.CheckTodos.Checked = True
        f.Button1.PerformClick()
    End Sub

    ''' <summary>
    ''' Button4 opens a file dialog, the AoAbrir hook types the path and accepts it, and the import
    ''' then runs the way Importar runs it.
    ''' </summary>
    Private Sub Carregar(f As exportar, marca As CheckBox, arquivo As String)
        f.RadioImportar.Checked = True
        marca.Checked = True
        Caixas.AoAbrir = Sub(x As Form)
                             If x.AcceptButton Is Nothing Then Return
                             ' The name box is the first editable ComboBox among the dialog's
                             ' top-level controls or their direct children; First throws if none
                             ' is found.
                             Dim nome = x.Controls.Cast(Of Control).SelectMany(Function(c) If(TypeOf c Is ComboBox, {c}, c.Controls.Cast(Of Control))).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                             nome.Text = Arquivos & arquivo
                             x.AcceptButton.PerformClick()
                         End Sub
        f.Button4.PerformClick()
        ' Unhooking keeps later forms from being treated as the file dialog, and clearing the
        ' texts leaves only the import's messages to check.
        Caixas.AoAbrir = Nothing
        Caixas.Textos.Clear()
        f.CheckTodos.Checked = True
        f.Button1.PerformClick()
    End Sub

    Private Function Linhas(arquivo As String) As DataTable
        Dim ds As New DataSet
        ' ReadXml without a schema infers every column as text, so callers compare values as
        ' strings such as '5' and "77".
        ds.ReadXml(Arquivos & arquivo)
        Return ds.Tables(0)
    End Function

    Private ReadOnly Property Hoje As String
        Get
            ' Day-month-year with dashes, the date part of the product file's name.
            Return Format(Date.Today, "dd-MM-yyyy")
        End Get
    End Property

    Private ReadOnly Property Mês As String
        Get
            ' Two-digit month, the suffix of the cash and order file names.
            Return Format(Date.Today, "MM")
        End Get
    End Property

    <Fact>
    Public Sub ExportaProdutos()
        Dim f = Abrir()
        Exportar(f, f.CheckProdutos)
        Assert.Contains("Operação concluída, foram processados 2 registros.", Caixas.Textos)
        Dim t = Linhas("Produtos-" & Hoje & ".xml")
        ' Sorted so the check does not depend on the order of rows in the file.
        Assert.Equal({"A1", "B2"}, t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("estoque_codigo"))).OrderBy(Function(c) c))
    End Sub

    <Fact>
    Public Sub ExportaClientesComEmailDaNFe()
        Dim f = Abrir()
        Exportar(f, f.CheckClientes)
        ' 5 is quoted because the inferred column is text; Single also fails if client 5 was
        ' written more than once.
        Dim alfa = Linhas("clientes.xml").Select("CodigoCliente = '5'").Single()
        Assert.Equal("alfa@exemplo.com.br", alfa("Email"))
        Assert.Equal("nfe@alfa.com.br", alfa("emailNfe"))
        ' The export also fills the grid; the new-row placeholder is skipped.
        Assert.Equal({"CLIENTE ALFA", "CLIENTE BETA"}, f.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("RazaoSocial").Value)).OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub ExportaCaixaDoMes()
        Dim f = Abrir()
        Exportar(f, f.CheckCaixa)
        Assert.Equal(2, Linhas("caixa-" & Mês & ".xml").Rows.Count)
    End Sub

    <Fact>
    Public Sub ExportaPedidosDoMes()
        ' Dated today so the order falls in this month's export.
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, lançamento, produto, cliente, qte, valor, desconto, data) values (77, 1, 'A1', 5, 2, 2.5, 0, ?)", Date.Today)
        Dim f = Abrir()
        Exportar(f, f.CheckPedidos)
        Assert.Equal("77", Linhas("pedidos-" & Mês & ".xml").Rows(0)("número"))
    End Sub

    <Fact>
    Public Sub ImportaProdutosIncluiEAtualiza()
        ' An apostrophe and accented letters check that quoting and encoding survive export and
        ' import.
        Dados.Consultar("emp01.mdb", "update produtos set estoque_descrição=? where estoque_codigo='A1'", "PÃO D'ÁGUA")
        Dados.Consultar("emp01.mdb", "update produtos set estoque_descrição=? where estoque_codigo='B2'", "CAIXA D'ÁVILA")
        Dim f = Abrir()
        Exportar(f, f.CheckProdutos)
        ' A1 is removed and B2 changed after the export, so the import adds 1 row and alters 1.
        Dados.Consultar("emp01.mdb", "delete from produtos where estoque_codigo='A1'")
        Dados.Consultar("emp01.mdb", "update produtos set estoque_avista=9, estoque_descrição='X' where estoque_codigo='B2'")
        Carregar(f, f.CheckProdutos, "Produtos-" & Hoje & ".xml")
        Assert.Contains("Operação concluída, foram incluídos 1 e alterados  1 registros.", Caixas.Textos)
        Assert.Equal("PÃO D'ÁGUA", Dados.Consultar("emp01.mdb", "select estoque_descrição from produtos where estoque_codigo='A1'"))
        Assert.Equal("CAIXA D'ÁVILA", Dados.Consultar("emp01.mdb", "select estoque_descrição from produtos where estoque_codigo='B2'"))
        ' B2's price goes back from 9 to the exported 1, so the update writes more than the
        ' description.
        Assert.Equal(1D, CDec(Dados.Consultar("emp01.mdb", "select estoque_avista from produtos where estoque_codigo='B2'")))
    End Sub

    <Fact>
    Public Sub ImportaProdutoSemIndicadorDeAtivo()
        Dim f = Abrir()
        Exportar(f, f.CheckProdutos)
        ' B2 with a null active flag must still match its existing row: 0 added, 2 altered, and B2
        ' still present only once.
        Dados.Consultar("emp01.mdb", "update produtos set estoque_ativo=null where estoque_codigo='B2'")
        Carregar(f, f.CheckProdutos, "Produtos-" & Hoje & ".xml")
        Assert.Contains("Operação concluída, foram incluídos 0 e alterados  2 registros.", Caixas.Textos)
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from produtos where estoque_codigo='B2'")))
    End Sub

    <Fact>
    Public Sub ImportaClientesIncluiEAtualiza()
        Dim f = Abrir()
        Exportar(f, f.CheckClientes)
        ' Client 6 is deleted and client 5 renamed, so the import adds 1, alters 1 and restores
        ' the old name.
        Dados.Consultar("emp01.mdb", "delete from clientes where CodigoCliente=6")
        Dados.Consultar("emp01.mdb", "update clientes set RazaoSocial='MUDOU' where CodigoCliente=5")
        Caixas.Textos.Clear()
        Importar(f, f.CheckClientes)
        Assert.Contains("Operação concluída, foram incluídos 1 e alterados  1 registros.", Caixas.Textos)
        Assert.Equal("CLIENTE BETA", Dados.Consultar("emp01.mdb", "select RazaoSocial from clientes where CodigoCliente=6"))
        Assert.Equal("CLIENTE ALFA", Dados.Consultar("emp01.mdb", "select RazaoSocial from clientes where CodigoCliente=5"))
    End Sub

    <Fact>
    Public Sub ImportaCaixaDoArquivoEscolhido()
        Dados.Consultar("emp01.mdb", "update caixa set obs=? where documento='D1'", "PÃO D'ÁGUA")
        Dim f = Abrir()
        Exportar(f, f.CheckCaixa)
        ' The renamed file shows that the import reads the chosen file, not the month's default
        ' name.
        File.Move(Arquivos & "caixa-" & Mês & ".xml", Arquivos & "filial.xml")
        Dados.Consultar("emp01.mdb", "delete from caixa")
        Carregar(f, f.CheckCaixa, "filial.xml")
        Assert.Equal(2, CInt(Dados.Consultar("emp01.mdb", "select count(*) from caixa")))
        Assert.Equal(14D, CDec(Dados.Consultar("emp01.mdb", "select sum(valor) from caixa")))
        Assert.Equal("PÃO D'ÁGUA", Dados.Consultar("emp01.mdb", "select obs from caixa where documento='D1'"))
    End Sub

    <Fact>
    Public Sub ImportaPedidosSubstituiOMes()
        ' Order 77 carries an apostrophe in obs and a true cupom flag, and both are checked after
        ' the round trip.
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, lançamento, produto, cliente, qte, valor, desconto, data, obs, cupom) values (77, 1, 'A1', 5, 2, 2.5, 0, ?, ?, True)", Date.Today, "CAIXA D'ÁVILA")
        Dim f = Abrir()
        Exportar(f, f.CheckPedidos)
        Assert.True(File.Exists(Arquivos & "pedidos-" & Mês & ".xml"))
        ' Every quantity becomes 99, so reading back 2 shows the month's orders were replaced from
        ' the file.
        Dados.Consultar("emp01.mdb", "update pedidos set qte=99")
        Carregar(f, f.CheckPedidos, "pedidos-" & Mês & ".xml")
        ' The import continues past this confirmation, as the later checks show.
        Assert.Contains("Atenção! Já Existem pedidos no banco de dados para este período, confirma importação? os pedidos serão excluidos.", Caixas.Textos)
        Assert.Equal(2.0, CDbl(Dados.Consultar("emp01.mdb", "select qte from pedidos where número=77")))
        Assert.Equal("CAIXA D'ÁVILA", Dados.Consultar("emp01.mdb", "select obs from pedidos where número=77"))
        Assert.True(CBool(Dados.Consultar("emp01.mdb", "select cupom from pedidos where número=77")))
    End Sub

    <Fact>
    Public Sub EnviaOArquivoPorEmail()
        Dim porta As Integer, pasta As String = Dados.Pasta & "mensagens/"
        Dim smtp As Process = Correio.Iniciar(pasta, porta)
        Try
            ' The settings file points the form's mail sending at the local process on the port
            ' Correio.Iniciar reported, without SSL.
            File.WriteAllText(Dados.Pasta & "estoque.ini", "[ExportarDados]" & vbCrLf & "smtp=127.0.0.1" & vbCrLf & "porta=" & porta & vbCrLf & "SSL=N" & vbCrLf &
                "usuario=loja" & vbCrLf & "senha=x" & vbCrLf & "email=loja@exemplo.com.br" & vbCrLf & "TimeOut=10000" & vbCrLf)
            Dim f = Abrir()
            Exportar(f, f.CheckProdutos)
            ' When the send dialog opens, the hook presses its send button.
            Caixas.AoAbrir = Sub(x As Form)
                                 Dim m = TryCast(x, EnvioEmail)
                                 If m IsNot Nothing Then m.btnEnvia.PerformClick()
                             End Sub
            f.Button3.PerformClick()
            Assert.Contains("E-mail Enviado Com Sucesso", Caixas.Textos)
            ' Single fails unless exactly one message reached the mail folder.
            Dim mensagem As String = File.ReadAllText(Directory.GetFiles(pasta).Single())
            Assert.Contains("loja@exemplo.com.br", mensagem)
            Assert.Contains("Produtos-" & Hoje & ".xml", mensagem)
        Finally
            ' Killed in Finally so the mail process never outlives a failing test.
            smtp.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub SincronizaANuvem()
        ' A1 becomes '1' and every other code becomes '2'.
        Dados.Consultar("emp01.mdb", "update produtos set estoque_codigo=iif(estoque_codigo='A1', '1', '2')")
        For Each linha As String In {"insert into Enderecos (codcli, codigo, descricao, rua, complemento, bairro, cidade, cep, estado, codmunicípio) values (6, 1, 'ENTREGA', 'RUA A', '', 'CENTRO', 'SANTOS', '11010000', 'SP', '3548500')", "insert into Telefones (CodCli, Codigo, Telefone) values (6, 1, '1133334444')",
                                     "insert into orçamentos (número, cliente) values (1, 5)", "insert into orçamentos (número, cliente) values (2, 6)",
                                     "insert into orça_itens (número, lançamento, produto, qte) values (2, 1, '2', 3)",
                                     "insert into pedidos (número, lançamento, cliente, produto, cupom) values (77, 0, 5, '', '')",
                                     "insert into pedidos (número, lançamento, cliente, produto, cupom) values (78, 0, 6, '', '')", "insert into pedidos (número, lançamento, cliente, produto, cupom, qte) values (78, 1, 6, '2', '', 3)"}
            Dados.Consultar("emp01.mdb", linha)
        Next
        ' The cloud's copy of the company (the SQL Server's catalog, here a file of the data folder) lacks the newest of each.
        File.Copy(Dados.Pasta & "emp01.mdb", Dados.Pasta & "<banco>.mdb", True)
        ' The cloud copy loses client 6, every address, phone and budget item, product '2', budget
        ' 2 and order 78. The sync therefore has 1 client, 1 budget, 1 product and 2 order lines
        ' to send.
        For Each linha As String In {"delete from clientes where CodigoCliente=6", "delete from Enderecos", "delete from Telefones", "delete from produtos where estoque_codigo='2'",
                                     "delete from orçamentos where número=2", "delete from orça_itens", "delete from pedidos where número=78"}
            Dados.Consultar("<banco>.mdb", linha)
        Next
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[ExportarDados]" & vbCrLf & "ServidorNuvem=localhost" & vbCrLf)
        Dim f = Abrir()
        ' Calls the form's KeyDown handler directly with F10, the key that starts the sync.
        Partes.Chamar(f, "exportar_KeyDown", f, New KeyEventArgs(Keys.F10))
        ' Exactly two texts: the confirmation, then one summary with a count for each table.
        Assert.Equal({"Sincronizar informações na nuvem?", "Clientes: foram processados 1 registros." & vbNewLine & "Orçamentos: foram processados 1 registros." & vbNewLine &
                      "Produtos: foram processados 1 registros." & vbNewLine & "Pedidos: foram processados 2 registros." & vbNewLine}, Caixas.Textos)
        Assert.Equal("CLIENTE BETA", Dados.Consultar("<banco>.mdb", "select RazaoSocial from clientes where CodigoCliente=6"))
        Assert.Equal("RUA A", Dados.Consultar("<banco>.mdb", "select rua from Enderecos where codcli=6"))
        Assert.Equal("1133334444", Dados.Consultar("<banco>.mdb", "select Telefone from Telefones where CodCli=6"))
        Assert.Equal(3.0, CDbl(Dados.Consultar("<banco>.mdb", "select qte from orça_itens where número=2")))
        Assert.Equal("PORCA", Dados.Consultar("<banco>.mdb", "select estoque_descrição from produtos where estoque_codigo='2'"))
        Assert.Equal(3.0, CDbl(Dados.Consultar("<banco>.mdb", "select qte from pedidos where número=78 and lançamento=1")))
    End Sub

    <Fact>
    Public Sub NuvemSemServidorAvisaEPara()
        Dim f = Abrir()
        Partes.Chamar(f, "exportar_KeyDown", f, New KeyEventArgs(Keys.F10))
        ' Only the question and the connection error appear, so the sync stops at the failed
        ' connection.
        Assert.Equal({"Sincronizar informações na nuvem?", "erro durante conexão Destino."}, Caixas.Textos)
    End Sub
End Class
