' Checks the client report form, which writes PDF reports into an Arquivos folder and opens them.
' Each test seeds two clients with addresses and phones, sets the form's filters and clicks a
' report button. It then reads the produced PDF with iTextSharp. Abrir clears earlier reports and
' the log of opened files, so Relatorio can demand exactly one PDF and one opened path. Drawn text
' is matched as the parenthesized string operands of the first page's content stream.
Imports System.IO
Imports Xunit
Imports RelatorioClientes

<Collection("Serial")>
Public Class RelatorioClientesTest

    ''' <summary>
    ''' The shared constructor runs before any instance exists, so Dados.Pasta is already adjusted
    ''' when the Arquivos field initializer below reads it.
    ''' </summary>
    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>
    ''' Joined without a separator, so Pasta must end with one for the "/Arquivos/" check in
    ''' Relatorio to hold.
    ''' </summary>
    Private ReadOnly Arquivos As String = Dados.Pasta & "Arquivos"

    Private Function Abrir() As RelatorioClientes.relatorioClientes
        Dados.Criar()
        ' Earlier reports are deleted so that the Single call in Relatorio sees only the file from
        ' this run.
        For Each a In Directory.GetFiles(Arquivos) : File.Delete(a) : Next
        File.Delete(Dados.Pasta & "visualizador.log")
        ' Client 1 has an e-mail and client 2 an empty one, which the labels filter on; both use
        ' code 0 for their lookup columns.
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial, Email, classificação, seguimento, situação, regiao) values (1, 'ALFA LTDA', 'a@x.com', 0, 0, 0, 0), (2, 'BETA SA', '', 0, 0, 0, 0)")
        Dados.Consultar("emp01.mdb", "insert into enderecos (codcli, codigo, rua, numero, bairro, cidade, cep, estado) values (1, 1, 'RUA A', '10', 'CENTRO', 'CAMPINAS', '13010-000', 'SP'), (2, 1, 'RUA B', '20', 'CENTRO', 'CURITIBA', '80010-000', 'PR')")
        Dados.Consultar("emp01.mdb", "insert into telefones (CodCli, Codigo, Telefone) values (1, 1, '1933330000'), (2, 1, '4133330000')")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of RelatorioClientes.relatorioClientes)()
        f.Show()
        Return f
    End Function

    ''' <summary>The report written to Arquivos and opened: its page count and the text drawn on its first page.</summary>
    Private Function Relatorio() As (Paginas As Integer, Texto As String)
        Dim pdf = Directory.GetFiles(Arquivos, "Relatorio-Clientes*.pdf").Single()
        ' Exactly one file must have been opened, and its path must end in the report found in
        ' Arquivos.
        Assert.EndsWith("/Arquivos/" & Path.GetFileName(pdf), Dados.Abertos().Single())
        Dim leitor As New iTextSharp.text.pdf.PdfReader(pdf)
        ' Code page 1252 maps each byte of the content stream to one character, so the single-byte
        ' text operands read back as the literals the asserts expect.
        Relatorio = (leitor.NumberOfPages, Text.Encoding.GetEncoding(1252).GetString(leitor.GetPageContent(1)))
        leitor.Close()
    End Function

    <Fact>
    Public Sub AbreComAsListasDosFiltros()
        Dim f = Abrir()
        ' The state and city lists come back sorted from the two seeded addresses.
        Assert.Equal({"PR", "SP"}, f.cboxEstado.Items.Cast(Of Object).Select(Function(i) CStr(i)))
        Assert.Equal({"CAMPINAS", "CURITIBA"}, f.cboxCidade.Items.Cast(Of Object).Select(Function(i) CStr(i)))
        Assert.Empty(Caixas.Textos)
        f.Close()
    End Sub

    <Fact>
    Public Sub ListagemDoEstadoComOsCadastrosNaoCatalogados()
        Dim f = Abrir()
        f.ckbEstado.Checked = True
        f.cboxEstado.Text = "SP"
        f.btRelatorio.PerformClick()
        Dim r = Relatorio()
        Assert.Contains("(ALFA LTDA)", r.Texto)
        Assert.Contains("(Nao Catalogado)", r.Texto)
        Assert.DoesNotContain("(BETA SA)", r.Texto)
        Assert.Contains("(Total de registros: 1)", r.Texto)
        ' Classification 0 is stored with the same description that the listing prints for clients
        ' under it.
        Assert.Equal("Nao Catalogado", Dados.Consultar("emp01.mdb", "select class_descrição from classificação where class_codigo=0"))
        Assert.DoesNotContain("Nenhum Cliente encontrado.", Caixas.Textos)
        f.Close()
    End Sub

    <Fact>
    Public Sub EtiquetasPorPáginaDoIni()
        Dim f = Abrir()
        ' The ini is written after the form has opened, and the labels-per-page value still takes
        ' effect when btEtiquetas is clicked.
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[Clientes]" & vbCrLf & "EtiquetaEtiquetasPorPagina=1" & vbCrLf)
        ' ckbSemEmail keeps only clients with an empty e-mail, so BETA SA is the only one
        ' labelled.
        f.ckbSemEmail.Checked = True
        f.btEtiquetas.PerformClick()
        Dim r = Relatorio()
        Assert.Contains("(BETA SA)", r.Texto)
        Assert.Contains("(80010-000 - CURITIBA - PR)", r.Texto)
        Assert.DoesNotContain("(ALFA LTDA)", r.Texto)
        Assert.Equal(2, r.Paginas)
        f.Close()
    End Sub

    <Fact>
    Public Sub SegundoTelefoneFicaNoBlocoDoClienteQueFechaAPagina()
        Dim f = Abrir()
        ' Codes 3 to 10 add eight clients to the two seeded ones, giving ten blocks; client 10
        ' alone gets a second phone below.
        For c = 3 To 10
            ' Each ? is filled in order from the trailing arguments, here the client code c.
            Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial, classificação, seguimento, situação, regiao) values (?, 'GAMA ME', 0, 0, 0, 0)", c)
            Dados.Consultar("emp01.mdb", "insert into enderecos (codcli, codigo, rua, cidade, estado) values (?, 1, 'RUA C', 'CAMPINAS', 'SP')", c)
            Dados.Consultar("emp01.mdb", "insert into telefones (CodCli, Codigo, Telefone) values (?, 1, '1933331111')", c)
        Next
        Dados.Consultar("emp01.mdb", "insert into telefones (CodCli, Codigo, Telefone) values (10, 2, '1999990000')")
        f.btRelatorio.PerformClick()
        ' The tenth block ends the first page; its second phone is drawn beside it, not on the next page's header
        Dim r = Relatorio()
        Assert.Equal(2, r.Paginas)
        Assert.Contains("(Telefone 2: 1999990000)", r.Texto)
        f.Close()
    End Sub
End Class
