Imports System.IO
Imports TestSupport
Imports Xunit
Imports NotaFiscal

' The invoice manager's search by customer name, its Assinar/Validar buttons and its Excel list.
Partial Public Class NotaFiscalTests

    ' "Nome do Cliente" shows the filter box in place of the period's dates; the search keeps that customer's notes.
    <Fact>
    Public Sub ProcurarPorNomeDoCliente()
        Pedido()
        Fatura("00000001")
        Fatura("00000002")
        Dados.Consultar("emp01.mdb", "insert into clientes (codigocliente, razaosocial, cgccpf, pessoa) values (20, 'BETA COMERCIO SA', '33444555000166', 'J')")
        Dados.Consultar("emp01.mdb", "update fatura set cliente=20 where número='00000002'")
        Dim f = Tela()
        Dim g = Gerenciador(f)
        C(Of ComboBox)(g, "ProcurarPor").Text = "Nome do Cliente"
        Dim filtro = C(Of TextBox)(g, "Filtro1")
        Assert.True(filtro.Visible)
        Assert.False(C(Of DateTimePicker)(g, "Data1").Visible)
        filtro.Text = "BETA"
        C(Of ToolStrip)(g, "Validar").Items("btProcurar").PerformClick()
        Dim grade = C(Of DataGridView)(g, "DataGridViewProcuraProduto")
        Assert.Equal({"00000002"}, grade.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("Número").Value)))
        g.Dispose()
        f.Dispose()
    End Sub

    ' Assinar and Validar (ACBr) on the note's XML ([Geral]PathSalvar): NFE.AssinarNFe signs it and 'ASS' is recorded,
    ' NFE.ValidarNFe passes it and 'VAL' is recorded; a note changed after signing fails validation, recording nothing.
    <Fact>
    Public Sub AssinarEValidarPeloMonitor()
        Pedido()
        Fatura("00000101", Nothing, Chave)
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[NotaFiscal]" & vbCrLf & "PathAcBrNfeMonitor=" & Dados.Pasta.TrimEnd("/"c) & vbCrLf)
        Monitor.Iniciar()
        Directory.CreateDirectory(Dados.Pasta & "Logs")
        Dim xml = Dados.Pasta & "Logs/" & Chave & "-nfe.xml"
        File.WriteAllText(xml, "<NFe xmlns=""http://www.portalfiscal.inf.br/nfe""><infNFe Id=""NFe" & Chave & """ versao=""4.00"">" &
            "<ide><cUF>35</cUF><mod>55</mod><serie>1</serie><nNF>101</nNF><tpAmb>2</tpAmb></ide><emit><CNPJ>11222333000181</CNPJ></emit></infNFe></NFe>")
        Dim g = Selecionar(Tela())
        Partes.Chamar(C(Of DataGridView)(g, "DataGridViewProcuraProduto"), "OnCellClick", New DataGridViewCellEventArgs(0, 0))
        Dim eventos = Function(tipo As String) CLng(Dados.Consultar("nfe01.mdb", "select count(*) from ocorrencias where númerodanota='00000101' and tipoevento=?", tipo))
        C(Of Button)(g, "Assinar").PerformClick()
        Assert.Contains("<DigestValue>", File.ReadAllText(xml))
        Assert.Equal(1L, eventos("ASS"))
        C(Of Button)(g, "Button1").PerformClick()
        Assert.Equal(1L, eventos("VAL"))
        File.WriteAllText(xml, File.ReadAllText(xml).Replace("<tpAmb>2</tpAmb>", "<tpAmb>1</tpAmb>"))
        C(Of Button)(g, "Button1").PerformClick()
        Assert.Equal(1L, eventos("VAL"))
        Assert.Contains("Assinatura difere do calculado", String.Join(" | ", Caixas.Textos))
    End Sub

    ' Validar on the direct route (NFeDireto=S): a note that passes nfe_v4.00.xsd records 'VAL' and says OK; one that
    ' fails it (no signature) records nothing and says the schema failed.
    <Fact>
    Public Sub ValidarDireto()
        Pedido()
        Fatura("00000101", Nothing, Chave)
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[NotaFiscal]" & vbCrLf & "NFeDireto=S" & vbCrLf)
        Directory.CreateDirectory(Dados.Pasta & "NFE")
        Dim xml = Dados.Pasta & "NFE/" & Chave & "-nfe.xml"
        Dim nota = "<NFe xmlns=""http://www.portalfiscal.inf.br/nfe""><infNFe Id=""NFe" & Chave & """ versao=""4.00""><ide><nNF>101</nNF></ide></infNFe>"
        File.WriteAllText(xml, nota & "<Signature xmlns=""http://www.w3.org/2000/09/xmldsig#""/></NFe>")
        Dim g = Selecionar(Tela())
        Partes.Chamar(C(Of DataGridView)(g, "DataGridViewProcuraProduto"), "OnCellClick", New DataGridViewCellEventArgs(0, 0))
        Dim eventos = Function() CLng(Dados.Consultar("nfe01.mdb", "select count(*) from ocorrencias where númerodanota='00000101' and tipoevento='VAL'"))
        C(Of Button)(g, "Button1").PerformClick()
        Assert.True(eventos() = 1, String.Join(" | ", Caixas.Textos))
        Assert.Contains("Validar NF-e 00000101: OK", Caixas.Textos)
        File.WriteAllText(xml, nota & "</NFe>")
        C(Of Button)(g, "Button1").PerformClick()
        Assert.Equal(1L, eventos())
        Assert.Contains("schema", Caixas.Textos.Last())
    End Sub

    ' Lista Excel: the notes of the PDF list's period (Data1..Data2) in a workbook of Arquivos, opened in the viewer.
    <Fact>
    Public Sub ListaExcel()
        Pedido()
        Fatura("00000001")
        Dados.Consultar("emp01.mdb", "insert into transportadora (código, empresa) values (0, 'PROPRIO')")
        Dim f = Tela()
        Dim g = Gerenciador(f)
        C(Of ComboBox)(g, "ProcurarPor").Text = "Período"
        C(Of DateTimePicker)(g, "Data1").Value = Today.AddDays(-1)
        Dim visto = Aberto(Sub() C(Of ToolStrip)(g, "Validar").Items("RelatórioNfeExcel").PerformClick())
        Dim lista = Directory.GetFiles(Dados.Pasta & "Arquivos", "ListaFatura-*.xlsx").Single()
        Assert.Contains(Path.GetFileName(lista), visto)
        Using pacote As New OfficeOpenXml.ExcelPackage(New FileInfo(lista))
            Dim folha = pacote.Workbook.Worksheets(1)
            Assert.Equal("número", folha.Cells(1, 1).Text)
            Assert.Equal({"00000001", "ALFA LTDA"}, {folha.Cells(2, 1).Text, folha.Cells(2, 5).Text})
        End Using
        g.Dispose()
        f.Dispose()
    End Sub

End Class
