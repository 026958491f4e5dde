' Drives the incoming-invoice screens end to end against a freshly built company database. Each
' test reads its results back through SQL and through the captured message-box texts. A new
' instance is built for every test, and its constructor recreates and seeds the data. The tests
' run in one serial collection because they share the folder, the databases, the ini files and the
' module's shared fields. Helpers seed suppliers, products and items, and simulate keystrokes by
' calling the controls' key handlers, while Caixas callbacks fill in or close whatever dialog a
' click opens. The Monitor fixture starts the external monitor only when the distribution tests
' ask for it, and stops it when the class is done.
Imports TestSupport
Imports Xunit
Imports N = NotaFiscalEntrada

' The ACBrMonitor stand-in in the test's folder (where ACBrMonitor.exe lands); every stand-in serving the folder is
' stopped before it starts and at the end.
Public Class Monitor
    Implements IDisposable
    ''' <summary>
    ''' Kept across calls so Iniciar can tell a monitor that is still running from one that must be
    ''' started again.
    ''' </summary>
    Public Shared Processo As Process

    Public Shared Sub Iniciar()
        ' The early return lets one running monitor, which has already written its ini, serve
        ' every distribution test of a run.
        If Processo IsNot Nothing AndAlso Not Processo.HasExited AndAlso IO.File.Exists(Dados.Pasta & "ACBrMonitor.ini") Then Return
        ' Any other monitor on the folder is stopped and the old pid file deleted, so the process
        ' started here is the only one answering.
        Dados.PararMonitores()
        IO.File.Delete(Dados.Pasta & "ACBrMonitor.pid")
        ' The folder is passed with its trailing slash removed.
        Dim info As New ProcessStartInfo("mono", """" & Dados.Pasta & "ACBrMonitor.exe"" """ & Dados.Pasta.TrimEnd("/"c) & """") With {.UseShellExecute = False}
        ' MONO_IOMAP=all makes mono resolve file paths regardless of letter case and separator.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Processo = Process.Start(info)
        ' Polls every 100 ms for the ini the monitor writes, for at most 30 seconds; on timeout it
        ' returns without raising.
        Dim fim As Date = Now.AddSeconds(30)
        While Not IO.File.Exists(Dados.Pasta & "ACBrMonitor.ini") AndAlso Now < fim
            Threading.Thread.Sleep(100)
        End While
    End Sub

    ''' <summary>
    ''' xUnit disposes a class fixture after the class's last test, so every monitor on the folder
    ''' is stopped once at the end.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dados.PararMonitores()
    End Sub
End Class

''' <summary>
''' Tests in the same xUnit collection never run in parallel, which these need because they share
''' files, databases and module fields.
''' </summary>
<Collection("Serial")>
Public Class NotaFiscalEntradaTests
    Implements IDisposable, IClassFixture(Of Monitor)

    ''' <summary>
    ''' Runs once per type, before any instance constructor uses the folder.
    ''' </summary>
    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>
    ''' Runs before every test. It seeds supplier 5, product 00001, condition 30/60, the status
    ''' counters and invoice 100 with one item of 10 × 2. The invoice is left unposted (flag '0'),
    ''' which the tests that post, reverse or delete it depend on.
    ''' </summary>
    Public Sub New()
        Dados.Criar()
        IO.File.Delete(Dados.Pasta & "visualizador.log")
        E("insert into fornecedores (forn_codigo, forn_razao, forn_fantasia, forn_cgc, forn_usuario) values (5, 'FORNECEDOR CINCO', 'CINCO', '11.111.111/0001-11', '1')")
        Produto("00001", "PARAFUSO")
        E("insert into condições (descrição, prazo1, prazo2) values ('30/60', '30', '60')")
        ' retiraseq=7 is the counter that the return-order test expects to advance to 8.
        E("update status set pedidovenda=1, númerofatura='1', númeroconsumo='1', númeroserviço=1, checkout=1, retiraseq=7")
        E("insert into entradas (nfiscal, codfor, natur, emissão, dataentrada, flag, formapagto) values ('100', 5, '1.102', '01/03/2024', '02/03/2024', '0', '30/60')")
        Item("00001", "PARAFUSO", 10, 2)
        Caixas.Responder()
        ' Every message-box text is also echoed to the console output.
        Caixas.AoResponder = Sub(t) Console.WriteLine("MSGBOX: " & t)
        ' Erro is shared and this constructor runs for each test, so the handler is removed before
        ' it is added. Without that, registrations would pile up and each error would be logged
        ' several times.
        RemoveHandler Application.ThreadException, AddressOf Erro
        AddHandler Application.ThreadException, AddressOf Erro
    End Sub

    ''' <summary>
    ''' Logs an unhandled UI-thread exception and closes the modal forms. A ShowDialog waiting in
    ''' the code under test then returns instead of blocking the test.
    ''' </summary>
    Private Shared Sub Erro(sender As Object, e As Threading.ThreadExceptionEventArgs)
        Console.WriteLine("ERRO: " & e.Exception.ToString())
        ' ToList takes a snapshot because closing forms changes Application.OpenForms while it is
        ' being enumerated.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Modal Then f.Close()
        Next
    End Sub

    ''' <summary>
    ''' Disposes every form still open after the test, so the next test starts without leftover
    ''' screens. The snapshot is taken for the same reason as in Erro.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Runs a statement on emp01.mdb; the values fill the ? placeholders in order.
    ''' </summary>
    Private Shared Sub E(sql As String, ParamArray valores() As Object)
        Dados.Consultar("emp01.mdb", sql, valores)
    End Sub

    ''' <summary>
    ''' Same as E but returns the result, which the tests compare with a single value.
    ''' </summary>
    Private Shared Function V(sql As String, ParamArray valores() As Object) As Object
        Return Dados.Consultar("emp01.mdb", sql, valores)
    End Function

    Private Shared Sub Produto(código As String, descrição As String)
        ' Price table 10 and zero entries and exits, so stock posted by a test can be checked as
        ' an absolute number.
        E("insert into produtos (estoque_codigo, estoque_descrição, entradas, saídas, estoque_anterior, estoque_tabela, estoque_avista, estoque_promocao, estoque_desconto, estoque_ultqte, estoque_icms, estoque_unidade, estoque_ativo, comissionar, pacote) values (?, ?, 0, 0, 0, 10, 0, 0, 0, 0, 0, 'UN', '1', '0', 1)", código, descrição)
    End Sub

    Private Shared Sub Item(código As String, descrição As String, qte As Double, unitário As Double)
        ' Adds a line to invoice 100 of supplier 5 with its total precomputed, so 10 × 2 gives
        ' totitem 20. An empty código gives an item without a product code.
        E("insert into itens_in (codfor, nfiscal, coditem, descrição, un, qte, unitário, totitem, tabela, valipi, valicms, baseicms, valoricmssubst, baseicmssubst, desconto, frete, vOutro, flag, dataentrada) values (5, '100', ?, ?, 'UN', ?, ?, ?, 10, 0, 0, 0, 0, 0, 0, 0, 0, '0', '02/03/2024')",
          código, descrição, qte, unitário, qte * unitário)
    End Sub

    Private Shared Sub Enter(controle As Control)
        ' Calls the control's protected OnKeyPress with Chr(13), raising its KeyPress handlers as
        ' a typed Enter would.
        Partes.Chamar(controle, "OnKeyPress", New KeyPressEventArgs(Chr(13)))
    End Sub

    ' The invoice screen with supplier 5's invoice found by its number, as the user types them.
    Private Shared Function Buscar(Optional nota As String = "100") As N.NotaFiscalEntrada
        Dim f = Tela()
        ' The number goes in first, since the Enter on the supplier code is what starts the lookup
        ' by both fields.
        f.NotaFiscal.Text = nota
        f.CodFor.Text = "5"
        Enter(f.CodFor)
        Caixas.Esperar()
        Return f
    End Function

    Private Shared Function Tela() As N.NotaFiscalEntrada
        Dim f = Partes.Formulário(Of N.NotaFiscalEntrada)()
        ' Show is modeless, so the test keeps control and drives the form directly.
        f.Show()
        Caixas.Esperar()
        Return f
    End Function

    ''' <summary>
    ''' The title names the logged user, and the Condição list is bound to rows of condições, so the
    ''' seeded 30/60 must appear among their descrição values.
    ''' </summary>
    <Fact>
    Public Sub AbrirNaEmpresa()
        Dim f = Tela()
        Assert.Contains("Usuário: 1-MASTER", f.Text)
        Assert.Contains("30/60", f.Condição.Items.Cast(Of DataRowView).Select(Function(r) CStr(r("descrição"))))
        Assert.Empty(Caixas.Textos)
    End Sub

    ''' <summary>
    ''' Copies both databases and renames the supplier only in the copy, then registers company 2 on
    ''' it. Seeing the copy's name proves the lookup followed the selected company.
    ''' </summary>
    <Fact>
    Public Sub TrocarDeEmpresa()
        IO.File.Copy(Dados.Pasta & "emp01.mdb", Dados.Pasta & "emp02.mdb", True)
        IO.File.Copy(Dados.Pasta & "nfe01.mdb", Dados.Pasta & "nfe02.mdb", True)
        Dados.Consultar("emp02.mdb", "update fornecedores set forn_razao='FORNECEDOR DA FILIAL'")
        ' Company 1's connection text is reused with emp01 swapped for emp02.
        Dim banco = CStr(Dados.Consultar("empresa.mdb", "select bancodedados from empresa where código='1'")).Replace("emp01", "emp02")
        Dados.Consultar("empresa.mdb", "insert into empresa (código, empresa, fantasia, bancodedados, ativo) values ('2', 'FILIAL LTDA', 'FILIAL', ?, 'S')", banco)
        Dim f = Tela()
        f.comboEmpresas.SelectedValue = "2"
        f.NotaFiscal.Text = "100"
        f.CodFor.Text = "5"
        Enter(f.CodFor)
        Assert.Equal("FORNECEDOR DA FILIAL", f.NomeFor.Text)
        Assert.Empty(Caixas.Textos)
    End Sub

    <Fact>
    Public Sub LocalizarNotaDoFornecedor()
        Dim f = Buscar()
        Assert.Equal("FORNECEDOR CINCO", f.NomeFor.Text)
        Assert.Equal(1, f.DataGridView1.Rows.Count)
        Assert.Equal("00001", f.DataGridView1.Rows(0).Cells("Código").Value)
        ' A row shorter than the grid measures its text draws no text at all (wrapping is on).
        Assert.InRange(f.DataGridView1.Rows(0).Height, f.DataGridView1.Rows(0).GetPreferredHeight(0, DataGridViewAutoSizeRowMode.AllCells, False), Integer.MaxValue)
        ' Item 10 × 2 gives 20, shown as 20,00 with a comma as the decimal separator.
        Assert.Equal("20,00", f.TotalNota.Text)
        Assert.True(f.Atualizar.Enabled)
        Assert.Empty(Caixas.Textos)
    End Sub

    ''' <summary>
    ''' Double-clicking the current row of the supplier list copies its code and name back to the
    ''' invoice screen.
    ''' </summary>
    <Fact>
    Public Sub EscolherFornecedorNaLista()
        Dim f = Tela()
        f.LocalizarFor.PerformClick()
        Dim x = Partes.Formulário(Of N.ExplorarFornecedores)()
        Caixas.Esperar()
        x.DataGridView1.CurrentCell = x.DataGridView1.Rows(0).Cells(0)
        Partes.Chamar(x, "DataGridView1_DoubleClick")
        Assert.Equal("5", f.CodFor.Text)
        Assert.Equal("FORNECEDOR CINCO", f.NomeFor.Text)
    End Sub

    <Fact>
    Public Sub NovaNotaIncluiEntradaEAbreItens()
        Dim aberta As String = Nothing
        ' In a single-line If the colon keeps both statements under the condition, so only the
        ' items form is recorded and closed.
        Caixas.AoAbrir = Sub(x) If TypeOf x Is N.ItensNota Then aberta = x.Name : x.Close()
        ' Invoice 200 does not exist: the screen reports it, inserts an unposted entradas row and
        ' opens the items form.
        Dim f = Buscar("200")
        Caixas.Esperar()
        Assert.Contains("Nota Fiscal Não Encontrada.", Caixas.Textos)
        Assert.Equal("0", V("select flag from entradas where nfiscal='200' and codfor=5"))
        Assert.Equal("ItensNota", aberta)
    End Sub

    <Fact>
    Public Sub IncluirItemNaNota()
        ' Product 00002 exists so that the code 2 typed in the items form is found; the assertions
        ' query it as 00002.
        Produto("00002", "PORCA")
        Dim f = Buscar()
        Caixas.AoAbrir = Sub(x)
                             If TypeOf x IsNot N.ItensNota Then Return
                             Dim i = DirectCast(x, N.ItensNota)
                             i.Codpro.Text = "2"
                             Enter(i.Codpro)
                             i.Quantidade.Text = "5"
                             i.Unitário.Text = "3"
                             ' 5 × 3 = 15, so the invoice total becomes 20 + 15, shown as 35,00.
                             i.TotalItem.Text = "15"
                             ' The supplier's own product code is expected in codoriginalfor under
                             ' this supplier and product.
                             i.TxtCodOrigFor.Text = "P-77"
                             i.Button3.PerformClick()
                             i.Button6.PerformClick()
                         End Sub
        ' Clicking Itens opens the items form, which the handler above fills and submits.
        f.Itens.PerformClick()
        Assert.Equal(5.0, CDbl(V("select qte from itens_in where nfiscal='100' and codfor=5 and coditem='00002'")))
        Assert.Equal("P-77", V("select codoriginal from codoriginalfor where codfor='5' and codpro='00002'"))
        Assert.Equal(2, f.DataGridView1.Rows.Count)
        Assert.Equal("35,00", f.TotalNota.Text)
    End Sub

    <Fact>
    Public Sub ExcluirItemComDel()
        Item("00002", "PORCA", 1, 1)
        Dim f = Buscar()
        ' Row 1 is the added 00002 item. The Delete key asks for a confirmation naming it, and
        ' afterwards one item is left in both the table and the grid.
        f.DataGridView1.CurrentCell = f.DataGridView1.Rows(1).Cells(2)
        Partes.Chamar(f.DataGridView1, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Contains("Confirma Exclusão do Produto: 00002?", Caixas.Textos)
        Assert.Equal(1, CInt(V("select count(*) from itens_in where nfiscal='100'")))
        Assert.Equal(1, f.DataGridView1.Rows.Count)
    End Sub

    <Fact>
    Public Sub GravarTotaisDaNota()
        Dim f = Buscar()
        ' The freight of 5 is stored as encargos, while valor keeps the items total of 20.
        f.Frete.Text = "5"
        f.Gravar.PerformClick()
        Assert.Contains("Nota Fiscal Gravada Com Sucesso.", Caixas.Textos)
        Assert.Equal(20.0, CDbl(V("select valor from entradas where nfiscal='100'")))
        Assert.Equal(5.0, CDbl(V("select encargos from entradas where nfiscal='100'")))
        ' Trim makes the comparison indifferent to padding in the stored text.
        Assert.Equal("30/60", Trim(V("select formapagto from entradas where nfiscal='100'")))
    End Sub

    ''' <summary>
    ''' Condition 30/60 splits the total of 20 into two duplicates of 10. Each is numbered by the
    ''' invoice number padded to eight digits plus a letter, so the second is 00000100B.
    ''' </summary>
    <Fact>
    Public Sub CalcularDuplicatasPelaCondição()
        Dim f = Buscar()
        Partes.Chamar(f, "Calcular_Click")
        Assert.Equal(2, CInt(V("select count(*) from duplicatasin where nfiscal='100' and codfor=5")))
        Assert.Equal(10.0, CDbl(V("select valor from duplicatasin where duplicata='00000100B'")))
        Assert.Equal(#4/30/2024#, CDate(V("select vencto from duplicatasin where duplicata='00000100B'")))
        Assert.Equal(2, f.DataGridView2.Rows.Count)
    End Sub

    <Fact>
    Public Sub AlterarUmaDuplicata()
        ' Duplicates are generated first so the grid has rows; the Duplicata form's handler
        ' changes the first one, 00000100A, to 12,5 typed with a comma.
        Dim f = Buscar()
        Partes.Chamar(f, "Calcular_Click")
        Caixas.AoAbrir = Sub(x)
                             If TypeOf x IsNot N.Duplicata Then Return
                             Dim d = DirectCast(x, N.Duplicata)
                             d.TxtValor.Text = "12,5"
                             d.Gravar.PerformClick()
                         End Sub
        f.DataGridView2.CurrentCell = f.DataGridView2.Rows(0).Cells(2)
        ' The handler gets null sender and arguments and works from the current cell set above.
        Partes.Chamar(f, "DataGridView2_CellDoubleClick", Nothing, Nothing)
        Assert.Equal(12.5, CDbl(V("select valor from duplicatasin where duplicata='00000100A'")))
        ' Column 4 shows the new value with two decimals.
        Assert.Equal("12,50", f.DataGridView2.Rows(0).Cells(4).Value)
    End Sub

    <Fact>
    Public Sub AtualizarNotaLançaEstoqueEPagamentos()
        ' Posting uses the duplicates, so Calcular_Click runs first; the two duplicates become two
        ' pagamento rows for the supplier and title 100.
        Dim f = Buscar()
        Partes.Chamar(f, "Calcular_Click")
        f.Atualizar.PerformClick()
        Assert.Contains("Operação Concluída! Foram Atualizados 1 Itens", Caixas.Textos)
        ' Stock entries grow from the seeded 0 by the item quantity of 10; the item is marked A
        ' and the invoice 1.
        Assert.Equal(10.0, CDbl(V("select entradas from produtos where estoque_codigo='00001'")))
        Assert.Equal("A", V("select flag from itens_in where nfiscal='100'"))
        Assert.Equal("1", V("select flag from entradas where nfiscal='100'"))
        Assert.Equal(2, CInt(V("select count(*) from pagamento where idfornecedor=5 and numtitulo='100'")))
    End Sub

    <Fact>
    Public Sub AtualizarNotaComLojasAtualizaAsFiliais()
        ' With AtualizarLojas=S and company 2 registered as an SQL store named loja2, the copy
        ' loja2.mdb must receive the update. This is checked by its product's estoque_cadastro
        ' being today.
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[Produtos]" & vbLf & "AtualizarLojas=S" & vbLf)
        IO.File.Copy(Dados.Pasta & "emp01.mdb", Dados.Pasta & "loja2.mdb", True)
        Dados.Consultar("empresa.mdb", "insert into empresa (código, empresa, fantasia, tipobcodados, nomedobanco, servidor, usuario, senha, ativo) values ('2', 'LOJA DOIS', 'LOJA 2', 'SQL', 'loja2', 'localhost', 'sa', '', 'S')")
        Dim f = Buscar()
        f.Atualizar.PerformClick()
        Assert.Equal(Today, CDate(Dados.Consultar("loja2.mdb", "select estoque_cadastro from produtos where estoque_codigo='00001'")))
        Assert.Equal("1", V("select flag from entradas where nfiscal='100'"))
    End Sub

    <Fact>
    Public Sub EstornarNotaAtualizada()
        ' Reopening a posted invoice shows a notice. Reversing then undoes what posting did: stock
        ' back to 0, the item flag blank, the invoice flag 0 and no payments.
        Dim f = Buscar()
        Partes.Chamar(f, "Calcular_Click")
        f.Atualizar.PerformClick()
        f = Buscar()
        Assert.Contains("Nota Fiscal Atualizada.", Caixas.Textos)
        f.Estornar.PerformClick()
        Assert.Equal(0.0, CDbl(V("select entradas from produtos where estoque_codigo='00001'")))
        ' Trim turns a blank or padded flag into an empty string.
        Assert.Equal("", Trim(V("select flag from itens_in where nfiscal='100'")))
        Assert.Equal("0", V("select flag from entradas where nfiscal='100'"))
        Assert.Equal(0, CInt(V("select count(*) from pagamento where idfornecedor=5")))
    End Sub

    <Fact>
    Public Sub ExcluirNota()
        Dim f = Buscar()
        ' Duplicates are generated first, so deletion is seen removing the invoice, its items and
        ' its duplicates together.
        Partes.Chamar(f, "Calcular_Click")
        f.Excluir.PerformClick()
        Assert.Equal(0, CInt(V("select count(*) from entradas where nfiscal='100'")))
        Assert.Equal(0, CInt(V("select count(*) from itens_in where nfiscal='100'")))
        Assert.Equal(0, CInt(V("select count(*) from duplicatasin where nfiscal='100'")))
    End Sub

    <Fact>
    Public Sub NotaAtualizadaNãoÉExcluída()
        ' A posted invoice (flag '1') is refused with a message pointing to reversal, and its row
        ' stays.
        E("update entradas set flag='1'")
        Dim f = Buscar()
        f.Excluir.PerformClick()
        Assert.Contains("Atenção! Nota Fiscal Já Atualizada, Não Pode Ser Excluída. Utilizar Estorno de Nota Fiscal.", Caixas.Textos)
        Assert.Equal(1, CInt(V("select count(*) from entradas where nfiscal='100'")))
    End Sub

    <Fact>
    Public Sub ConferirPreçosPelaMargemPadrão()
        ' MargemPadrao=10 is set in the ini. The items cost 2 and 12 against the product's table
        ' price of 10, and their rows are expected GreenYellow and Orange respectively.
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[NotaFiscalEntrada]" & vbCrLf & "MargemPadrao=10" & vbCrLf)
        Item("00002", "PORCA", 1, 12)
        Dim f = Buscar()
        f.ItensEntrada.PerformClick()
        Assert.Equal(Color.GreenYellow, f.DataGridView1.Rows(0).DefaultCellStyle.BackColor)
        Assert.Equal(Color.Orange, f.DataGridView1.Rows(1).DefaultCellStyle.BackColor)
    End Sub

    ''' <summary>
    ''' The notes explorer lists supplier 5's notes after the Enter on its code; double-clicking one
    ''' copies the invoice and supplier back to the entry screen.
    ''' </summary>
    <Fact>
    Public Sub ExplorarNotasDoFornecedorAbreANota()
        Dim f = Tela()
        f.Localizar.PerformClick()
        Dim x = Partes.Formulário(Of N.ExplorarNotas)()
        x.CodFor.Text = "5"
        Enter(x.CodFor)
        Assert.Equal(1, x.DataGridView1.Rows.Count)
        Partes.Chamar(x, "DataGridView1_DoubleClick")
        Assert.Equal("100", f.NotaFiscal.Text)
        Assert.Equal("5", f.CodFor.Text)
        Enter(f.CodFor) ' the Enter its SendKeys gives the focused supplier code, which doesn't reach it under Xvfb
        Assert.Equal("FORNECEDOR CINCO", f.NomeFor.Text)
        Assert.Equal(1, f.DataGridView1.Rows.Count)
    End Sub

    ''' <summary>Splits the selected item into the code:quantity pairs in the split dialog and confirms.</summary>
    Private Shared Sub Desdobrar(f As N.NotaFiscalEntrada, ParamArray pares As String())
        ' The first grid row, item 00001, is the one split.
        f.DataGridView1.Rows(0).Selected = True
        Caixas.AoAbrir = Sub(x)
                             If TypeOf x IsNot N.DesdobrarItem Then Return
                             Dim d = DirectCast(x, N.DesdobrarItem)
                             ' Each pair is cut at the colon, so "2:6" puts 2 in the product code
                             ' and 6 in the quantity. The Enter resolves the code before Button5
                             ' adds the pair.
                             For Each p In pares
                                 d.CodPro2.Text = p.Split(":"c)(0)
                                 Enter(d.CodPro2)
                                 d.Qtde2.Text = p.Split(":"c)(1)
                                 d.Button5.PerformClick()
                             Next
                             ' Button1 confirms. The form is closed if it is still visible, so a
                             ' refused split does not leave a modal window open.
                             d.Button1.PerformClick()
                             If d.Visible Then d.Close()
                         End Sub
        f.Desdobrar.PerformClick()
    End Sub

    ''' <summary>
    ''' The quantity of 10 is split into 4 of 00001 and 6 of 00002. The ICMS follows the share: 3.6
    ''' × 6 / 10 = 2.16. The work table witens_in is empty after success.
    ''' </summary>
    <Fact>
    Public Sub DesdobrarItemEmDoisProdutos()
        Produto("00002", "PORCA")
        ' Base 20 and ICMS 3.6 are 18% of the item total of 20.
        E("update itens_in set referência=' ', sittributaria2='000', cfop='1102', classificação='7318', pericm=18, baseicms=20, valicms=3.6")
        Dim f = Buscar()
        Desdobrar(f, "1:4", "2:6")
        Assert.Equal(4.0, CDbl(V("select qte from itens_in where nfiscal='100' and coditem='00001'")))
        Assert.Equal(6.0, CDbl(V("select qte from itens_in where nfiscal='100' and coditem='00002'")))
        Assert.Equal(2.16, CDbl(V("select valicms from itens_in where nfiscal='100' and coditem='00002'")))
        Assert.Equal(0, CInt(V("select count(*) from witens_in")))
    End Sub

    ''' <summary>The second split item can't go into the invoice's items (the table refuses it, or it is no product): the
    ''' split rows stay for another try and no success is shown.</summary>
    <Theory>
    <InlineData("2", "Erro Durante inclusão de Itens, Atualizando.")>
    <InlineData("9", "Produto Não Localizado na Tabela Produtos: 00009")>
    Public Sub DesdobrarQueNaoIncluiGuardaOsItensDesdobrados(código As String, erro As String)
        Produto("00002", "PORCA")
        E("update itens_in set referência=' ', sittributaria2='000', cfop='1102', classificação='7318', pericm=18, baseicms=20, valicms=3.6")
        ' The trigger aborts any insert of item 00002 into itens_in, making code 2 fail. Code 9
        ' fails instead because no product 00009 exists.
        E("create trigger recusa before insert on itens_in when new.coditem='00002' begin select raise(abort, 'recusado'); end")
        Dim f = Buscar()
        Desdobrar(f, "1:4", código & ":6")
        Assert.Contains(Caixas.Textos, Function(t) t.StartsWith(erro))
        Assert.DoesNotContain("Operação Concluída.", Caixas.Textos)
        ' Both split rows stay in witens_in so the split can be tried again.
        Assert.Equal(2, CInt(V("select count(*) from witens_in")))
    End Sub

    <Fact>
    Public Sub GerarPedidoDeDevoluçãoAoFornecedor()
        ' The supplier's address fields are filled before generating, and the order must create a
        ' client with the supplier's name under the same CNPJ.
        E("update fornecedores set forn_endereço='RUA A', forn_num='1', forn_complemento='', forn_bairro='B', forn_cidade='C', forn_cep='1', forn_estado='SP', forn_inscr='', forn_email='', forn_datacadastro='01/01/2024'")
        Dim f = Buscar()
        f.GerarPedido.PerformClick()
        ' Order 8 is the seeded retiraseq of 7 plus one, and status keeps 8 afterwards. Lançamento
        ' 0 carries the total of 20 and lançamento 1 the product.
        Assert.Contains("Pedido gerado : 8", Caixas.Textos)
        Assert.Equal("FORNECEDOR CINCO", V("select razaosocial from clientes where cgccpf='11.111.111/0001-11'"))
        Assert.Equal("00001", V("select produto from pedidos where número=8 and lançamento=1"))
        Assert.Equal(20.0, CDbl(V("select valor from pedidos where número=8 and lançamento=0")))
        Assert.Equal("Em Aberto", V("select status from pedidosstatus where número=8"))
        Assert.Equal(8, CInt(V("select retiraseq from status")))
    End Sub

    <Fact>
    Public Sub RelatórioDeEntradasEmPdf()
        ' The invoice is marked posted, and existing Relatorio-*.pdf files are deleted so that
        ' Single finds exactly the file this run writes.
        E("update entradas set flag='1'")
        For Each a In IO.Directory.GetFiles(Dados.Pasta & "Arquivos", "Relatorio-*.pdf")
            IO.File.Delete(a)
        Next
        Dim f = Tela()
        f.Relatórios.PerformClick()
        Dim r = Partes.Formulário(Of N.FrmMenu)()
        Caixas.Esperar()
        r.ComboRelatório.Text = "Entrada Nota Fiscal - Nota Fiscal"
        r.txtNúmero.Text = "100"
        r.Button1.PerformClick()
        Dim pdf = IO.Directory.GetFiles(Dados.Pasta & "Arquivos", "Relatorio-*.pdf").Single()
        ' More than 500 bytes rules out an empty file. The last entry of Dados.Abertos must end
        ' with the PDF's name.
        Assert.True(New IO.FileInfo(pdf).Length > 500)
        Assert.EndsWith(IO.Path.GetFileName(pdf), Dados.Abertos().Last())
    End Sub

    ''' <summary>
    ''' The password form is answered first, then the configuration form is changed and saved; the
    ''' values are read back through the module's own ini reader.
    ''' </summary>
    <Fact>
    Public Sub ConfigurarComSenhaGravaOIni()
        Dim f = Tela()
        Caixas.AoAbrir = Sub(x)
                             If TypeOf x Is N.frmsenha Then
                                 DirectCast(x, N.frmsenha).TxtSenha.Text = "SenhaNova"
                                 DirectCast(x, N.frmsenha).Button1.PerformClick()
                             ElseIf TypeOf x Is N.ConfiguraçãoINI Then
                                 Dim c = DirectCast(x, N.ConfiguraçãoINI)
                                 c.CheckSomarICMSCusto.Checked = True
                                 c.TxtMargemPadrão.Text = "15"
                                 c.Button1.PerformClick()
                             End If
                         End Sub
        f.configurar.PerformClick()
        Assert.Equal("S", N.ModuloNotaFiscalEntrada.Fu_le_Meuini("Produtos", "SomarIcmsCusto", 3))
        Assert.Equal("15", N.ModuloNotaFiscalEntrada.Fu_le_Meuini("NotaFiscalEntrada", "MargemPadrao", 10))
    End Sub

    <Fact>
    Public Sub ConfigurarComCstFixadoMantémOCódigoEGravaOResto()
        Dim f = Tela()
        ' The fixed CST and its code are written before the form opens. Saving with only the
        ' posting option changed must keep 0101 while writing atualizarlancamento=S, and Button2
        ' closes the form if it is still open.
        N.ModuloNotaFiscalEntrada.EscreveIni("notafiscalEntrada", "FixarCSTProduto", "S")
        N.ModuloNotaFiscalEntrada.EscreveIni("notafiscalEntrada", "FixarCSTProdutoDescricao", "0101")
        Caixas.AoAbrir = Sub(x)
                             If TypeOf x Is N.frmsenha Then
                                 DirectCast(x, N.frmsenha).TxtSenha.Text = "SenhaNova"
                                 DirectCast(x, N.frmsenha).Button1.PerformClick()
                             ElseIf TypeOf x Is N.ConfiguraçãoINI Then
                                 Dim c = DirectCast(x, N.ConfiguraçãoINI)
                                 c.CheckAtualizarLançamento.Checked = True
                                 c.Button1.PerformClick()
                                 If c.Visible Then c.Button2.PerformClick()
                             End If
                         End Sub
        f.configurar.PerformClick()
        Assert.Equal("0101", N.ModuloNotaFiscalEntrada.Fu_le_Meuini("notafiscalEntrada", "FixarCSTProdutoDescricao", 10))
        Assert.Equal("S", N.ModuloNotaFiscalEntrada.Fu_le_Meuini("notafiscalEntrada", "atualizarlancamento", 3))
    End Sub

    <Fact>
    Public Sub CriarProdutosParaItensSemCódigo()
        ' An item with no product code, but with a supplier code, classification, CST and barcode,
        ' must get a new product. The next code is 00002, which is linked back on the item and in
        ' codoriginalfor.
        Item("", "ARRUELA", 3, 1)
        E("update itens_in set codorigfor='X-9', classificação='73181500', sittributaria2='000', codbarras='789' where coditem=''")
        ' The tax row for classification 73181500 has national 10 and state 5, and the expected
        ' tributo of 0.15 equals (10 + 5) / 100.
        Dados.Consultar("imposto.mdb", "insert into IBPTSP (codigo, nacionalfederal, importadosfederal, estadual, municipal) values ('73181500', 10, 20, 5, 0)")
        Dim f = Buscar()
        f.CriarProdutosXML.PerformClick()
        Assert.Equal("ARRUELA", V("select estoque_descrição from produtos where estoque_codigo='00002'"))
        Assert.Equal("0101", V("select sittributária from produtos where estoque_codigo='00002'"))
        Assert.Equal(0.15, CDbl(V("select tributo from produtos where estoque_codigo='00002'")))
        Assert.Equal("00002", V("select coditem from itens_in where codorigfor='X-9'"))
        Assert.Equal("X-9", V("select codoriginal from codoriginalfor where codpro='00002'"))
    End Sub

    <Fact>
    Public Sub LerXmlDaNotaEConferirPedidoDeCompra()
        ' The XML names invoice 100 and the supplier's CNPJ as digits only, the same digits as
        ' 11.111.111/0001-11. Reading it sets the condition text to XML and looks for purchase
        ' order 77, which does not exist.
        IO.Directory.CreateDirectory(Dados.Pasta & "arquivos/xml")
        Dim xml = Dados.Pasta & "arquivos/xml/nota100.xml"
        IO.File.WriteAllText(xml, "<nfeProc xmlns=""http://www.portalfiscal.inf.br/nfe""><NFe><infNFe><ide><nNF>100</nNF></ide><emit><CNPJ>11111111000111</CNPJ></emit>" &
                             "<det><prod><cProd>P-77</cProd><qCom>10</qCom></prod><imposto><ICMS><ICMS00><orig>0</orig><CST>00</CST></ICMS00></ICMS></imposto></det></infNFe></NFe></nfeProc>")
        Dim f = Buscar()
        f.txtPedidoCompra.Text = "77"
        Caixas.AoAbrir = Sub(x)
                             ' Whatever opens first gets the file name set on the screen's
                             ' OpenFileDialog1 and is then closed.
                             f.OpenFileDialog1.FileName = xml
                             x.Close()
                         End Sub
        f.XML.PerformClick()
        Assert.Equal("XML", f.Condição.Text)
        Assert.Contains("Pedido de compra não encontrado.", Caixas.Textos)
    End Sub

    <Fact>
    Public Sub ImportarItensDaPlanilhaExcel()
        ' Writes ExcelColQTde=0, ExcelColCodigo=1 and so on up to ExcelColValIcms=7; the Select
        ' index gives each key its column.
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[Entradas]" & vbLf & String.Join(vbLf,
            {"QTde", "Codigo", "Custo", "PerIpi", "ValIpi", "Despesas", "PerIcms", "ValIcms"}.Select(Function(k, i) "ExcelCol" & k & "=" & i)) & vbLf)
        Produto("00002", "PORCA")
        Dim f = Tela()
        ' Invoice 300 is new. The import must create its entradas row once, unposted, and add two
        ' items from entrada.xls, ending with the end-of-file message.
        f.NotaFiscal.Text = "300"
        f.CodFor.Text = "5"
        Caixas.AoAbrir = Sub(x)
                             f.OpenFileDialog1.FileName = Dados.Pasta & "entrada.xls"
                             x.Close()
                         End Sub
        f.Excel.PerformClick()
        Assert.Contains("Encontrado Fim de Arquivo.", Caixas.Textos)
        ' Expected from the sheet: item 00001 totals 25 with 10% IPI, and item 00002 costs 1.25
        ' with 12% ICMS.
        Assert.Equal(25.0, CDbl(V("select totitem from itens_in where nfiscal='300' and coditem='00001'")))
        Assert.Equal(10.0, CDbl(V("select peripi from itens_in where nfiscal='300' and coditem='00001'")))
        Assert.Equal(12.0, CDbl(V("select pericm from itens_in where nfiscal='300' and coditem='00002'")))
        Assert.Equal(1.25, CDbl(V("select unitário from itens_in where nfiscal='300' and coditem='00002'")))
        Assert.Equal("0", V("select flag from entradas where nfiscal='300' and codfor=5"))
        Assert.Equal(1, CInt(V("select count(*) from entradas where nfiscal='300'")))
        Assert.Equal(2, f.DataGridView1.Rows.Count)
    End Sub

    <Fact>
    Public Sub ItemSemCódigoImpedeAtualizar()
        ' An item with a blank product code blocks posting: the warning appears, and neither the
        ' invoice flag nor the stock changes.
        Item("", "SEM CADASTRO", 1, 1)
        Dim f = Buscar()
        f.Atualizar.PerformClick()
        Assert.Contains("Atenção! Existem Códigos de Produtos em Branco, Operação Cancelada.", Caixas.Textos)
        Assert.Equal("0", V("select flag from entradas where nfiscal='100'"))
        Assert.Equal(0.0, CDbl(V("select entradas from produtos where estoque_codigo='00001'")))
    End Sub

    <Fact>
    Public Sub SemPermissãoDeAlterarNãoAtualizaNemEstorna()
        ' With change permission removed for function 18, Atualizar and Estornar each show the
        ' same refusal, so it is counted twice, and the invoice stays unposted.
        E("update permissao set alteracao=False where idfuncao=18")
        Dim f = Buscar()
        f.Atualizar.PerformClick()
        f.Estornar.PerformClick()
        Assert.Equal(2, Caixas.Textos.Where(Function(t) t = "Usuário Não tem Permissão Para alterar.").Count())
        Assert.Equal("0", V("select flag from entradas where nfiscal='100'"))
    End Sub

    <Fact>
    Public Sub EditarItemLevaOsPreçosDoItem()
        ' Cash, promotional and wholesale values saved on the item must reach the item form, shown
        ' with two decimals and a comma.
        E("update itens_in set avista=11, promoção=9, atacadoqte='6', sittributaria2='000', cfop='1102', classificação='7318', pericm=0, peripi=0")
        Dim f = Buscar()
        f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells(2)
        ' EditarItens is called directly and edits the row of the current cell.
        Partes.Chamar(f, "EditarItens")
        Dim i = Partes.Formulário(Of N.ItensNota)()
        Dim preços = i.ValorAvista.Text & " " & i.ValorPromoção.Text & " " & i.AtacadoQte.Text
        Assert.Equal("11,00 9,00 6,00", preços)
    End Sub

    <Fact>
    Public Sub CódigosOriginaisAbreOCadastroDoFornecedor()
        ' The script creates a marker named after itself when run, so the marker's appearance
        ' shows the button launched it; chmod makes the script executable.
        IO.File.WriteAllText(Dados.Pasta & "codorigfor.ex", "#!/bin/sh" & vbLf & "touch ""$0.iniciado""" & vbLf)
        Process.Start("chmod", "+x """ & Dados.Pasta & "codorigfor.ex""").WaitForExit()
        IO.File.Delete(Dados.Pasta & "codorigfor.ex.iniciado")
        Tela().CodOrigFor.PerformClick()
        ' The launched process runs on its own, so the test polls every 100 ms for up to 10
        ' seconds. The script is deleted before the assertion.
        Dim fim As Date = Now.AddSeconds(10)
        While Not IO.File.Exists(Dados.Pasta & "codorigfor.ex.iniciado") AndAlso Now < fim
            Threading.Thread.Sleep(100)
        End While
        IO.File.Delete(Dados.Pasta & "codorigfor.ex")
        Assert.True(IO.File.Exists(Dados.Pasta & "codorigfor.ex.iniciado"))
    End Sub

    ''' <summary>
    ''' The key under which the note's file is written, named in its Id, and looked up in
    ''' distribuiçãodfe and in the grid.
    ''' </summary>
    Private Const Chave As String = "35240311111111000111550010000003211000003210"

    ' The monitor keeps an authorised note of supplier 5 addressed to the company; the distribution screen opens on it.
    Private Shared Function Distribuição() As N.FrmNfeDistribuição
        ' Points the monitor path at the test folder and gives the company the CNPJ that the
        ' note's dest carries. It also resets both NSU counters to 0.
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[NotaFiscal]" & vbLf & "PathAcBrNfeMonitor=" & Dados.Pasta.TrimEnd("/"c) & vbLf)
        Dados.Consultar("empresa.mdb", "update empresa set cgc='22.222.222/0001-22', IBGE='3550308', CodMunicipio='3550308'")
        E("update status set ultnsu='0', maxnsu='0'")
        ' Existing nfe, dfe and eventos folders are removed in any letter case, so downloads and
        ' opened files are found fresh.
        For Each pasta In IO.Directory.GetDirectories(Dados.Pasta)
            If {"nfe", "dfe", "eventos"}.Contains(IO.Path.GetFileName(pasta).ToLower()) Then IO.Directory.Delete(pasta, True)
        Next
        IO.Directory.CreateDirectory(Dados.Pasta & "NFe")
        ' An authorised note of supplier 5 for 150.00, addressed to the company's CNPJ.
        IO.File.WriteAllText(Dados.Pasta & "NFe/" & Chave & "-nfe.xml", "<nfeProc xmlns=""http://www.portalfiscal.inf.br/nfe""><NFe><infNFe Id=""NFe" & Chave & """>" &
            "<ide><cUF>35</cUF><nNF>321</nNF><serie>1</serie><mod>55</mod><tpNF>1</tpNF><dhEmi>2024-03-01T10:00:00-03:00</dhEmi></ide>" &
            "<emit><CNPJ>11111111000111</CNPJ><xNome>FORNECEDOR CINCO</xNome><IE>111</IE></emit><dest><CNPJ>22222222000122</CNPJ></dest>" &
            "<det><prod><cProd>P-77</cProd></prod></det><total><ICMSTot><vNF>150.00</vNF></ICMSTot></total></infNFe></NFe>" &
            "<protNFe><infProt><cStat>100</cStat><nProt>135240000000001</nProt><dhRecbto>2024-03-01T10:05:00-03:00</dhRecbto><digVal>abc=</digVal></infProt></protNFe></nfeProc>")
        ' The monitor is started only after the files it serves exist.
        Monitor.Iniciar()
        Dim f = Tela()
        f.VerificarXmlFornecedor.PerformClick()
        Dim d = Partes.Formulário(Of N.FrmNfeDistribuição)()
        Caixas.Esperar()
        Return d
    End Function

    ''' <summary>
    ''' Button2 queries the notes addressed to the company. The single note is stored with its
    ''' supplier's name, and the last NSU becomes 2.
    ''' </summary>
    <Fact>
    Public Sub NotasDestinadasÀEmpresa()
        Dim d = Distribuição()
        d.Button2.PerformClick()
        Assert.Contains("Operação concluída, foram encontradas 1 notas.", Caixas.Textos)
        Assert.Equal("FORNECEDOR CINCO", V("select nome from distribuiçãodfe where chave=?", Chave))
        Assert.Equal("2", V("select ultnsu from status"))
        Assert.Equal(Chave, d.DataGridView1.Rows(0).Cells("Chave").Value)
    End Sub

    ''' <summary>
    ''' The row is selected again before each button. Button4 sends the manifestation and stores a
    ''' reason; Button5 downloads and marks xml OK. Button6 opens the file saved under
    ''' DFE/FORNECEDORCINCO, and Button7 imports it into an entry screen whose condition reads XML.
    ''' </summary>
    <Fact>
    Public Sub ManifestarBaixarAbrirEImportarXml()
        Dim d = Distribuição()
        d.Button2.PerformClick()
        d.DataGridView1.Rows(0).Selected = True
        d.ComboManifestar.Text = "Ciencia da Operacao"
        d.Button4.PerformClick()
        Assert.NotEqual("", Trim(V("select motivo from distribuiçãodfe where chave=?", Chave)))
        d.DataGridView1.Rows(0).Selected = True
        d.Button5.PerformClick()
        Assert.Equal("OK", V("select xml from distribuiçãodfe where chave=?", Chave))
        d.DataGridView1.Rows(0).Selected = True
        d.Button6.PerformClick()
        ' Backslashes become slashes before comparing, so the check holds for either separator.
        Assert.EndsWith("/DFE/FORNECEDORCINCO/" & Chave & "-nfe.xml", Dados.Abertos().Last().Replace("\", "/"))
        d.DataGridView1.Rows(0).Selected = True
        d.Button7.PerformClick()
        Assert.Equal("XML", Partes.Formulário(Of N.NotaFiscalEntrada)().Condição.Text)
    End Sub

    ''' <summary>A monitor reply with no [CONSULTA] section (an error reply) ends the reading at its last line.</summary>
    <Fact>
    Public Sub ConsultaSemSeçãoDeRespostaTerminaALeitura()
        ' A one-line error reply to Consultar must leave ws_ok False and let log return rather
        ' than read past the last line.
        Dim resposta As String = Dados.Pasta & "resposta.txt"
        IO.File.WriteAllText(resposta, "ERRO: Falha na comunicacao" & vbCrLf)
        N.ws_função = "Consultar"
        N.ws_ok = False
        N.LerLog.log("", resposta)
        Assert.False(N.ws_ok)
    End Sub

    <Fact>
    Public Sub EstornoLançaOMovimentoDoItem()
        Dim f = Buscar()
        Partes.Chamar(f, "Calcular_Click")
        f.Atualizar.PerformClick()
        f = Buscar()
        f.Estornar.PerformClick()
        Assert.Equal(-10.0, CDbl(V("select qte from movimento where codpro='00001' and tipo='E' and numdoc='100'")))
    End Sub

    <Fact>
    Public Sub EstornoDeFornecedorComChavesNoNomeTermina()
        ' A supplier name containing braces must not stop the reversal: it ends with flag 0 and no
        ' payments left.
        E("update fornecedores set forn_razao='LOJA {CENTRO}'")
        Dim f = Buscar()
        Partes.Chamar(f, "Calcular_Click")
        f.Atualizar.PerformClick()
        f = Buscar()
        f.Estornar.PerformClick()
        Assert.Equal("0", V("select flag from entradas where nfiscal='100'"))
        Assert.Equal(0, CInt(V("select count(*) from pagamento where idfornecedor=5")))
    End Sub

    <Fact>
    Public Sub EmpresaEmOutraPastaAbreONfeDaSuaPasta()
        ' Company 2's database sits in a subfolder, written with a backslash as in the stored
        ' connection text. Selecting it must find nfe02.mdb in that subfolder without warning.
        ' Finally removes the subfolder however the assertions end.
        IO.Directory.CreateDirectory(Dados.Pasta & "filial")
        IO.File.Copy(Dados.Pasta & "emp01.mdb", Dados.Pasta & "filial/emp02.mdb", True)
        IO.File.Copy(Dados.Pasta & "nfe01.mdb", Dados.Pasta & "filial/nfe02.mdb", True)
        Try
            Dim banco = CStr(Dados.Consultar("empresa.mdb", "select bancodedados from empresa where código='1'")).Replace("emp01.mdb", "filial\emp02.mdb")
            Dados.Consultar("empresa.mdb", "insert into empresa (código, empresa, fantasia, bancodedados, ativo) values ('2', 'FILIAL LTDA', 'FILIAL', ?, 'S')", banco)
            Dim f = Tela()
            f.comboEmpresas.SelectedValue = "2"
            Assert.DoesNotContain("Atenção, Arquivo Nfe02, Não Encontrado.", Caixas.Textos)
            Assert.Contains("filial\nfe02.mdb", N.ConnectionStringNfe)
        Finally
            IO.Directory.Delete(Dados.Pasta & "filial", True)
        End Try
    End Sub

    ''' <summary>A distribution reply that is one error line reports the failure.</summary>
    <Fact>
    Public Sub DistribuiçãoComRespostaDeErroFalha()
        ' An error line for DistribuicaoDFe turns ws_ok from True to False and keeps the rejection
        ' text in Xmotivo.
        Dim resposta As String = Dados.Pasta & "resposta.txt"
        IO.File.WriteAllText(resposta, "ERRO: Rejeicao: Consumo Indevido" & vbCrLf)
        N.ws_função = "DistribuicaoDFe"
        N.ws_ok = True
        N.LerLog.log("", resposta)
        Assert.False(N.ws_ok)
        Assert.Contains("Consumo Indevido", N.Xmotivo)
    End Sub

    ''' <summary>A note summary without vNF is stored with valor 0, not the previous note's value.</summary>
    <Fact>
    Public Sub DistribuiçãoSemValorNãoHerdaODaNotaAnterior()
        Tela()
        ' The screen is opened first, then the monitor path is pointed at the folder where SAI.TXT
        ' is written.
        N.PathAcBrNfeMonitor = Dados.Pasta.TrimEnd("/"c)
        ' Two summaries, the second under a key with 321 replaced by 322. The first carries
        ' vNF=150,00 and the second has no vNF, so each must store its own value: 150 and 0.
        IO.File.WriteAllText(Dados.Pasta & "SAI.TXT", String.Join(vbCrLf, {"OK: Documento localizado", "[DISTRIBUICAODFE]", "cStat=138",
            "dhResp=01/03/2024 10:00:00", "indCont=0", "ultNSU=2", "maxNSU=2", "[RESNFE001]", "NSU=000000000000001", "chNFe=" & Chave, "xNome=FORNECEDOR CINCO",
            "dhEmi=01/03/2024", "vNF=150,00", "[RESNFE002]", "NSU=000000000000002", "chNFe=" & Chave.Replace("321", "322"), "xNome=FORNECEDOR CINCO",
            "dhEmi=01/03/2024", "cSitNFe=3", ""}))
        N.ws_função = "DistribuicaoDFe"
        Try
            N.LerLog.log("", Dados.Pasta & "SAI.TXT")
        Finally
            IO.File.Delete(Dados.Pasta & "SAI.TXT")
        End Try
        Assert.Equal(150.0, CDbl(V("select valor from distribuiçãodfe where nsu='000000000000001'")))
        Assert.Equal(0.0, CDbl(V("select valor from distribuiçãodfe where nsu='000000000000002'")))
    End Sub

    <Fact>
    Public Sub DuploCliqueNaListaDeFornecedoresSemResultado()
        Dim f = Tela()
        f.LocalizarFor.PerformClick()
        Dim x = Partes.Formulário(Of N.ExplorarFornecedores)()
        Caixas.Esperar()
        ' The NENHUM filter leaves the grid empty, and a double-click on it must leave the
        ' supplier code blank.
        x.txtProcurar.Text = "NENHUM"
        Assert.Equal(0, x.DataGridView1.Rows.Count)
        Partes.Chamar(x, "DataGridView1_DoubleClick")
        Assert.Equal("", f.CodFor.Text)
    End Sub

    <Fact>
    Public Sub NotaComBaseDeSTSemValorDeSTAbre()
        ' A substituted-ICMS base of 5 with a null value must still let the invoice open with no
        ' message.
        E("update entradas set baseicmssubst=5, valoricmssubst=null")
        Dim f = Buscar()
        Assert.Equal("FORNECEDOR CINCO", f.NomeFor.Text)
        Assert.Equal(1, f.DataGridView1.Rows.Count)
        Assert.Empty(Caixas.Textos)
    End Sub

    <Fact>
    Public Sub DesdobrarComLançamentoAutomático()
        ' With atualizarlancamento=S the split must still insert item 00002 and show no message
        ' starting with Erro.
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[NotaFiscalEntrada]" & vbLf & "atualizarlancamento=S" & vbLf)
        Produto("00002", "PORCA")
        E("update itens_in set referência=' ', sittributaria2='000', cfop='1102', classificação='7318', pericm=18, baseicms=20, valicms=3.6")
        Dim f = Buscar()
        Desdobrar(f, "1:4", "2:6")
        Assert.Equal(6.0, CDbl(V("select qte from itens_in where nfiscal='100' and coditem='00002'")))
        Assert.DoesNotContain(Caixas.Textos, Function(t) t.StartsWith("Erro"))
    End Sub

End Class
