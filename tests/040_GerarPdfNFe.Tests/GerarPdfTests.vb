' Builds authorised NF-e and event XML files in the test folder, runs the GerarPdfNFe printing
' classes on them, and checks the output. PDF output is checked by reading back each page's
' content stream; the NFC-e receipt is checked by capturing the print preview as images and
' decoding its QR code. Preparar must run first in every test: it clears the folders and writes
' estoque.ini, whose [Danfe] entries give the XML and event paths. SalvarNota and SalvarEvento
' then write the input under those paths, and the Caixas hooks record message boxes and opened
' forms for the assertions. Tests in the Serial collection do not run in parallel, since they all
' rewrite the same folder.
Imports System.IO
Imports System.Drawing.Printing
Imports Xunit
Imports <xmlns="http://www.portalfiscal.inf.br/nfe">

''' <summary>The DANFE, event and NFC-e prints from authorised XML files laid out as 066 (ValvoDor) saves them.</summary>
<Collection("Serial")>
Public Class GerarPdfTests
    ''' <summary>
    ''' The 44-digit access key used in every file name and in the Id, chNFe and event keys; a test
    ''' that needs another series derives a variant from it.
    ''' </summary>
    Private Const Chave As String = "35240312345678000195550010000001231000001234"

    Shared Sub New()
        ' Runs once, before the first test of the class, so the folder is adjusted before any test
        ' builds a path from Dados.Pasta.
        Dados.AjustarPasta()
    End Sub

    ''' <summary>Fresh folders and an estoque.ini pointing [Danfe] at them; message boxes answered.</summary>
    Private Shared Sub Preparar()
        ' Responder is set up first so any message box raised while printing is answered and
        ' recorded rather than left waiting.
        Caixas.Responder()
        ' File.Delete does nothing when the file is absent, so a first run needs no check.
        File.Delete(Dados.Pasta & "visualizador.log")
        For Each pasta As String In {"xml", "evento", "logo", "imgDanfe", "nfe/pdf"}
            ' Deleting recursively and recreating leaves every folder present and empty, which the
            ' assertions on empty pdf and imgDanfe folders depend on.
            If Directory.Exists(Dados.Pasta & pasta) Then Directory.Delete(Dados.Pasta & pasta, True)
            Directory.CreateDirectory(Dados.Pasta & pasta)
        Next
        ' Both event settings point at the evento folder, so the event XML is read from, and the
        ' event PDF written to, the same place, as Evento_carta_de_correcao expects.
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[Danfe]" & vbCrLf & "CaminhoXml=" & Dados.Pasta & "xml/" & vbCrLf &
                          "CaminhoXmlEvento=" & Dados.Pasta & "evento/" & vbCrLf & "caminhoPdfEvento=" & Dados.Pasta & "evento/" & vbCrLf &
                          "ImprimirLogo=N" & vbCrLf & "impressoraNFC=PDF" & vbCrLf)
    End Sub

    ''' <summary>An authorised nfeProc (test environment) with the given number of items, saved as CaminhoXml\chave-nfe.xml.</summary>
    Private Shared Sub SalvarNota(itens As Integer, Optional qrCode As String = Nothing, Optional ipi As Boolean = False,
                                  Optional duplicatas As Integer = 1, Optional infCpl As String = "PEDIDO 77")
        ' Items repeat one product line numbered by i (quantity 2, unit 50.00, product 100.00),
        ' while the ICMSTot totals and each duplicate value stay at the figures shown whatever the
        ' count. An embedded Nothing adds no element, so the IPI group appears only when ipi is
        ' True and infNFeSupl only when a qrCode is given. nDup is formatted with three digits, so
        ' duplicate 3 prints as 003.
        Dim nota = <nfeProc versao="4.00"><NFe><infNFe Id=<%= "NFe" & Chave %>>
                       <ide><cUF>35</cUF><cNF>00000123</cNF><natOp>VENDA DE MERCADORIA</natOp><mod>55</mod><serie>1</serie><nNF>123</nNF>
                           <dhEmi>2024-03-05T10:00:00-03:00</dhEmi><tpNF>1</tpNF><tpAmb>2</tpAmb><finNFe>1</finNFe></ide>
                       <emit><CNPJ>12345678000195</CNPJ><xNome>EMPRESA EMITENTE LTDA</xNome><enderEmit><xLgr>RUA UM</xLgr><nro>10</nro>
                           <xBairro>CENTRO</xBairro><xMun>SAO PAULO</xMun><UF>SP</UF><CEP>01000000</CEP><fone>1133334444</fone></enderEmit><IE>111222333444</IE></emit>
                       <dest><CNPJ>98765432000198</CNPJ><xNome>CLIENTE TESTE LTDA</xNome><enderDest><xLgr>AVENIDA BRASIL</xLgr><nro>200</nro>
                           <xBairro>JARDIM</xBairro><xMun>GUARULHOS</xMun><UF>SP</UF><CEP>02000000</CEP></enderDest><IE>555666777888</IE></dest>
                       <%= From i In Enumerable.Range(1, itens) Select
                           <det nItem=<%= i %>><prod><cProd>P<%= i %></cProd><cEAN></cEAN><xProd>ITEM <%= i %></xProd><NCM>73181500</NCM><CFOP>5102</CFOP>
                               <uCom>UN</uCom><qCom>2.0000</qCom><vUnCom>50.00</vUnCom><vProd>100.00</vProd><uTrib>UN</uTrib><indTot>1</indTot></prod>
                               <imposto><ICMS><ICMS00><orig>0</orig><CST>00</CST><vBC>100.00</vBC><pICMS>18.00</pICMS><vICMS>18.00</vICMS></ICMS00></ICMS>
                               <%= If(ipi, <IPI><cEnq>999</cEnq><IPITrib><CST>50</CST><vBC>100.00</vBC><pIPI>6.50</pIPI><vIPI>6.50</vIPI></IPITrib></IPI>, Nothing) %></imposto></det> %>
                       <total><ICMSTot><vBC>100.00</vBC><vICMS>18.00</vICMS><vProd>1500.00</vProd><vNF>1500.00</vNF></ICMSTot></total>
                       <transp><modFrete>0</modFrete><transporta><CNPJ>11222333000181</CNPJ><xNome>TRANSPORTES RAPIDOS</xNome><xEnder>RUA TRES</xEnder>
                           <xMun>CAMPINAS</xMun><UF>SP</UF></transporta><vol><qVol>1</qVol><esp>CAIXA</esp><pesoB>2.500</pesoB><pesoL>2.500</pesoL></vol></transp>
                       <cobr><%= From d In Enumerable.Range(1, duplicatas) Select <dup><nDup><%= d.ToString("000") %></nDup><dVenc>2024-04-05</dVenc><vDup>1500.00</vDup></dup> %></cobr>
                       <infAdic><infCpl><%= infCpl %></infCpl></infAdic></infNFe>
                       <%= If(qrCode Is Nothing, Nothing, <infNFeSupl><qrCode><%= qrCode %></qrCode></infNFeSupl>) %></NFe>
                       <protNFe versao="4.00"><infProt><tpAmb>2</tpAmb><chNFe><%= Chave %></chNFe><dhRecbto>2024-03-05T10:01:00-03:00</dhRecbto>
                           <nProt>135240000012345</nProt><cStat>100</cStat><xMotivo>Autorizado o uso da NF-e</xMotivo></infProt></protNFe></nfeProc>
        ' Save overwrites an earlier note, so a test can call SalvarNota again to replace its
        ' input.
        nota.Save(Dados.Pasta & "xml/" & Chave & "-nfe.xml")
    End Sub

    ''' <summary>The text of each page of a PDF, as its content stream holds it.</summary>
    Private Shared Function Paginas(arquivo As String) As List(Of String)
        Dim leitor As New iTextSharp.text.pdf.PdfReader(arquivo)
        ' Each raw content stream is decoded as Windows-1252, so text operands appear as literal
        ' strings such as (ITEM 1)Tj with accents intact; assigning to the function name sets the
        ' result, which stays valid after the reader closes.
        Paginas = Enumerable.Range(1, leitor.NumberOfPages).Select(Function(n) Text.Encoding.GetEncoding(1252).GetString(leitor.GetPageContent(n))).ToList()
        leitor.Close()
    End Function

    <Fact>
    Public Sub Danfe_da_nota_autorizada()
        Preparar()
        SalvarNota(1)
        Call New GerarPdfNFe.GerarPDF().gerarPDF(Chave, False, False, "")
        ' No message box at all means the note was found and printed without warnings.
        Assert.Empty(Caixas.Textos)
        Dim pdf As List(Of String) = Paginas(Dados.Pasta & "nfe/pdf/" & Chave & ".pdf")
        Assert.Equal(1, pdf.Count)
        For Each texto As String In {"EMPRESA EMITENTE LTDA", "3524 0312 3456 7800 0195 5500 1000 0001 2310 0000 1234", "N°: 00000123",
                                     "135240000012345 - 05/03/2024", "CLIENTE TESTE LTDA", "98.765.432/0001-98", "GUARULHOS", "1.500,00",
                                     "TRANSPORTES RAPIDOS", "CAMPINAS", "2,500", "ITEM 1", "73181500", "Duplicata - Num.: 001", "- PEDIDO 77 - - SEM VALOR FISCAL"}
            ' The leading parenthesis anchors each text at the start of a PDF string operand, e.g.
            ' (ITEM 1 matches (ITEM 1)Tj; the key is expected in groups of four digits and amounts
            ' use a decimal comma.
            Assert.Contains("(" & texto, pdf(0))
        Next
        ' After a plain DANFE the image folder must still be empty.
        Assert.Empty(Directory.GetFiles(Dados.Pasta & "imgDanfe"))
    End Sub

    <Fact>
    Public Sub Danfe_continua_os_itens_na_pagina_seguinte()
        Preparar()
        SalvarNota(54)
        ' An entry note of series 2: each page's header shows its direction (tpNF, not finNFe) and series.
        Dim arquivo As String = Dados.Pasta & "xml/" & Chave & "-nfe.xml"
        ' Matching up to the next '<' limits each change to the value 1 inside tpNF and serie.
        File.WriteAllText(arquivo, File.ReadAllText(arquivo).Replace("<tpNF>1<", "<tpNF>0<").Replace("<serie>1<", "<serie>2<"))
        Call New GerarPdfNFe.GerarPDF().gerarPDF(Chave, False, False, "")
        Dim pdf As List(Of String) = Paginas(Dados.Pasta & "nfe/pdf/" & Chave & ".pdf")
        ' 54 items need two pages: the first ends at item 53, the second holds item 54.
        Assert.Equal(2, pdf.Count)
        For Each pagina As String In pdf
            ' The pattern requires the label string (1 - Saída) to be followed, with no other
            ' string between, by (0), the tpNF value printed beside the label on each page.
            Assert.Matches("\(1 - Saída\)Tj[^(]*\(0\)Tj", pagina)
            Assert.Contains("(SÉRIE: 002)", pagina)
        Next
        Assert.Contains("(ITEM 53)", pdf(0))
        Assert.DoesNotContain("(ITEM 54)", pdf(0))
        Assert.Contains("(ITEM 54)", pdf(1))
        Assert.Contains("(Página 2 de 2)", pdf(1))
    End Sub

    <Fact>
    Public Sub Danfe_traz_o_ipi_do_item()
        Preparar()
        SalvarNota(1, ipi:=True)
        Call New GerarPdfNFe.GerarPDF().gerarPDF(Chave, False, False, "")
        ' The item's IPI of 6.50 in the XML must appear with a decimal comma.
        Assert.Contains("(6,50)", Paginas(Dados.Pasta & "nfe/pdf/" & Chave & ".pdf")(0))
    End Sub

    ' Long notes, as a firm under the Simples Nacional prints them.
    Private Shared ReadOnly Observação As String = String.Concat(Enumerable.Repeat("DOCUMENTO EMITIDO POR ME OU EPP OPTANTE PELO SIMPLES NACIONAL. ", 10))

    <Fact>
    Public Sub Danfe_de_homologacao_com_observacao_longa_traz_o_aviso()
        Preparar()
        SalvarNota(1, infCpl:=Observação)
        Call New GerarPdfNFe.GerarPDF().gerarPDF(Chave, False, False, "")
        ' tpAmb is 2 in the saved note, so the notice is expected even when infCpl is ten
        ' repetitions of a long sentence.
        Assert.Contains("SEM VALOR FISCAL", Paginas(Dados.Pasta & "nfe/pdf/" & Chave & ".pdf")(0))
    End Sub

    ' The additional data box ends 290 mm from the top: no text below it (PDF y from the page's foot, in points).
    <Fact>
    Public Sub Danfe_com_tres_duplicatas_cabe_no_quadro()
        Preparar()
        SalvarNota(1, duplicatas:=3, infCpl:=Observação)
        Call New GerarPdfNFe.GerarPDF().gerarPDF(Chave, False, False, "")
        Dim pdf As String = Paginas(Dados.Pasta & "nfe/pdf/" & Chave & ".pdf")(0)
        Assert.Contains("(Duplicata - Num.: 003", pdf)
        ' Each match pairs the last number before Tm, the text matrix's y offset in points from
        ' the page foot, with the string shown by the next Tj.
        Dim linhas = Text.RegularExpressions.Regex.Matches(pdf, "([\d.]+) Tm\s*\(([^)]+)\)\s*Tj").Cast(Of Text.RegularExpressions.Match)()
        Assert.Contains(linhas, Function(m) m.Groups(2).Value.Contains("SIMPLES"))
        ' The limit is (297 - 290) / 25.4 * 72, about 19.8 points: on a 297 mm page, 290 mm from
        ' the top is 7 mm from the foot, so any line lower than that has left the box.
        Assert.DoesNotContain(linhas, Function(m) Double.Parse(m.Groups(1).Value, Globalization.CultureInfo.InvariantCulture) < (297 - 290) / 25.4 * 72)
    End Sub

    <Fact>
    Public Sub Danfe_sem_xml_avisa_e_nao_gera()
        Preparar()
        Call New GerarPdfNFe.GerarPDF().gerarPDF(Chave, False, False, "")
        ' With no XML saved, the single box names the full expected path and no PDF is produced.
        Assert.Equal("XML Não encontrado no Caminho Especificado: " & Dados.Pasta & "xml/" & Chave & "-nfe.xml", Caixas.Textos.Single())
        Assert.Empty(Directory.GetFiles(Dados.Pasta & "nfe/pdf"))
    End Sub

    ''' <summary>An event XML as 066 saves it: the signed evento, then retEvento with the given status.</summary>
    Private Shared Function SalvarEvento(cStat As String, xMotivo As String, Optional chave As String = Chave) As String
        ' The returned name, without .xml, is what gerarPDFEvento takes; the PDF it makes is named
        ' from the key alone, without the 110110 prefix.
        Dim nome As String = "110110" & chave & "-procEventoNFe"
        ' cStat and xMotivo go into retEvento, letting a test choose a registered event (135) or a
        ' rejection (573); the optional chave builds an event for another key.
        Dim evento = <procEventoNFe versao="1.00"><evento versao="1.00"><infEvento Id=<%= "ID110110" & chave & "01" %>>
                         <cOrgao>35</cOrgao><tpAmb>2</tpAmb><CNPJ>12345678000195</CNPJ><chNFe><%= chave %></chNFe><dhEvento>2024-03-06T09:00:00-03:00</dhEvento>
                         <tpEvento>110110</tpEvento><nSeqEvento>1</nSeqEvento><verEvento>1.00</verEvento>
                         <detEvento versao="1.00"><descEvento>Carta de Correcao</descEvento><xCorrecao>PESO BRUTO CORRETO 3,000 KG</xCorrecao></detEvento></infEvento></evento>
                         <retEvento versao="1.00"><infEvento><tpAmb>2</tpAmb><cOrgao>35</cOrgao><cStat><%= cStat %></cStat><xMotivo><%= xMotivo %></xMotivo>
                             <chNFe><%= chave %></chNFe><tpEvento>110110</tpEvento><nSeqEvento>1</nSeqEvento><dhRegEvento>2024-03-06T09:00:05-03:00</dhRegEvento>
                             <nProt>135240000054321</nProt></infEvento></retEvento></procEventoNFe>
        evento.Save(Dados.Pasta & "evento/" & nome & ".xml")
        Return nome
    End Function

    <Fact>
    Public Sub Evento_carta_de_correcao()
        Preparar()
        ' The second argument is True here and False in the later call; after this call exactly
        ' one opened file is recorded, the event PDF.
        Call New GerarPdfNFe.GerarPDF().gerarPDFEvento(SalvarEvento("135", "Evento registrado e vinculado a NF-e"), True, False, "") ' as 047 asks for it
        Assert.Empty(Caixas.Textos)
        Dim pdf As String = Paginas(Dados.Pasta & "evento/" & Chave & "-procEventoNFe.pdf").Single()
        For Each texto As String In {"CARTA DE CORREÇÃO ELETRÔNICA", "CONDIÇÕES DE USO", "PESO BRUTO CORRETO 3,000 KG",
                                     "135 - Evento registrado e vinculado a NF-e", "135240000054321", "000000123", "03/24"}
            Assert.Contains("(" & texto, pdf)
        Next
        Assert.Equal(Dados.Pasta & "evento/" & Chave & "-procEventoNFe.pdf", Dados.Abertos().Single())
        ' The series printed is the key's own (002 here), not a fixed 001.
        Dim chaveSerie2 As String = Chave.Substring(0, 22) & "002" & Chave.Substring(25)
        ' chaveSerie2 keeps the first 22 and last 19 characters of Chave and puts 002 in the three
        ' between, so only that part of the key differs.
        Call New GerarPdfNFe.GerarPDF().gerarPDFEvento(SalvarEvento("135", "Evento registrado e vinculado a NF-e", chaveSerie2), False, False, "")
        Assert.Contains("(002)", Paginas(Dados.Pasta & "evento/" & chaveSerie2 & "-procEventoNFe.pdf").Single())
    End Sub

    <Fact>
    Public Sub Evento_rejeitado_so_mostra_o_motivo()
        Preparar()
        ' For status 573 the box shows code and motive joined by " : " and no PDF appears.
        Call New GerarPdfNFe.GerarPDF().gerarPDFEvento(SalvarEvento("573", "Rejeicao: Duplicidade de Evento"), False, False, "")
        Assert.Equal("573 : Rejeicao: Duplicidade de Evento", Caixas.Textos.Single())
        Assert.Empty(Directory.GetFiles(Dados.Pasta & "evento", "*.pdf"))
        ' An event object built with no return event: a box, no PDF.
        Caixas.Textos.Clear()
        ' An Evento with default fields and Nothing as second argument gives a single message box
        ' and no file either.
        Call New GerarPdfNFe.EventoPDF(New GerarPdfNFe.Evento, Nothing).gerarPDF(False, False, "")
        Assert.Single(Caixas.Textos)
        Assert.Empty(Directory.GetFiles(Dados.Pasta & "evento", "*.pdf"))
    End Sub

    <Fact>
    Public Sub Cupom_NFCe_traz_o_qrcode_da_nota()
        Preparar()
        Dim url As String = "https://www.homologacao.nfce.fazenda.sp.gov.br/qrcode?p=" & Chave & "|2|2|1|ABCDEF"
        SalvarNota(2, url)
        Dim paginas As List(Of Bitmap) = Nothing
        ' The hook runs when the preview form opens; it stores the pages in paginas and closes the
        ' form so gerarPDFNFC can return.
        Caixas.AoAbrir = Sub(f As Form)
                             ' The preview's document printed again to a preview controller gives the pages as images.
                             Try
                                 Dim documento As PrintDocument = DirectCast(f, PrintPreviewDialog).Document
                                 Dim controlador As New PreviewPrintController
                                 documento.PrintController = controlador
                                 ' Printing again through a PreviewPrintController renders each
                                 ' page to an image instead of sending it to a printer.
                                 documento.Print()
                                 ' Each page image is copied into a new Bitmap held by the test.
                                 paginas = controlador.GetPreviewPageInfo().Select(Function(p) New Bitmap(p.Image)).ToList()
                             Finally
                                 ' Closing in Finally lets the print call return even if the
                                 ' capture throws.
                                 f.Close()
                             End Try
                         End Sub
        Call New GerarPdfNFe.GerarPDF().gerarPDFNFC(Chave, True, False)
        ' TryHarder makes ZXing search the rendered page more thoroughly for the code.
        Dim leitor As New ZXing.BarcodeReader With {.Options = New ZXing.Common.DecodingOptions With {.TryHarder = True}}
        ' The single page must carry a QR code decoding to exactly the text stored in infNFeSupl.
        Assert.Equal(url, leitor.Decode(paginas.Single()).Text)
        ' The number and series printed are the note's nNF and serie: its random code cNF changes nothing.
        Dim arquivo As String = Dados.Pasta & "xml/" & Chave & "-nfe.xml"
        ' The BMP bytes of the first rendering are the reference for byte-for-byte comparison.
        Dim original As String = File.ReadAllText(arquivo), primeira As Byte() = Pixels(paginas.Single())
        ' Each tuple gives the text to replace, its replacement and whether the page must stay
        ' identical: a new cNF must not change a pixel, a new nNF or serie must.
        For Each troca In {("<cNF>00000123<", "<cNF>87654321<", True), ("<nNF>123<", "<nNF>124<", False), ("<serie>1<", "<serie>2<", False)}
            ' Each edit starts from the original text, so only one field differs at a time.
            File.WriteAllText(arquivo, original.Replace(troca.Item1, troca.Item2))
            ' Resetting paginas makes Single() fail if the preview did not open again, instead of
            ' passing on the previous capture.
            paginas = Nothing
            Call New GerarPdfNFe.GerarPDF().gerarPDFNFC(Chave, True, False)
            Assert.Equal(troca.Item3, Pixels(paginas.Single()).SequenceEqual(primeira))
        Next
        ' A sale of 40 items goes on over further pages, the last one ending with the QR code.
        SalvarNota(40, url)
        ' The 40-item note saved just before overwrites the edited file; that many items no longer
        ' fit one receipt page.
        Call New GerarPdfNFe.GerarPDF().gerarPDFNFC(Chave, True, False)
        Assert.True(paginas.Count > 1)
        ' Only the last page is decoded, as the QR code ends the receipt.
        Assert.Equal(url, leitor.Decode(paginas.Last()).Text)
    End Sub

    Private Shared Function Pixels(imagem As Bitmap) As Byte()
        Using fluxo As New MemoryStream
            ' BMP stores pixels uncompressed, so equal arrays mean equal images.
            imagem.Save(fluxo, Imaging.ImageFormat.Bmp)
            Return fluxo.ToArray()
        End Using
    End Function
End Class
