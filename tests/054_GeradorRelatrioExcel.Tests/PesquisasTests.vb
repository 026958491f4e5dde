' Drives the menu's product search through the form hook in Caixas. ProcurarProdutos sets
' Caixas.AoAbrir so that, when the procuraprodutos form opens during the click on Button3, the
' hook searches, lets the caller inspect the form through olhar, then sends Enter to the grid to
' pick the selected row. The hook runs inside that click, so any exception is kept in erro and the
' form is closed, and the assertions after the click report it. The second test reuses that path
' and then installs a new hook to read the suppliers explorer.
Imports Xunit

Partial Public Class GeradorRelatorioTests

    ''' <summary>The menu's product search (Button3) with the services grid on: Procurar, olhar sees the search, Enter picks the first row.</summary>
    Private Sub ProcurarProdutos(f As FrmMenu, Optional olhar As Action(Of Form) = Nothing)
        ' WriteAllText replaces the whole ini, so only the [Produtos] section with servico=S is
        ' present for this search.
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[Produtos]" & vbCrLf & "servico=S" & vbCrLf)
        Dim erro As Exception = Nothing
        Caixas.AoAbrir = Sub(x As Form)
                             ' The hook sees every form Caixas opens; only the product search is
                             ' driven here and all other forms are left alone.
                             If TypeOf x IsNot procuraprodutos Then Return
                             Try
                                 Partes.Controle(Of Button)(x, "btProcurar").PerformClick()
                                 If olhar IsNot Nothing Then olhar(x)
                                 Dim grade = Partes.Controle(Of DataGridView)(x, "DataGridViewProcuraProduto")
                                 ' The KeyDown handler is called directly with a built Enter event
                                 ' rather than a real keystroke, and it picks whichever row the
                                 ' search left selected.
                                 Partes.Chamar(x, "DataGridViewProcuraProduto_KeyDown", grade, New KeyEventArgs(Keys.Enter))
                             Catch ex As Exception
                                 erro = ex
                                 ' Closing the form on failure lets the click on Button3 return,
                                 ' so the failure surfaces through Assert.Null(erro) and the test
                                 ' does not hang.
                                 x.Close()
                             End Try
                         End Sub
        ' The hook installed above runs during this click, so erro is only read after the click
        ' has returned.
        f.Button3.PerformClick()
        Assert.Null(erro)
        ' The pick only passes if P1 is the row the search left selected.
        Assert.Equal("P1", f.txtCodpro.Text)
        ' The menu must be enabled again once the search form has closed.
        Assert.True(f.Enabled)
    End Sub

    <Fact>
    Public Sub ProcurarProdutosSelecionaOPrimeiroComSeusServiços()
        Dim f = Abrir()
        Dados.Consultar("emp01.mdb", "insert into servicos (codpro, servico, valor1) values ('P1', 'TROCA DE OLEO', 10)")
        ProcurarProdutos(f, Sub(x)
                                ' olhar runs after Procurar and before Enter, so it sees the
                                ' search's own selection and not the state after the pick.
                                Assert.Equal("P1", Partes.Controle(Of DataGridView)(x, "DataGridViewProcuraProduto").SelectedRows(0).Cells(0).Value)
                                Dim serviços = Partes.Controle(Of DataGridView)(x, "DataGridViewServiços")
                                Assert.True(serviços.Visible)
                                ' Cells(1) of the services grid holds the service name inserted
                                ' above for P1.
                                Assert.Equal("TROCA DE OLEO", serviços.Rows(0).Cells(1).Value)
                            End Sub)
        f.Close()
    End Sub

    <Fact>
    Public Sub FornecedoresDepoisDaPesquisaDeProdutos()
        Dim f = Abrir()
        Dados.Consultar("emp01.mdb", "insert into fornecedores (forn_codigo, forn_razao) values (3, 'PAPELARIA BETA')")
        ProcurarProdutos(f)
        Dim razões As New List(Of String)
        ' Assigning AoAbrir replaces the search hook, so only the suppliers explorer is handled
        ' from here on.
        Caixas.AoAbrir = Sub(x As Form)
                             If TypeOf x IsNot ExplorarFornecedores Then Return
                             ' Cells(1) of each explorer row is the razão; every row is read, and
                             ' the form is closed so the click on Button6 can return.
                             razões.AddRange(Partes.Controle(Of DataGridView)(x, "DataGridView1").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)))
                             x.Close()
                         End Sub
        f.Button6.PerformClick()
        ' Equality with a one-item array means the grid holds no other row, not even an empty new
        ' row.
        Assert.Equal({"PAPELARIA BETA"}, razões)
        f.Close()
    End Sub
End Class
