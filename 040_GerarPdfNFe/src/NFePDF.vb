' Draws the DANFE of an NF-e key as a PDF. gerarPDF first reads the key's XML through XMLNfe into
' Fatura, Transportadora, the item list, the company and the client. It then creates the report,
' fonts and pens that every drawing method shares, and draws the pages in turn. blocosDaNota and
' campo fill the page-1 blocks, and linhaDoItem writes one product row at a time. All data must be
' loaded and the fonts created before any page is drawn. After saving, the file can be opened or
' sent to a printer.
Imports System.Drawing.Imaging
Imports GerarPdfNFe.Conexão
Imports GerarPdfNFe.DOC_PDF
Imports GerarPdfNFe.Model
Imports GerarPdfNFe.Util.PDF

Partial Public Class NFePDF
    ''' <summary>
    ''' Joined with no separator, so App_Path() must return a path ending in a separator for
    ''' this to name the imgDanfe folder; it is computed once per instance.
    ''' </summary>
    Private caminho As String = GeraPDFModulo.App_Path() + "imgDanfe"
    ''' <summary>
    ''' Number of the page being drawn. gerarPDF starts it at 1 and passes it to headerDanfe, and
    ''' the page loop ends once it exceeds TotaldePaginas.
    ''' </summary>
    Public contadorDePag As Integer
    ''' <summary>
    ''' Reader for the current key's XML, replaced on every gerarPDF call; all note data below is
    ''' taken from it.
    ''' </summary>
    Public nfexml As XMLNfe
    Public NCM As String
    Public LeituraAtual As String
    Private Contador As Integer
    Private TotalItens As Integer
    Private TotalRecebimentos As Integer
    Private LinhaOBS As String
    ''' <summary>
    ''' Dim at class level makes these Private fields, so only NFePDF code can reach them.
    ''' </summary>
    Dim Produtos As New Produtos
    Dim Cliente As New Clientes
    Dim Endereço As New Endereços
    Dim Syneza As New Syneza
    Dim Estado As New Estados
    Dim Fatura As New Fatura
    ''' <summary>
    ''' Replaced by getItensNota in gerarPDF; items print across pages in this list's order.
    ''' </summary>
    Dim ListaItensNota As New List(Of ItensNota)
    Dim ListaDocRecebimentos As New List(Of Recebimento)
    Dim ItensNota As New ItensNota
    Dim Telefone As String
    Dim Recebimento As New Recebimento
    Dim Transportadora As New Transportadora

    ''' <summary>
    ''' Builds the DANFE of the key from its XML ([Danfe] CaminhoXml) and saves it as
    ''' App_Path\nfe\pdf\<chave>.pdf. Page 1 holds the header, the recipient, tax and transport
    ''' blocks, 53 items and the additional data; each later page 96 items, as contaPaginasDanfe counts.
    ''' </summary>
    Public Sub gerarPDF(ByVal chave As String, ByVal visualizarPdf As Boolean, ByVal imprimirPdf As Boolean, ByVal NomeImpressora As String)
        ' Reset before the XML is read, so only a 1 set during this call stops the run, and no PDF
        ' is produced then.
        ws_erro = 0
        nfexml = New XMLNfe(chave.Trim)
        If ws_erro = 1 Then
            Exit Sub
        End If
        Fatura.infNfe = nfexml.informaçõesNota()
        Fatura.ideNfe = nfexml.getTagIdeXmlNfe
        Fatura.Chave = chave
        Fatura = nfexml.getFaturaTotais(Fatura)
        Fatura = nfexml.getVolumeTipoFrete(Fatura)
        Transportadora = nfexml.getTransporte()
        ListaItensNota = nfexml.getItensNota()
        Empresas = nfexml.getEmpresa()
        Cliente = nfexml.getCliente()

        ' Created before the page loop because headerDanfe, campo and linhaDoItem draw with these
        ' shared objects; pen widths and font sizes are in millimetres.
        report = New Report(New PdfFormatter)
        TipoFonte = New FontDef(report, FontDef.StandardFont.TimesRoman)
        LinhaPreta = New PenPropMM(report, 0.2, Color.Black)
        LinhaAzulEscuro = New PenPropMM(report, 0.2, Color.DarkBlue)
        FonteMenor = New FontPropMM(TipoFonte, 1.5)
        FonteMédiaPequena = New FontPropMM(TipoFonte, 1.7)
        FonteMédia = New FontPropMM(TipoFonte, 2.1)
        FonteGrande = New FontPropMM(TipoFonte, 2.5)

        ' headerPag1 sets TotaldePaginas, so the first page is drawn before the count is known.
        Dim proximoItem As Integer = 0
        contadorDePag = 1
        ' The body runs at least once, so a note with no items still gets page 1.
        Do
            page = New Page(report)
            headerDanfe(contadorDePag)
            If contadorDePag = 1 Then
                blocosDaNota()
                trailerDanfe()
                caixaTituloProdutos(123)
            Else
                caixaTituloProdutos(53)
            End If
            ' Page 1 holds 53 item rows because its blocks take the upper part; later pages hold
            ' 96.
            Dim capacidade As Integer = If(contadorDePag = 1, 53, 96)
            Dim y As Double = yLinhaBaixoCaixa
            Do While proximoItem < ListaItensNota.Count AndAlso capacidade > 0
                linhaDoItem(ListaItensNota(proximoItem), y)
                y += 2.3
                proximoItem += 1
                capacidade -= 1
            Loop
            ' Adding the unused capacity keeps the box the same height however many items it
            ' holds. With 10 items on page 1, y is start + 23 and 43 rows remain, so the box ends
            ' at start + 121.9, the same as a full page.
            linhasDaCaixaProdutos(y + capacidade * 2.3, yLinhaBaixoCaixa, ListaItensNota.Count, 0)
            contadorDePag += 1
        Loop While contadorDePag <= TotaldePaginas

        ' Each run overwrites the earlier PDF of the same key.
        Dim arquivoPdf As String = App_Path() & "\nfe\pdf\" & chave & ".pdf"
        report.Save(arquivoPdf)

        If visualizarPdf = True Then
            ' Opens the PDF in the program the system associates with .pdf files.
            System.Diagnostics.Process.Start(arquivoPdf)
        End If

        If imprimirPdf = True Then
            ' A blank printer name only shows a message, and the PDF stays saved.
            If Trim(NomeImpressora) <> "" Then
                ' Passes the full path, the bare file name and the printer name as space-separated
                ' arguments. Shell returns without waiting, so the cleanup below can start while
                ' printing runs.
                Shell("java -jar " & App_Path() & "\Imprimir.jar " & arquivoPdf & " " & chave & ".pdf " & NomeImpressora)
            Else
                MsgBox("Impressora para impressão não definida!", vbInformation, "Erro ao imprimir")
            End If
        End If

        deletaArquivosDaPastaDeImagem()
    End Sub

    ''' <summary>
    ''' The recipient, tax and transport blocks of page 1, between the header (ends at 72 mm) and
    ''' the product box.
    ''' </summary>
    Private Sub blocosDaNota()
        Try
            ' Bold is switched on only for the three block titles and off again, because
            ' FonteMédia is shared with the field values.
            FonteMédia.bBold = True
            page.AddLT_MM(10, 72.6, New RepString(FonteMédia, "DESTINATÁRIO / REMETENTE"))
            page.AddLT_MM(10, 93, New RepString(FonteMédia, "CÁLCULO DO IMPOSTO"))
            page.AddLT_MM(10, 108, New RepString(FonteMédia, "TRANSPORTADOR / VOLUMES TRANSPORTADOS"))
            FonteMédia.bBold = False

            ' An 11-character CgcCpf gets the CPF mask, for example 12345678901 becomes
            ' 123.456.789-01. Any other length gets the 14-digit CNPJ mask.
            Dim documento As New System.ComponentModel.MaskedTextProvider(If(Len(Cliente.CgcCpf) = 11, "000\.000\.000-00", "00\.000\.000/0000-00"))
            documento.Set(Cliente.CgcCpf)
            ' Rows step by 5.7 mm, the box height, so each row sits directly on the one above:
            ' 75.5 + 5.7 = 81.2.
            campo(9, 75.5, 126, "NOME / RAZÃO SOCIAL", Cliente.RazaoSocial)
            campo(135, 75.5, 35, "CNPJ / CPF", documento.ToString)
            campo(170, 75.5, 30, "DATA DA EMISSÃO", Format(Fatura.Emissão, "dd/MM/yyyy"))
            campo(9, 81.2, 96, "ENDEREÇO", Cliente.endereco.Rua & ", " & Cliente.endereco.Numero & " " & Cliente.endereco.Complemento)
            campo(105, 81.2, 45, "BAIRRO / DISTRITO", Cliente.endereco.Bairro)
            campo(150, 81.2, 25, "CEP", Cliente.endereco.CEP)
            campo(175, 81.2, 25, "UF", Cliente.endereco.Estado)
            campo(9, 86.9, 96, "MUNICÍPIO", Cliente.endereco.Cidade)
            campo(105, 86.9, 45, "FONE / FAX", Cliente.endereco.telLocal)
            campo(150, 86.9, 50, "INSCRIÇÃO ESTADUAL", Cliente.Rg_inscr)

            Dim titulos() As String = {"BASE DE CÁLC. DO ICMS", "VALOR DO ICMS", "BASE DE CÁLC. ICMS S.T.", "VALOR DO ICMS SUBST.", "VALOR TOTAL DOS PRODUTOS",
                                       "VALOR DO FRETE", "VALOR DO SEGURO", "DESCONTO", "OUTRAS DESPESAS", "VALOR DO IPI", "VALOR TOTAL DA NOTA"}
            ' Paired with titulos by index, so both arrays must keep the same order.
            Dim valores() As Decimal = {Fatura.BaseIcms, Fatura.ValorIcms, Fatura.BaseSubst, Fatura.IcmSubst, Fatura.TotalProdutos,
                                        Fatura.Frete, Fatura.Seguro, Fatura.Desconto, Fatura.Despesa, Fatura.ValorIpi, Fatura.TotalNota}
            For i As Integer = 0 To 4
                ' Five boxes of 38.2 mm span 191 mm, from x = 9 to 200.
                campo(9 + i * 38.2, 96, 38.2, titulos(i), Format(valores(i), "#,##0.00"))
            Next
            For i As Integer = 5 To 10
                ' Six boxes of 191/6 ≈ 31.83 mm fill the same 191 mm width, so both tax rows line
                ' up at both ends.
                campo(9 + (i - 5) * 191 / 6, 101.7, 191 / 6, titulos(i), Format(valores(i), "#,##0.00"))
            Next

            campo(9, 111, 91, "RAZÃO SOCIAL", Transportadora.Fantasia)
            campo(100, 111, 30, "FRETE POR CONTA", Fatura.TipoFrete)
            campo(130, 111, 35, "CNPJ / CPF", Transportadora.CGC & Transportadora.cpf)
            campo(165, 111, 35, "INSCRIÇÃO ESTADUAL", Transportadora.Inscrição)
            campo(9, 116.7, 56, "ENDEREÇO", Transportadora.Endereço)
            campo(65, 116.7, 35, "MUNICÍPIO", Transportadora.Cidade)
            campo(100, 116.7, 10, "UF", Transportadora.Estado)
            campo(110, 116.7, 15, "QUANTIDADE", Fatura.QteVolume)
            campo(125, 116.7, 25, "ESPÉCIE", Fatura.EspécieVolume)
            campo(150, 116.7, 25, "PESO BRUTO", Fatura.PesoBruto)
            campo(175, 116.7, 25, "PESO LÍQUIDO", Format(Fatura.PesoLiquido, "#,##0.000"))
        Catch ex As Exception
            ' A failure here shows a message and skips the rest of the blocks, but the page loop
            ' goes on and the PDF is still saved.
            MsgBox("(Gera Blocos) Erro: " & ex.Message, MsgBoxStyle.Information, "Danfe Gerador!")
        End Try
    End Sub

    ''' <summary>A 5.7 mm box with its title and its value.</summary>
    Private Sub campo(x As Double, y As Double, largura As Double, titulo As String, valor As String)
        ' The four lines draw a rectangle largura wide and 5.7 mm high, with its top-left corner
        ' at (x, y).
        page.AddLT_MM(x, y, New RepLineMM(LinhaPreta, largura, 0))
        page.AddLT_MM(x, y + 5.7, New RepLineMM(LinhaPreta, largura, 0))
        page.AddLT_MM(x, y, New RepLineMM(LinhaPreta, 0, 5.7))
        page.AddLT_MM(x + largura, y, New RepLineMM(LinhaPreta, 0, 5.7))
        page.AddLT_MM(x + 1, y + 0.8, New RepString(FonteMenor, titulo))
        ' The title sits in the upper part of the box in the small font, and the trimmed value
        ' sits below it at 2.8 mm.
        page.AddLT_MM(x + 1, y + 2.8, New RepString(FonteMédia, Trim(valor)))
    End Sub

    ''' <summary>One item row of the product box, in the columns of caixaTituloProdutos.</summary>
    Private Sub linhaDoItem(item As ItensNota, y As Double)
        ' Mid cuts the code to 20 characters and the description to 45 so they fit their columns;
        ' shorter texts print whole.
        page.AddLT_MM(10, y + 0.4, New RepString(FonteMenor, Mid(item.Código, 1, 20)))
        page.AddLT_MM(26, y + 0.4, New RepString(FonteMenor, Mid(item.Descrição, 1, 45)))
        page.AddLT_MM(76, y + 0.4, New RepString(FonteMenor, item.ncm))
        page.AddLT_MM(89.5, y + 0.4, New RepString(FonteMenor, item.SitTrib))
        page.AddLT_MM(96, y + 0.4, New RepString(FonteMenor, item.cfop))
        page.AddLT_MM(103, y + 0.4, New RepString(FonteMenor, item.Un))
        ' Paired by index with valores. AddRT_MM right-aligns each number at these x positions,
        ' and all eight values, percentages included, get two decimals.
        Dim direitas() As Double = {116.5, 132.5, 145.5, 158.5, 171.5, 184.5, 192, 199.5}
        Dim valores() As Decimal = {item.Qtde, item.Unitário, item.Total, item.BaseIcms, item.ValIcms, item.ValIpi, item.PercIcms, item.PerIpi}
        For i As Integer = 0 To 7
            page.AddRT_MM(direitas(i), y + 0.4, New RepString(FonteMenor, Format(valores(i), "#,##0.00")))
        Next
    End Sub

End Class
