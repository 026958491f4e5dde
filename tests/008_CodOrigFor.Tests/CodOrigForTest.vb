' Drives the supplier-original-code screen through its product, supplier and print windows, using
' freshly seeded Access data. Abrir rebuilds the databases, inserts two products, two suppliers
' and one original code per supplier, then shows the screen. Each test sets a Caixas.AoAbrir
' callback before clicking a button, and that callback works the window the click opens, so it has
' to be in place first. Results are read back from the screen's text boxes, from Module1's report
' fields and from the message texts Caixas records.
Imports Xunit
Imports CodOrigFor

''' <summary>
''' xUnit runs the tests of this collection one at a time, because they share database files, open
''' forms and the static Caixas state.
''' </summary>
<Collection("Serial")>
Public Class CodOrigForTest

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>
    ''' Every test starts from fresh tables. CodOriginalFor stores the supplier code as text ('5',
    ''' '7'), while fornecedores holds it as a number.
    ''' </summary>
    Private Function Abrir() As CodOriginalFornecedor
        Dados.Criar()
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição, estoque_referência) values ('P1', 'PARAFUSO', 'R1'), ('P2', 'PORCA', 'R2')")
        Dados.Consultar("emp01.mdb", "insert into fornecedores (forn_codigo, forn_razao, forn_fantasia) values (5, 'METALURGICA SUL', 'MSUL'), (7, 'FERRAGENS NORTE', 'FNORTE')")
        Dados.Consultar("emp01.mdb", "insert into CodOriginalFor (CodFor, CodPro, CodOriginal, Pacote) values ('5', 'P2', 'MS-778', 1), ('7', 'P1', 'FN-01', 1)")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of CodOriginalFornecedor)()
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub EscolheUmProdutoPelaDescrição()
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is ExplorarProdutos Then
                                 Dim p = DirectCast(c, ExplorarProdutos)
                                 p.txtprocurarpor.Text = "porc"
                                 ' The choice is handed back by double-clicking row 0 of the
                                 ' filtered grid. The lower-case "porc" matches only PORCA, so row
                                 ' 0 is product P2.
                                 Partes.Chamar(p, "dgvProdutos_CellDoubleClick", Nothing, New DataGridViewCellEventArgs(0, 0))
                             End If
                         End Sub
        f.btProduto.PerformClick()
        Assert.Equal(("P2", "PORCA"), (f.txtcodproduto.Text, f.txtproduto.Text))
        f.Close()
    End Sub

    <Fact>
    Public Sub ProdutoComColcheteEDuploCliqueSemLinhas()
        Dim f = Abrir()
        ' This extra product has brackets in its description, which a LIKE-style filter would
        ' otherwise read as a character set.
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição, estoque_referência) values ('P3', 'FITA [3M]', 'R3')")
        Dim linhas As New List(Of Integer)
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is ExplorarProdutos Then
                                 Dim p = DirectCast(c, ExplorarProdutos)
                                 Try
                                     ' One row is expected, so the brackets must be matched as
                                     ' plain characters.
                                     p.txtprocurarpor.Text = "[3M]"
                                     linhas.Add(p.dgvProdutos.Rows.Count)
                                     ' A text that matches nothing leaves zero rows, and the
                                     ' double-click below then runs on an empty grid.
                                     p.txtprocurarpor.Text = "ARRUELA"
                                     linhas.Add(p.dgvProdutos.Rows.Count)
                                     Partes.Chamar(p, "dgvProdutos_CellDoubleClick", Nothing, New DataGridViewCellEventArgs(0, 0))
                                     ' The window must stay open after a double-click with no row.
                                     ' A thrown exception records -1 instead, which breaks the
                                     ' expected list {1, 0, 1}.
                                     linhas.Add(If(p.Visible, 1, 0))
                                 Catch ex As Exception
                                     linhas.Add(-1)
                                 Finally
                                     ' Closing in Finally lets the click on btProduto return even
                                     ' when the search fails. Since nothing was chosen, the
                                     ' product code stays empty.
                                     p.Close()
                                 End Try
                             End If
                         End Sub
        f.btProduto.PerformClick()
        Assert.Equal({1, 0, 1}, linhas)
        Assert.Equal("", f.txtcodproduto.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub EscolheUmFornecedorPelaFantasia()
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is explorarfornecedores Then
                                 Dim p = DirectCast(c, explorarfornecedores)
                                 ' The filter column is switched to the trade name, where "NORTE"
                                 ' matches only supplier 7.
                                 p.cmbFiltrarPor.Text = "Fantasia"
                                 p.txtProcurarPor.Text = "NORTE"
                                 Partes.Chamar(p, "dgvFornecedor_CellDoubleClick", Nothing, New DataGridViewCellEventArgs(0, 0))
                             End If
                         End Sub
        f.btFornecedor.PerformClick()
        Assert.Equal(("7", "FERRAGENS NORTE"), (f.txtcodforn.Text, f.txtfornecedor.Text))
        f.Close()
    End Sub

    <Fact>
    Public Sub FornecedorComColcheteEDuploCliqueSemLinhas()
        Dim f = Abrir()
        ' Only this test adds supplier 9, with brackets in its trade name, so the other tests
        ' never see it.
        Dados.Consultar("emp01.mdb", "insert into fornecedores (forn_codigo, forn_razao, forn_fantasia) values (9, 'ACOS CENTRO', 'ACO [CENTRO]')")
        Dim linhas As New List(Of Integer)
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is explorarfornecedores Then
                                 Dim p = DirectCast(c, explorarfornecedores)
                                 Try
                                     p.cmbFiltrarPor.Text = "Fantasia"
                                     p.txtProcurarPor.Text = "[CENTRO]"
                                     linhas.Add(p.dgvFornecedor.Rows.Count)
                                     p.txtProcurarPor.Text = "OESTE"
                                     linhas.Add(p.dgvFornecedor.Rows.Count)
                                     Partes.Chamar(p, "dgvFornecedor_CellDoubleClick", Nothing, New DataGridViewCellEventArgs(0, 0))
                                     ' This holds the supplier search to the same rule as the
                                     ' product search: no rows, no exception, window still open.
                                     linhas.Add(If(p.Visible, 1, 0))
                                 Catch ex As Exception
                                     linhas.Add(-1)
                                 Finally
                                     p.Close()
                                 End Try
                             End If
                         End Sub
        f.btFornecedor.PerformClick()
        Assert.Equal({1, 0, 1}, linhas)
        Assert.Equal("", f.txtcodforn.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub MostraORazãoSocialDoCódigoDigitado()
        Dim f = Abrir()
        Dim razoes As New List(Of String)
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is Imprimir Then
                                 Dim i = DirectCast(c, Imprimir)
                                 ' Code 5 exists. Code 9 is not seeded by Abrir, so its Enter
                                 ' raises the not-found message checked below and leaves the
                                 ' previous name in the box, which is why the same name is
                                 ' expected twice.
                                 For Each codigo In {"5", "9"}
                                     i.FiltrarcodForn.Text = codigo
                                     ' Enter is simulated by calling the KeyPress handler with
                                     ' character 13, the carriage return.
                                     Partes.Chamar(i, "FiltrarcodForn_KeyPress", i.FiltrarcodForn, New KeyPressEventArgs(ChrW(13)))
                                     razoes.Add(i.RazaoSocial.Text)
                                 Next
                                 i.btLimpar.PerformClick()
                                 ' After btLimpar both the code and the name are empty, so their
                                 ' joined text is "".
                                 razoes.Add(i.FiltrarcodForn.Text & i.RazaoSocial.Text)
                                 i.btSair.PerformClick()
                             End If
                         End Sub
        f.btImprimir.PerformClick()
        Assert.Equal({"METALURGICA SUL", "METALURGICA SUL", ""}, razoes)
        Assert.Contains("Código de Fornecedor Não Localizado.", Caixas.Textos)
        f.Close()
    End Sub

    <Fact>
    Public Sub ImprimeOsCódigosDoFornecedorFiltrado()
        Dim f = Abrir()
        Dim previa As Boolean = False
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is Imprimir Then
                                 ' Filtering on supplier 5 leaves only its link to product P2.
                                 DirectCast(c, Imprimir).FiltrarcodForn.Text = "5"
                                 DirectCast(c, Imprimir).btImprimir.PerformClick()
                                 c.Close()
                             ElseIf TypeOf c Is PrintPreviewDialog Then
                                 Caixas.Esperar(500)
                                 previa = True
                                 c.Close()
                             ElseIf c IsNot f Then
                                 c.DialogResult = DialogResult.OK
                             End If
                         End Sub
        f.btImprimir.PerformClick()
        Assert.True(previa)
        ' The Module1 report fields must hold the single row of supplier 5: its code, its name,
        ' product P2 and original code MS-778.
        Assert.Equal(("5", "METALURGICA SUL", "P2", "MS-778"), (Module1.CodigoForRPT, Module1.fornRazaoRPT, Module1.CodProRPT, Module1.CodOriginalRPT))
        ' The company name must come from the empresa table of empresa.mdb.
        Assert.Equal(Dados.Consultar("empresa.mdb", "select Empresa from empresa"), Module1.Empresa)
        f.Close()
    End Sub
End Class
