' Prints an NFC-e consumer receipt, built from the invoice XML that matches an access key, and can
' also show it in a print preview. gerarPDF first loads every piece of data through XMLNfe into
' the class fields, then attaches handlers to a PrintDocument. Its PrintPage handler draws the
' sections from top to bottom, and each section moves the shared vertical cursor Linha down. Item
' paging depends on qtdItens, which keeps its value between PrintPage calls and is set back to
' zero only by totais. The layout assumes a fixed width: x=145 centres text, x=4 or 5 starts
' left-aligned text, and x=280 right-aligns values.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Threading.Thread
Imports BarcodeLib
Imports MessagingToolkit.QRCode.Codec

Public Class NFCePDF
    Private Linha As String = 0
    Private Fatura As New Model.Fatura
    Private nfexml As XMLNfe
    Private Transportadora As New Model.Transportadora
    Private ListaItensNota As New List(Of Model.ItensNota)
    Private Produtos As New Model.Produtos
    Private Endereço As New Model.Endereços
    Private Cliente As New Model.Clientes
    Private ListaDocRecebimentos As New List(Of Model.Recebimento)
    ''' <summary>
    ''' Counts the items already drawn. It keeps its value between PrintPage calls so that itens can
    ''' resume with Skip on the next page.
    ''' </summary>
    Private qtdItens = 0
    ''' <summary>
    ''' Holds the text read from the XML by nfexml.qrCode; the qrCode section encodes it into the QR
    ''' image.
    ''' </summary>
    Private assinaturaQrCode = ""
    'Controle de linhas de impressão
    Dim LinhasPorPagina As Single = 0
    Dim LinhaAtual As Integer = 0

    ''' <summary>
    ''' Centralizado centres a string on the X given, CresceDireita starts the string at X, and
    ''' CresceEsquerda ends it at X, which right-aligns the value columns at 280.
    ''' </summary>
    Private Centralizado As New StringFormat(StringFormat.GenericDefault)
    Private CresceDireita As New StringFormat(StringFormat.GenericDefault)
    Private CresceEsquerda As New StringFormat(StringFormat.GenericDefault)

    'Objeto da caneta de desenho que permite efeitos
    Private CanetaDaImpressora As New Pen(Color.Black, 1.0F)

    'Fontes para impressão
    Dim FonteCupom As Font
    Dim FonteDescriçãoCupom As Font
    Dim FonteCupomNegrito As Font
    Dim FonteNormalNegrito2 As Font
    Dim FonteCupomTitulo As Font
    Dim FonteCupomTituloNegrito As Font
    Dim FonteCupomGrande As Font
    Dim FonteCupomGrandeNegrito As Font
    Dim FonteRodape As Font

    Private FonteNormal As Font
    Private FonteNormalNegrito As Font

    'Variáveis da biblioteca
    Public b As New Barcode
    Public CBarras As System.Drawing.Bitmap
    Public CBarras2 As System.Drawing.Bitmap
    Public tipo As TYPE = TYPE.UNSPECIFIED
    ''' <summary>
    ''' A run of underscores drawn at x=5 as the separator after each section.
    ''' </summary>
    Dim LinhaContinua As String = "________________________________________________________________________"

    Public Sub New()
        'Estilo de alinhamento de string que as faz crescer para a esquerda quando
        'especificada uma posição X como ponto referencial
        Centralizado.Alignment = StringAlignment.Center
        CresceDireita.Alignment = StringAlignment.Near
        CresceEsquerda.Alignment = StringAlignment.Far
        FonteRodape = New Font("Arial", 5)
        FonteNormal = New Font("tahoma", 7)
        FonteDescriçãoCupom = New Font("Tahoma", 5, FontStyle.Bold)
        FonteNormalNegrito = New Font("Courier new", 6.5, FontStyle.Bold)
        FonteNormalNegrito2 = New Font("Courier new", 9, FontStyle.Bold)
        FonteCupom = New Font("Tahoma", 6)
        FonteCupomNegrito = New Font("Courier new", 7, FontStyle.Bold)
        FonteCupomTitulo = New Font("Courier new", 10)
        FonteCupomTituloNegrito = New Font("Courier New", 10, FontStyle.Bold)
        FonteCupomGrande = New Font("Tahoma", 7)
        FonteCupomGrandeNegrito = New Font("Tahoma", 7, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Every field must be filled before the PrintDocument events fire, because the section methods
    ''' read them while drawing. Fatura is assigned again from getFaturaTotais and
    ''' getVolumeTipoFrete, which return the updated object.
    ''' </summary>
    Sub gerarPDF(chave As String, visualizarPdf As Boolean, imprimirPdf As Boolean)
        ' inicia a leitura do xml passandoa a chave da nota
        nfexml = New XMLNfe(chave.Trim)
        Fatura.infNfe = nfexml.informaçõesNota()
        Fatura.ideNfe = nfexml.getTagIdeXmlNfe
        Fatura.Chave = chave
        'carrega os dados da tag total da nota
        Fatura = nfexml.getFaturaTotais(Fatura)
        'carrega total de interfaces (qtde de volumes)
        Fatura = nfexml.getVolumeTipoFrete(Fatura)
        ' carrega a tag de transporte/ transportadora
        Transportadora = nfexml.getTransporte()
        ListaItensNota = nfexml.getItensNota()
        Empresas = nfexml.getEmpresa()
        Cliente = nfexml.getCliente()
        Endereço = Cliente.endereco
        ListaDocRecebimentos = nfexml.getRecebimento()
        assinaturaQrCode = nfexml.qrCode()

        Dim PD As System.Drawing.Printing.PrintDocument = New System.Drawing.Printing.PrintDocument()
        ' The printer name comes from the settings lookup under section "Danfe" and key
        ' "impressoraNFC".
        PD.PrinterSettings.PrinterName = Fu_le_Meuini("Danfe", "impressoraNFC", 500)
        AddHandler PD.BeginPrint, AddressOf Cabecalho_Print
        AddHandler PD.PrintPage, AddressOf Corpo_PrintPage
        AddHandler PD.EndPrint, AddressOf Final_Print

        Dim Dialog As New PrintPreviewDialog
        Dim pagina As New PrintDocument
        With Dialog
            .Document = PD
            .WindowState = FormWindowState.Maximized
            .PrintPreviewControl.Zoom = 2 '200% Tamanho da Fonte
            .Text = "Cupom NFCe"

            ' Preview and printing are independent. When both are True, the preview renders the
            ' document once and Print renders it again. The second run starts clean because
            ' cabecalhoEmitente resets Linha and totais resets qtdItens.
            If visualizarPdf = True Then
                .ShowDialog()
            End If
            If imprimirPdf = True Then
                PD.Print()
            End If
        End With
        Dialog.Dispose()
        pagina.Dispose()
        PD.Dispose()


    End Sub

    Private Sub Final_Print(sender As Object, e As PrintEventArgs)

    End Sub


    ''' <summary>
    ''' The sections are drawn in this fixed order. When the items fill a page, itens sets
    ''' HasMorePages and the page ends there; the next page starts again at the header and goes on
    ''' from the next item, so the totals, the access key and the QR code come on the last page.
    ''' </summary>
    Private Sub Corpo_PrintPage(sender As Object, e As Printing.PrintPageEventArgs)
        cabecalhoEmitente(e)
        mensagemFixa(e)
        itens(e)
        If e.HasMorePages Then Exit Sub
        totais(e)
        tributos(e)
        consumidor(e)
        emissao(e)
        chaveDeAcesso(e)
        qrCode(e)
    End Sub

    ''' <summary>
    ''' The BeginPrint handler draws nothing. The header is drawn on every page by cabecalhoEmitente
    ''' instead.
    ''' </summary>
    Private Sub Cabecalho_Print(sender As Object, e As Printing.PrintEventArgs)

    End Sub


    ''' <summary>
    ''' Sets Linha back to the top (2, then 15) so each page lays out from the same start. The
    ''' company name is split into a first line of up to 45 characters and a second line of the
    ''' following characters.
    ''' </summary>
    Private Sub cabecalhoEmitente(e As PrintPageEventArgs)
        Linha = 2
        Linha += 13
        e.Graphics.DrawString(Mid(Empresas.Empresa, 1, 45), FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)
        Linha += 11
        e.Graphics.DrawString(Mid(Empresas.Empresa, 46, 90), FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)

        Linha += 13
        ' Masks the 14-digit CNPJ. For example, 12345678000190 is shown as 12.345.678/0001-90.
        Dim CNPJ As New MaskedTextProvider("00\.000\.000/0000-00")
        CNPJ.Set(Empresas.cgc)
        e.Graphics.DrawString("CNPJ: " & CNPJ.ToString & "  IE: " & Empresas.Iestadual, FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)

        Linha += 13
        ' The issuer address from enderecoEmitente is wrapped over two lines of at most 60
        ' characters each. Anything past 120 characters is not drawn.
        e.Graphics.DrawString(Mid(enderecoEmitente, 1, 60), FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)
        Linha += 11
        e.Graphics.DrawString(Mid(enderecoEmitente, 61, 60), FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)

        Linha += 13
        e.Graphics.DrawString("FONE: " + MascaraTelefone(Empresas.Fone), FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)
        Linha += 10
        e.Graphics.DrawString(LinhaContinua, FonteCupomNegrito, Brushes.Black, 5, Linha, CresceDireita)
    End Sub

    Private Sub mensagemFixa(e As PrintPageEventArgs)
        Linha += 13
        e.Graphics.DrawString("DANFE NFC-e - Documento Auxiliar", FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)
        Linha += 11
        e.Graphics.DrawString("da Nota Fiscal Eletrônica para Consumidor Final", FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)
        Linha += 11
        e.Graphics.DrawString("Não permite aproveitamento de crédito de ICMS", FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)
        Linha += 7
        e.Graphics.DrawString(LinhaContinua, FonteCupomNegrito, Brushes.Black, 5, Linha, CresceDireita)
    End Sub

    ''' <summary>
    ''' Draws the column header, then the items that follow the qtdItens already printed. On a
    ''' continuation page this repeats the header row.
    ''' </summary>
    Private Sub itens(e As PrintPageEventArgs)
        Linha += 13
        e.Graphics.DrawString("#|COD|DESC|QTD|UN| VL UN R$|(VLTR R$)*| VL ITEM R$", FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)
        Linha += 6
        e.Graphics.DrawString(LinhaContinua, FonteCupomNegrito, Brushes.Black, 5, Linha, CresceDireita)
        For Each item As Model.ItensNota In ListaItensNota.Skip(qtdItens)
            qtdItens += 1

            Linha += 13
            ' The running number is padded to three digits, so item 7 becomes 007. Code plus
            ' description is cut at 45 characters; when longer, characters 46 to 90 go on a second
            ' line and the rest is dropped.
            e.Graphics.DrawString(qtdItens.ToString.PadLeft(3, "0") & " " & Mid(item.Código & " | " & item.Descrição, 1, 45), FonteNormal, Brushes.Black, 4, Linha, CresceDireita)
            If (item.Código & " | " & item.Descrição).Length > 45 Then
                Linha += 11
                e.Graphics.DrawString(Mid(item.Código & " | " & item.Descrição, 46, 45), FonteNormal, Brushes.Black, 4, Linha, CresceDireita)
            End If
            Linha += 11
            ' Quantity, unit, unit price and item total are formatted with FormatNumber, which
            ' uses the current culture's default decimals, and the line is centred.
            e.Graphics.DrawString(FormatNumber(CStr(CDbl(item.Qtde))).ToString & "   " & item.Un & "     X        " & FormatNumber(CStr(item.Unitário)).ToString & "                " & FormatNumber(CStr(item.Total)).ToString, FonteNormal, Brushes.Black, 145, Linha, Centralizado)
            ' The page ends where a further item and the totals, key and QR code below it (some 530
            ' units) would not fit; qtdItens keeps the count, so the next page goes on from there.
            e.HasMorePages = qtdItens < ListaItensNota.Count AndAlso Linha > e.MarginBounds.Bottom - 530
            If e.HasMorePages Then Exit For
        Next
        ' The closing separator is drawn on every page, including a page that ends in the middle
        ' of the item list.
        Linha += 10
        e.Graphics.DrawString(LinhaContinua, FonteCupomNegrito, Brushes.Black, 5, Linha, CresceDireita)

    End Sub


    ''' <summary>
    ''' Runs only on the last page. By then itens has walked the whole list, so qtdItens equals the
    ''' item count.
    ''' </summary>
    Private Sub totais(e As PrintPageEventArgs)
        Linha += 13
        e.Graphics.DrawString("QTD. TOTAL DE ITENS", FonteCupomGrande, Brushes.Black, 4, Linha, CresceDireita)
        e.Graphics.DrawString(qtdItens.ToString, FonteCupomGrande, Brushes.Black, 280, Linha, CresceEsquerda)

        Linha += 10
        e.Graphics.DrawString("VALOR TOTAL R$", FonteCupomGrandeNegrito, Brushes.Black, 4, Linha, CresceDireita)
        e.Graphics.DrawString(Fatura.TotalNota.ToString, FonteCupomGrandeNegrito, Brushes.Black, 280, Linha, CresceEsquerda)

        Linha += 10
        ' The payment block always shows a single line labelled "Outro" with the invoice total as
        ' the amount paid. ListaDocRecebimentos is not read here.
        e.Graphics.DrawString("FORMA DE PAGAMENTO", FonteCupomGrande, Brushes.Black, 4, Linha, CresceDireita)

        e.Graphics.DrawString("Valor Pago", FonteCupomGrande, Brushes.Black, 280, Linha, CresceEsquerda)

        Linha += 10
        e.Graphics.DrawString("Outro", FonteCupomGrande, Brushes.Black, 4, Linha, CresceDireita)
        e.Graphics.DrawString(Fatura.TotalNota.ToString, FonteCupomGrande, Brushes.Black, 280, Linha, CresceEsquerda)
        ' Resetting qtdItens must come after it is printed above. It lets a later render of the
        ' same document, such as printing after a preview, start again at the first item.
        qtdItens = 0
        Linha += 10
        e.Graphics.DrawString(LinhaContinua, FonteCupomNegrito, Brushes.Black, 5, Linha, CresceDireita)
    End Sub

    Private Sub tributos(e As PrintPageEventArgs)
        Linha += 13
        e.Graphics.DrawString("Informação dos Tributos Totais Incidentes", FonteCupomGrande, Brushes.Black, 4, Linha, CresceDireita)
        ' vTotTrib is shown with two decimals.
        e.Graphics.DrawString(FormatNumber(Fatura.vTotTrib, 2).ToString, FonteCupomGrandeNegrito, Brushes.Black, 280, Linha, CresceEsquerda)

        Linha += 13
        e.Graphics.DrawString("(Lei Federal 12.741 /2012)", FonteCupomGrande, Brushes.Black, 4, Linha, CresceDireita)

        Linha += 10
        e.Graphics.DrawString(LinhaContinua, FonteCupomNegrito, Brushes.Black, 5, Linha, CresceDireita)
    End Sub

    Private Sub consumidor(e As PrintPageEventArgs)
        Linha += 13
        e.Graphics.DrawString("CONSUMIDOR", FonteCupomGrandeNegrito, Brushes.Black, 145, Linha, Centralizado)
        ' A customer with no RazaoSocial is printed as unidentified, and no document number or
        ' address is shown.
        If Cliente.RazaoSocial Is Nothing Then
            Linha += 13
            e.Graphics.DrawString("CONSUMIDOR NÃO IDENTIFICADO", FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)
        Else
            Dim docCliente As MaskedTextProvider
            ' An 11-character document gets the CPF mask; any other length gets the CNPJ mask. For
            ' example, 12345678901 becomes 123.456.789-01.
            If Cliente.CgcCpf.Length = 11 Then
                docCliente = New MaskedTextProvider("000\.000\.000-00")
            Else
                docCliente = New MaskedTextProvider("00\.000\.000/0000-00")
            End If
            docCliente.Set(Cliente.CgcCpf)
            Linha += 13
            ' The label and the masked number are cut together to 45 characters.
            e.Graphics.DrawString(Mid("CNPJ/CPF/ID Estrangeiro - " & docCliente.ToString, 1, 45), FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)
            Linha += 13
            e.Graphics.DrawString(Mid(Cliente.RazaoSocial, 1, 45), FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)
            Linha += 11
            e.Graphics.DrawString(Mid(Cliente.RazaoSocial, 46, 90), FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)
            Linha += 13
            ' The customer address is wrapped into two 45-character lines.
            e.Graphics.DrawString(Mid(enderecoCliente, 1, 45), FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)
            Linha += 11
            e.Graphics.DrawString(Mid(enderecoCliente, 46, 45), FonteCupomGrande, Brushes.Black, 145, Linha, Centralizado)

        End If
        Linha += 10
        e.Graphics.DrawString(LinhaContinua, FonteCupomNegrito, Brushes.Black, 5, Linha, CresceDireita)
    End Sub

    Private Sub emissao(e As PrintPageEventArgs)
        Linha += 13
        ' nNF is left-padded with zeros to 8 digits and serie to 3. For example, 1234 becomes 00001234.
        e.Graphics.DrawString("Número " & (Fatura.ideNfe.nNF).PadLeft(8, "0") & " - Série " & (Fatura.ideNfe.serie).PadLeft(3, "0"), FonteNormal, Brushes.Black, 145, Linha, Centralizado)
        Linha += 13
        ' dhEmi is converted with CDate and printed in the current culture's date and time format.
        ' The same value is reused on the protocol line in qrCode.
        e.Graphics.DrawString("Emissão " & CDate(Fatura.ideNfe.dhEmi).ToString & " - Via Consumidor", FonteNormal, Brushes.Black, 145, Linha, Centralizado)
        Linha += 10
        e.Graphics.DrawString(LinhaContinua, FonteCupomNegrito, Brushes.Black, 5, Linha, CresceDireita)
    End Sub
    Private Sub chaveDeAcesso(e As PrintPageEventArgs)
        Dim chave As String
        Linha += 13
        e.Graphics.DrawString("Consulte pela Chave de Acesso em", FonteNormal, Brushes.Black, 145, Linha, Centralizado)
        Linha += 13
        e.Graphics.DrawString("http://nfce.fazenda.rj.gov.br/consulta", FonteNormal, Brushes.Black, 145, Linha, Centralizado)
        Linha += 13
        e.Graphics.DrawString("CHAVE DE ACESSO", FonteNormal, Brushes.Black, 145, Linha, Centralizado)
        Linha += 13
        ' Splits the access key into eleven blocks of four characters separated by spaces,
        ' covering 44 characters. For example, a key starting 35200112 prints as "3520 0112 ...".
        chave = Mid(Fatura.infNfe.chNFe, 1, 4) & " " & Mid(Fatura.infNfe.chNFe, 5, 4) & " " & Mid(Fatura.infNfe.chNFe, 9, 4) & " " & Mid(Fatura.infNfe.chNFe, 13, 4) & " " & Mid(Fatura.infNfe.chNFe, 17, 4) & " " & Mid(Fatura.infNfe.chNFe, 21, 4) & " " & Mid(Fatura.infNfe.chNFe, 25, 4) & " " & Mid(Fatura.infNfe.chNFe, 29, 4) & " " & Mid(Fatura.infNfe.chNFe, 33, 4) & " " & Mid(Fatura.infNfe.chNFe, 37, 4) & " " & Mid(Fatura.infNfe.chNFe, 41, 4)

        e.Graphics.DrawString(chave, FonteNormal, Brushes.Black, 145, Linha, Centralizado)
        Linha += 10
        e.Graphics.DrawString(LinhaContinua, FonteCupomNegrito, Brushes.Black, 5, Linha, CresceDireita)
    End Sub
    Private Sub qrCode(e As PrintPageEventArgs)
        Linha += 13
        e.Graphics.DrawString("Consulta via leitor de QR Code", FonteCupom, Brushes.Black, 145, Linha, Centralizado)
        Linha += 13
        ' Encodes assinaturaQrCode into a bitmap and draws it scaled to 150 by 150 at x=70, which
        ' centres it on 145. The bitmap is disposed of as soon as it is drawn.
        Dim enc As New QRCodeEncoder
        Dim imagemQrCode As Bitmap = enc.Encode(assinaturaQrCode)

        Linha += 8
        e.Graphics.DrawImage(imagemQrCode, 70, CDec(Linha), 150, 150)
        imagemQrCode.Dispose()

        ' Moves past the 150-unit image plus a 5-unit gap before the protocol line.
        Linha += 155
        e.Graphics.DrawString("Protocolo de Autorização: " & Fatura.infNfe.nProt & " " & CDate(Fatura.ideNfe.dhEmi).ToString, FonteCupom, Brushes.Black, 145, Linha, Centralizado)
        Linha += 13
        e.Graphics.DrawString("Garmevio ", FonteCupom, Brushes.Black, 280, Linha, CresceEsquerda)


    End Sub


    ''' <summary>
    ''' Joins street, number, district, city and the CEP with commas. The CEP is masked as
    ''' 00000-000, so 20040002 becomes 20040-002.
    ''' </summary>
    Private Function enderecoEmitente()
        Dim CEP As New MaskedTextProvider("00000-000")
        CEP.Set(Empresas.endereco.CEP)
        Return (Empresas.endereco.Rua & ", " & Empresas.endereco.Numero & ", " & Empresas.endereco.Bairro & ", " & Empresas.endereco.Cidade & ", " & CEP.ToString)
    End Function
    ''' <summary>
    ''' Builds the customer address the same way as enderecoEmitente, from Cliente.endereco.
    ''' </summary>
    Private Function enderecoCliente()
        Dim CEP As New MaskedTextProvider("00000-000")
        CEP.Set(Cliente.endereco.CEP)
        Return (Cliente.endereco.Rua & ", " & Cliente.endereco.Numero & ", " & Cliente.endereco.Bairro & ", " & Cliente.endereco.Cidade & ", " & CEP.ToString)
    End Function

    ''' <summary>
    ''' Formats a phone string by its length. Eleven characters give (DD)NNNNN-NNNN: for example,
    ''' 21987654321 becomes (21)98765-4321. Ten or more give (DD)NNNN-NNNN from the first ten
    ''' characters: 2133334444 becomes (21)3333-4444. Eight give NNNN-NNNN, and any other length
    ''' comes back unchanged.
    ''' </summary>
    Function MascaraTelefone(tel As String)
        If Len(tel) = 11 Then
            tel = "(" & Mid(tel, 1, 2) & ")" & Mid(tel, 3, 5) & "-" & Mid(tel, 8, 4)
        ElseIf Len(tel) >= 10 Then
            tel = "(" & Mid(tel, 1, 2) & ")" & Mid(tel, 3, 4) & "-" & Mid(tel, 7, 4)
        End If

        ' This check sees the value after the first block. A formatted number is already 13 or 14
        ' characters long, so only a raw 8-character number reaches this branch.
        If Len(tel) = 8 Then
            tel = Mid(tel, 1, 4) & "-" & Mid(tel, 5, 4)
        End If
        Return tel
    End Function


End Class
