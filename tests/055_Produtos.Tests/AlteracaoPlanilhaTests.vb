' Covers the two spreadsheet exports of the mass-change screen. AlteracaoFiltrada seeds two
' products, empties the arquivos folder, opens the screen from the catalogue's button and runs its
' filter over codes 00001 to 00002. Linhas then reads back the single workbook that an export
' wrote, and its Single() holds only because the folder was emptied first. Each test clicks one
' export button and compares the header row and the product rows column by column.
Imports System.IO
Imports TestSupport
Imports Xunit
Imports Produtos

Partial Public Class ProdutosTests

    ' The mass change as the catalogue opens it ("Atualizações"), its filter run over both products.
    Private Shared Function AlteracaoFiltrada(f As CatalogoProdutos) As AlteracaoProdutos
        Produto("00001", "MARTELO", "R1")
        Produto("00002", "SERROTE", "R2")
        ' With 10 previous, 5 in and 3 out, 00001's stock is 10 + 5 - 3 = 12, which the Estoque
        ' export shows. 00002 keeps zeros and shows 0.
        Dados.Consultar("emp01.mdb", "update produtos set estoque_anterior=10, entradas=5, saídas=3 where estoque_codigo='00001'")
        Directory.CreateDirectory(Dados.Pasta & "arquivos")
        ' Linhas takes the Single workbook matching a name, so a file left by an earlier run would
        ' make it throw.
        For Each x In Directory.GetFiles(Dados.Pasta & "arquivos") : File.Delete(x) : Next
        CType(Campo(f, "btAtualizacoes"), Button).PerformClick()
        ' The click does not return the screen, so the screen is looked up among the open forms.
        Dim a = Application.OpenForms.OfType(Of AlteracaoProdutos).First()
        Campo(a, "txtCodigo1").Text = "00001"
        Campo(a, "txtCodigo2").Text = "00002"
        ' Button1 runs the code-range filter, and both export buttons act on its result.
        CType(Campo(a, "Button1"), Button).PerformClick()
        Return a
    End Function

    ''' <summary>The rows of the one workbook nome-*.xlsx in arquivos, each as its columns' values joined by "|".</summary>
    Private Shared Function Linhas(nome As String, ParamArray colunas() As Integer) As String()
        ' Single throws when there is no file matching nome-*.xlsx or when there is more than one.
        Dim xlsx = Directory.GetFiles(Dados.Pasta & "arquivos", nome & "-*.xlsx").Single()
        Using pacote As New OfficeOpenXml.ExcelPackage(New FileInfo(xlsx))
            Dim folha = pacote.Workbook.Worksheets(1)
            ' Takes rows 1 to the sheet's last used row, so the header row comes first. CStr turns
            ' an empty cell into an empty string before the columns are joined with "|".
            Return Enumerable.Range(1, folha.Dimension.End.Row).Select(Function(l) String.Join("|", colunas.Select(Function(c) CStr(folha.Cells(l, c).Value)))).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub AlteracaoExportaFiltroEAbrePlanilha()
        Dim f = Catalogo()
        Dim a = AlteracaoFiltrada(f)
        CType(Campo(a, "Button3"), Button).PerformClick()
        ' Columns 1, 2 and 3 give the header plus one row per filtered product, in code order.
        Assert.Equal({"Código|Referência|Descrição", "00001|R1|MARTELO", "00002|R2|SERROTE"}, Linhas("Produtos", 1, 2, 3))
        ' The log is deleted before Button5 so that the one entry Abertos reports is the workbook
        ' this click opened.
        File.Delete(Dados.Pasta & "visualizador.log")
        CType(Campo(a, "Button5"), Button).PerformClick()
        Assert.Matches("/arquivos/Produtos-.*\.xlsx$", Dados.Abertos().Single())
        a.Dispose()
        f.Dispose()
    End Sub

    <Fact>
    Public Sub AlteracaoExportaFiltroComEstoque()
        Dim f = Catalogo()
        Dim a = AlteracaoFiltrada(f)
        CType(Campo(a, "Button4"), Button).PerformClick()
        ' Columns 1, 3 and 5 are code, description and stock. 12 comes from the seeded movements
        ' and 0 from the untouched product.
        Assert.Equal({"Código|Descrição|Estoque", "00001|MARTELO|12", "00002|SERROTE|0"}, Linhas("Estoque", 1, 3, 5))
        a.Dispose()
        f.Dispose()
    End Sub

End Class
