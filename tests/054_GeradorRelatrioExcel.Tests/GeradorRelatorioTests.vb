' Tests FrmMenu's report screen end to end. Each test rebuilds the data through Fechar, usually by
' way of Abrir, which seeds one linked set of January 2026 records and opens the form with that
' month as its period. Gerar then picks a report by its list prefix, clicks Button1 for a PDF or
' ButtonExcel for a workbook, and returns the single file written. TextoPdf reads a PDF's
' first-page content stream and Planilha reads a workbook's raw XML, and the tests search that
' text. Caixas.AoAbrir lets a test act on a search form as it opens.
Imports Xunit

''' <summary>
''' xUnit runs tests of one collection one after another; these tests share the data folder, the
''' output folder and the open forms, so they must not run in parallel.
''' </summary>
<Collection("Serial")>
Public Class GeradorRelatorioTests

    ''' <summary>
    ''' The shared constructor runs once before the class is first used, so the folder is set before
    ''' any test reads Dados.Pasta.
    ''' </summary>
    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Private ReadOnly Property Pasta As String
        Get
            ' Dados.Pasta is joined without a separator here and for visualizador.log, so it has
            ' to end with one.
            Return Dados.Pasta & "arquivos/"
        End Get
    End Property

    ''' <summary>A company named nome with one invoice, order, sale, stock move and slip in January 2026.</summary>
    Private Function Abrir(Optional nome As String = "EMPRESA DEMONSTRAÇÃO LTDA") As FrmMenu
        Fechar()
        ' The company name decides which report list the form shows: the default name gives 30
        ' entries and "PERSIANAS DO SUL LTDA" gives 4.
        Dados.Consultar("empresa.mdb", "update empresa set Empresa=? where código='1'", nome)
        ' The 10th falls inside the 1–31 January period set at the end, so every seeded movement
        ' is in range.
        Dim dia As New Date(2026, 1, 10)
        ' The rows link up through their codes: client 10 in region 1, product P1 in line, sector
        ' and brand 1, seller 7. Invoice 500 belongs to order 300.
        For Each linha As String In {"insert into clientes (CodigoCliente, RazaoSocial, regiao, situação) values (10, 'ALFA LTDA', 1, 1)",
                                     "insert into regiao (codigo, descricao) values (1, 'SUL')", "insert into Transportadora (Código, Empresa) values (4, 'RODO')",
                                     "insert into Telefones (CodCli, Codigo, Telefone) values (10, 1, '1133334444')",
                                     "insert into linha values (1, 'LINHA A')", "insert into setor values (1, 'SETOR A')", "insert into marca (código, marca) values (1, 'MARCA A')",
                                     "insert into vendedores (código, nome) values (7, 'ANA')",
                                     "insert into produtos (estoque_codigo, estoque_descrição, estoque_linha, estoque_setor, estoque_marca, estoque_anterior, entradas, saídas, estoque_customédio, estoque_tabela, estoque_ativo) values ('P1', 'LANCHE', 1, 1, 1, 10, 0, 2, 20, 50, '1')"}
            Dados.Consultar("emp01.mdb", linha)
        Next
        Dados.Consultar("emp01.mdb", "insert into fatura (número, emissão, cliente, transportadora, pedido, flag, totalnota, frete, cidade, estado) values ('500', ?, 10, 4, 300, '0', 100, 10, 'SANTOS', 'SP')", dia)
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, lançamento, cliente, nome, data, valor, obs) values (300, 0, 10, 'ALFA LTDA', ?, 100, 'FRETE 10')", dia)
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, lançamento, cliente, produto, descrição, data, qte, valor) values (300, 1, 10, 'P1', 'LANCHE', ?, 2, 50)", dia)
        Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, notafiscal, numorigem, vencimento, valor) values ('500-1', 10, '500', '100', ?, 100)", dia)
        ' The sale of 2 units at 50 makes 100, which reports must print once; a doubled join would
        ' give 200.
        Dados.Consultar("emp01.mdb", "insert into movimento (codpro, data, tipo, qte, valunitário, vendedor, numdoc, clifor) values ('P1', ?, 'S', 2, 50, 7, '300', 10)", dia)
        Dados.Consultar("emp01.mdb", "insert into ajuste (código, data, anterior, qte, obs) values ('P1', ?, 10, 3, 'LOJA 2')", dia)
        Dados.Consultar("estoque01.mdb", "insert into estoque (produto, data, atual) values ('P1', ?, 8)", New Date(2026, 1, 1))
        ' The output folder is deleted here and exists again once the form is open, so the form
        ' itself creates it.
        If IO.Directory.Exists(Pasta) Then IO.Directory.Delete(Pasta, True)
        Caixas.Responder()
        Dim f = Partes.Formulário(Of FrmMenu)()
        f.Show()
        f.DataInicial.Value = New Date(2026, 1, 1)
        f.DataFinal.Value = New Date(2026, 1, 31)
        Return f
    End Function

    ''' <summary>Fresh data, and no screen left open by a test that failed.</summary>
    Private Sub Fechar()
        ' OpenForms shrinks as forms close, so it is copied to a list before the loop to avoid
        ' changing the collection being enumerated.
        For Each x As Form In Application.OpenForms.Cast(Of Form).ToList()
            x.Close()
        Next
        Dados.Criar()
    End Sub

    ''' <summary>Runs the report of the list whose entry starts with código and returns the file it wrote and opened.</summary>
    Private Function Gerar(f As FrmMenu, código As String, botão As Button, Optional padrão As String = "*") As String
        ' Files are removed but the folder kept, so a test that calls Gerar twice still finds
        ' exactly one file per call.
        If IO.Directory.Exists(Pasta) Then
            For Each arquivo As String In IO.Directory.GetFiles(Pasta)
                IO.File.Delete(arquivo)
            Next
        End If
        f.ComboRelatório.SelectedIndex = f.ComboRelatório.Items.Cast(Of Object).ToList().FindIndex(Function(x) CStr(x).StartsWith(código))
        ' Forced on because some company lists leave a button disabled, as the PERSIANAS test
        ' shows for ButtonExcel.
        botão.Enabled = True
        ' Clearing the log first lets the Single check on Dados.Abertos see only the file opened
        ' by this click.
        IO.File.Delete(Dados.Pasta & "visualizador.log")
        botão.PerformClick()
        ' Single throws on zero or several matches, so it also proves that one file, and only one,
        ' was written.
        Gerar = IO.Directory.GetFiles(Pasta, padrão).Single()
        ' Gerar is used as the function's result variable; the opened path must end with the name
        ' of the file just found.
        Assert.EndsWith("/arquivos/" & IO.Path.GetFileName(Gerar), Dados.Abertos().Single())
    End Function

    ''' <summary>The text of a workbook's sheets and strings.</summary>
    Private Function Planilha(arquivo As String) As String
        Using zip = IO.Compression.ZipFile.OpenRead(arquivo)
            ' A .xlsx is a zip archive whose sheets and shared strings sit under xl/; joining them
            ' lets tests search raw XML, such as "<v>100</v>" for a numeric cell.
            Return String.Join("", zip.Entries.Where(Function(x) x.FullName.StartsWith("xl/")).Select(Function(x) New IO.StreamReader(x.Open()).ReadToEnd()))
        End Using
    End Function

    Private Sub ÉPdf(arquivo As String)
        Assert.StartsWith("%PDF", IO.File.ReadAllText(arquivo))
    End Sub

    <Fact>
    Public Sub AbreComAListaEOsFiltrosDaEmpresa()
        Dim f = Abrir()
        Assert.Empty(Caixas.Textos)
        ' Backslashes are turned into slashes so the Windows path in the connection string matches
        ' Dados.Pasta.
        Assert.Contains(Dados.Pasta & "emp01.mdb", Module1.ConnectionString.Replace("\", "/"))
        Assert.Equal(30, f.ComboRelatório.Items.Count)
        Assert.Equal("LINHA A", f.Combolinha.Text)
        Assert.True(IO.Directory.Exists(Pasta))
        f.Close()
    End Sub

    <Fact>
    Public Sub AListaVemDoNomeDaEmpresa()
        Dim f = Abrir("PERSIANAS DO SUL LTDA")
        Assert.Equal(4, f.ComboRelatório.Items.Count)
        Assert.False(f.ButtonExcel.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub TransferênciaDeEstoque()
        Dim f = Abrir()
        ÉPdf(Gerar(f, "08", f.Button1, "ListaAjustes*.pdf"))
        f.Close()
    End Sub

    <Fact>
    Public Sub ComissãoDeVendas()
        Dim f = Abrir("PERSIANAS DO SUL LTDA")
        Assert.Contains("ALFA LTDA", Planilha(Gerar(f, "01", f.Button1, "ListaFaturas*.xlsx")))
        f.Close()
    End Sub

    <Fact>
    Public Sub VerificarFretes()
        Dim f = Abrir("PERSIANAS DO SUL LTDA")
        Assert.Contains("FRETE 10", Planilha(Gerar(f, "02", f.Button1, "ListaFretes*.xlsx")))
        f.Close()
    End Sub

    <Fact>
    Public Sub NotasComBoletos()
        Dim f = Abrir("PERSIANAS DO SUL LTDA")
        Assert.Contains("500-1", Planilha(Gerar(f, "03", f.Button1, "ListaNotasBoletos*.xlsx")))
        f.Close()
    End Sub

    <Fact>
    Public Sub PedidosDoPeríodoComTelefone()
        Dim f = Abrir("PERSIANAS DO SUL LTDA")
        ' A client with two phones has its order listed and totalled once.
        Dados.Consultar("emp01.mdb", "insert into Telefones (CodCli, Codigo, Telefone) values (10, 2, '1155556666')")
        ' One match of the client name and no "200,00" mean the order is not repeated once per
        ' phone: 100 listed twice would total 200.
        Dim texto = TextoPdf(Gerar(f, "04", f.Button1, "Relatorio-*.pdf"))
        Assert.Single(Text.RegularExpressions.Regex.Matches(texto, "ALFA LTDA"))
        Assert.DoesNotContain("200,00", texto)
        f.Close()
    End Sub

    ''' <summary>The text of a PDF's first page.</summary>
    Private Function TextoPdf(arquivo As String) As String
        ÉPdf(arquivo)
        ' GetPageContent returns the page's raw content stream, where PDF literal strings are
        ' written in parentheses, hence asserts like "(100,00)".
        Dim leitor As New iTextSharp.text.pdf.PdfReader(arquivo)
        TextoPdf = Text.Encoding.GetEncoding(1252).GetString(leitor.GetPageContent(1))
        leitor.Close()
    End Function

    ''' <summary>A stock entry of the sold product in the period, which no sales report counts.</summary>
    Private Sub Entrada()
        ' An entry of 5 × 20 = 100 on the 12th; counted with the sale of 100 it would give the
        ' 200,00 the tests rule out.
        Dados.Consultar("emp01.mdb", "insert into movimento (codpro, data, tipo, qte, valunitário, numdoc, clifor) values ('P1', ?, 'E', 5, 20, '77', 3)", New Date(2026, 1, 12))
    End Sub

    <Fact>
    Public Sub VendasPorLinhaSetorMarca()
        Dim f = Abrir()
        Entrada()
        ' Ticking the line filter must enable its combo before the report runs.
        f.CheckLinha.Checked = True
        Assert.True(f.Combolinha.Enabled)
        Dim texto = TextoPdf(Gerar(f, "06", f.Button1, "MovimentoVendas-*.pdf"))
        Assert.Contains("(10/01/2026)", texto)
        Assert.Contains("(100,00)", texto)
        Assert.DoesNotContain("200,00", texto)
        f.Close()
    End Sub

    <Fact>
    Public Sub VendasPorLinhaSetorMarcaSintético()
        Dim f = Abrir()
        Entrada()
        ' A second line with no products must not produce a second LANCHE row in the summary
        ' report.
        Dados.Consultar("emp01.mdb", "insert into linha values (2, 'LINHA B')")
        Dim texto = TextoPdf(Gerar(f, "07", f.Button1, "MovimentoVendas-*.pdf"))
        Assert.Single(Text.RegularExpressions.Regex.Matches(texto, "LANCHE"))
        Assert.DoesNotContain("200,00", texto)
        Dim linhas As String = Planilha(Gerar(f, "07", f.ButtonExcel, "MovimentoVendasSintético*.xlsx"))
        Assert.Single(Text.RegularExpressions.Regex.Matches(linhas, "LANCHE"))
        ' In the sheet XML a cell value sits between tags, so ">200<" catches a total of 200
        ' however it is formatted.
        Assert.DoesNotContain(">200<", linhas)
        f.Close()
    End Sub

    <Fact>
    Public Sub VendasComFiltro()
        Dim f = Abrir()
        Entrada()
        Dim texto = TextoPdf(Gerar(f, "04", f.Button1, "MovimentoVendasFiltro-*.pdf"))
        Assert.Contains("(10/01/2026)", texto)
        Assert.DoesNotContain("200,00", texto)
        f.Close()
    End Sub

    <Fact>
    Public Sub PosiçãoDeEstoqueEmPlanilha()
        Dim f = Abrir()
        ' Asking for this report shows the inactive-products question, as the assert below checks.
        Dim texto As String = Planilha(Gerar(f, "01", f.ButtonExcel, "VendasProdutosPeríodo*.xlsx"))
        Assert.Contains("LANCHE", texto)
        Assert.Contains("Listar produtos inativos ?", Caixas.Textos)
        f.Close()
    End Sub

    <Fact>
    Public Sub InventárioDeEstoque()
        Dim f = Abrir()
        ÉPdf(Gerar(f, "14", f.Button1, "InventárioEstoque*.pdf"))
        ' The second Gerar clears the PDF from the first, so the pattern only has to match the
        ' workbook.
        Assert.Contains("P1", Planilha(Gerar(f, "14", f.ButtonExcel, "InventárioEstoqueExcel*.xlsx")))
        f.Close()
    End Sub

    <Fact>
    Public Sub VendasPorVendedor()
        Dim f = Abrir()
        Assert.Contains("ANA", Planilha(Gerar(f, "26", f.ButtonExcel, "VendasVendedor*.xlsx")))
        f.Close()
    End Sub

    <Fact>
    Public Sub ContasAPagarDasFiliais()
        ' Fechar alone, without Abrir, so only the payables rows below exist.
        Fechar()
        Dados.Consultar("empresa.mdb", "update empresa set TipoBcoDados='SQL', Servidor='localhost' where código='1'")
        Dados.Consultar("emp01.mdb", "insert into fornecedores (forn_codigo, forn_razao) values (3, 'PAPELARIA BETA')")
        ' The report joins each payable to its document type: a type without a documentos row leaves it out.
        Dados.Consultar("emp01.mdb", "insert into documentos (documento, descrição) values ('1', 'BOLETO')")
        If IO.Directory.Exists(Pasta) Then IO.Directory.Delete(Pasta, True)
        Dados.Consultar("emp01.mdb", "insert into pagamento (numerotitulo, idfornecedor, tipo, emissao, vencimento, valor) values ('NF-1', 3, 1, ?, ?, 150)", New Date(2026, 1, 5), New Date(2026, 1, 15))
        Caixas.Responder()
        Dim f = Partes.Formulário(Of FrmMenu)()
        f.Show()
        f.DataInicial.Value = New Date(2026, 1, 1)
        f.DataFinal.Value = New Date(2026, 1, 31)
        ' Index 21 is the 22nd entry of the list.
        f.ComboRelatório.SelectedIndex = 21
        f.ComboTipoRelatório.SelectedIndex = 0
        IO.File.Delete(Dados.Pasta & "visualizador.log")
        f.ButtonExcel.PerformClick()
        Dim texto As String = Planilha(IO.Directory.GetFiles(Pasta, "Pagamentos_Filial*.xlsx").Single())
        Assert.Contains("/arquivos/Pagamentos_Filial", Dados.Abertos().Single())
        Assert.Contains("PAPELARIA BETA", texto)
        Assert.Contains("BOLETO", texto)
        ' The report itself must add exactly one parpagamento row tagged with this branch, since
        ' the test inserts none.
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from parpagamento where filial='DEMONSTRAÇÃO'")))
        f.Close()
    End Sub

    <Fact>
    Public Sub RelatóriosDaListaEmPdfEPlanilha()
        Dim f = Abrir()
        ÉPdf(Gerar(f, "02", f.Button1, "Relatorio-*.pdf"))
        Dim texto As String = Planilha(Gerar(f, "02", f.ButtonExcel, "Movimentodevendas*.xlsx"))
        Assert.Contains("LANCHE", texto)
        Assert.Contains("<v>100</v>", texto)
        f.Close()
    End Sub

    <Fact>
    Public Sub SemRegistrosNoPeríodo()
        Dim f = Abrir()
        ' A period in 2025 holds none of the seeded January 2026 records.
        f.DataInicial.Value = New Date(2025, 1, 1)
        f.DataFinal.Value = New Date(2025, 1, 31)
        f.ComboRelatório.SelectedIndex = 1
        f.Button1.PerformClick()
        Assert.Contains("Sem registros no período.", Caixas.Textos)
        ' The folder exists because the form created it; it must stay empty when there is nothing
        ' to report.
        Assert.Empty(IO.Directory.GetFiles(Pasta))
        f.Close()
    End Sub

    ''' <summary>The customer search picks with a double click, then with Enter; the menu is enabled after each.</summary>
    <Fact>
    Public Sub EscolheOClienteNaPesquisa()
        Dim f = Abrir()
        ' Runs once picking with a double click and once with Enter, with Chr(13) standing for the
        ' Enter key.
        For Each comEnter As Boolean In {False, True}
            Caixas.AoAbrir = Sub(x As Form)
                                 Dim grade = Partes.Controle(Of DataGridView)(x, "DataGridViewClientes")
                                 grade.Rows(0).Selected = True
                                 If comEnter Then
                                     Partes.Chamar(x, "DataGridViewClientes_KeyPress", grade, New KeyPressEventArgs(Chr(13)))
                                 Else
                                     Partes.Chamar(x, "DataGridViewClientes_CellDoubleClick", grade, New DataGridViewCellEventArgs(0, 0))
                                 End If
                             End Sub
            ' Cleared first so the code checked below can only have come from the search.
            f.txtCodcli.Text = ""
            f.Button4.PerformClick()
            Assert.Equal("10", f.txtCodcli.Text)
            Assert.Equal("ALFA LTDA", f.txtDescriçãoCliente.Text)
            Assert.True(f.Enabled)
        Next
        f.Close()
    End Sub
End Class
