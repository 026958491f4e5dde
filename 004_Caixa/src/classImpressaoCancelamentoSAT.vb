' Prints the cancellation extract of a SAT electronic fiscal coupon (CF-e) through a print
' preview. ParametrosImpressao stores the order number, the PIPES array, the consumer CPF/CNPJ and
' the key of the cancelled coupon. It then builds a PrintDocument whose BeginPrint handler,
' Cabecalho_Print, loads the company's name, address and registrations before any page is drawn.
' The page handler, chosen by the shared FlagCancel, draws that header, then the cancelled
' coupon's data from its XML file (total, SAT serial, date, key, barcode and QR code), and below
' it a second block for the cancellation. Both page handlers read the fields set by
' ParametrosImpressao and Cabecalho_Print.
Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Xml
Imports Reports

Public Class classImpressaoCancelamentoSAT

    ''' <summary>
    ''' Fields supplied by the caller. Only Corpo_PrintPage reads them, at indexes 7 to 11, so on
    ''' that path the array needs at least twelve elements.
    ''' </summary>
    Dim PIPES As String()
    Dim LinhasPorPagina As Single = 0
    Dim LinhaAtual As Integer = 0
    ''' <summary>
    ''' Alignments are set in New. Centralizado centres a string on its x coordinate, CresceDireita
    ''' starts it at x and grows right, and CresceEsquerda ends it at x.
    ''' </summary>
    Dim Centralizado As New StringFormat(StringFormat.GenericDefault)
    Dim CresceDireita As New StringFormat(StringFormat.GenericDefault)
    Dim CresceEsquerda As New StringFormat(StringFormat.GenericDefault)
    Dim CanetaDaImpressora As New Pen(Color.Black, 1)
    Dim NumPedido As String
    Dim CpfCnpjConsumidor As String
    Dim ChaveCFeCancelar As String

    Dim FonteCupom As Font
    Dim FonteCupomNegrito As Font
    Dim FonteNormalNegrito2 As Font
    Dim FonteCupomTitulo As Font
    Dim FonteCupomTituloNegrito As Font
    Dim FonteCupomGrande As Font
    Dim FonteCupomGrandeNegrito As Font
    Dim FonteRodape As Font
    Dim FonteNormal As Font
    Dim FonteNormalNegrito As Font
    ''' <summary>
    ''' Shared barcode encoder. Each page handler encodes two keys with it, and the last image stays
    ''' in CBarras.
    ''' </summary>
    Public b As New BarcodeLib.Barcode
    Public CBarras As Bitmap
    Public CBarras2 As Bitmap
    Public tipo As BarcodeLib.TYPE = Nothing
    Dim LinhaPontilhada As String = "----------------------------------------------"
    Dim eFantasia As String
    Dim eEndereco As String
    Dim eCNPJ As String
    Dim eIE As String
    ''' <summary>
    ''' Read from the SAT section once, when the object is built. The page handlers turn Nothing or
    ''' an empty value into String.Empty, so the IM line then prints blank.
    ''' </summary>
    Dim eIM As String = Fu_le_Meuini("SAT", "InscricaoMunicipal", 20)

    Public Sub New()
        MyBase.New()
        'Inicializa as Variáveis
        Centralizado.Alignment = StringAlignment.Center
        CresceDireita.Alignment = StringAlignment.Near
        CresceEsquerda.Alignment = StringAlignment.Far
        FonteRodape = New Font("Arial", 5)
        FonteNormal = New Font("Arial", 7)
        FonteNormalNegrito = New System.Drawing.Font("arial", 6.5, FontStyle.Bold)
        FonteNormalNegrito2 = New Font("Courier new", 9, FontStyle.Bold)
        FonteCupom = New System.Drawing.Font("Courier new", 7)
        FonteCupomNegrito = New Font("Courier new", 7, FontStyle.Bold)
        FonteCupomTitulo = New Font("Courier New", 10)
        FonteCupomTituloNegrito = New Font("Courier New", 10, FontStyle.Bold)
        FonteCupomGrande = New Font("Arial Black", 10)
        FonteCupomGrandeNegrito = New Font("Arial Black", 10, FontStyle.Bold)

    End Sub

    ''' <summary>
    ''' The caller passes everything the page needs, and the preview dialog below drives the
    ''' drawing, so this returns only after the dialog is closed.
    ''' </summary>
    Public Sub ParametrosImpressao(_NumPedido As String, _Pipes As String(), _CpfCnpj As String, _ChaveCFeCancelar As String)
        NumPedido = _NumPedido
        PIPES = _Pipes
        CpfCnpjConsumidor = _CpfCnpj
        ChaveCFeCancelar = _ChaveCFeCancelar

        ' Len returns an Integer, which is compared with "11" after conversion. An 11-character
        ' value is masked as a CPF, e.g. 12345678901 becomes 123.456.789-01, and a 14-character
        ' one as a CNPJ, e.g. 12345678000199 becomes 12.345.678/0001-99. Any other length, empty
        ' included, leaves the field empty, so neither the printed line nor the QR code carries a
        ' consumer number.
        If Len(CpfCnpjConsumidor) = "11" Then 'CPF
            CpfCnpjConsumidor = Mid(_CpfCnpj, 1, 3) & "." & Mid(_CpfCnpj, 4, 3) & "." & Mid(_CpfCnpj, 7, 3) & "-" & Mid(_CpfCnpj, 10, 2)
        ElseIf Len(CpfCnpjConsumidor) = "14" Then 'CNPJ
            CpfCnpjConsumidor = Mid(_CpfCnpj, 1, 2) & "." & Mid(_CpfCnpj, 3, 3) & "." & Mid(_CpfCnpj, 6, 3) & "/" & Mid(_CpfCnpj, 9, 4) & "-" & Mid(_CpfCnpj, 12, 2)
        Else
            CpfCnpjConsumidor = ""
        End If

        Dim impr As New PrintDocument
        ' An empty ImpPadraoSAT setting leaves the PrintDocument on the system default printer.
        If Fu_le_Meuini("SAT", "ImpPadraoSAT", 100) <> "" Then
            impr.PrinterSettings.PrinterName = Fu_le_Meuini("SAT", "ImpPadraoSAT", 100)
        End If
        ' BeginPrint fires once per print run before the first PrintPage, so the company fields
        ' are loaded before either page handler draws them.
        AddHandler impr.BeginPrint, AddressOf Me.Cabecalho_Print

        ' FlagCancel equal to "2" selects the reprint layout. It looks for the XML under
        ' Canceladas and fills the cancellation block from the current date and time instead of
        ' PIPES.
        If FlagCancel = "2" Then
            AddHandler impr.PrintPage, AddressOf Me.Corpo_PrintPage_Reimpressão
        Else
            AddHandler impr.PrintPage, AddressOf Me.Corpo_PrintPage
        End If

        Dim Preview As New PrintPreviewDialog
        Dim impr2 As New PrintDocument
        Preview.Document = impr
        Preview.WindowState = FormWindowState.Maximized
        Preview.PrintPreviewControl.Zoom = 2
        Preview.Text = "Cancelamento"

        ' ShowDialog renders the preview by running the print document, which raises BeginPrint
        ' and then PrintPage; printing from the dialog runs both again. No handler sets
        ' HasMorePages, so each run yields exactly one page.
        Preview.ShowDialog()
        Preview.Dispose()
        impr.Dispose()
        impr2.Dispose()


    End Sub

    Public Sub Cabecalho_Print(ByVal sender As Object, _
        ByVal e As System.Drawing.Printing.PrintEventArgs)

        'Conexão com o Banco de Dados da Empresa

        If ConexaoEmpresa.State = Data.ConnectionState.Closed Then
            ' The shared company connection is opened here if needed and is not closed by this
            ' class.
            ConexaoEmpresa.Open()
        End If

        ' A fresh Conexao is created on each print run and closed at the end of this method.
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = Data.ConnectionState.Closed Then
            Conexao.Open()
        End If

        'Conexão com o Banco de Dados da Empresa Origem
        Sql = "select * from empresa where código=?"
        cmd = New OleDbCommand(Sql, ConexaoEmpresa)
        cmd.Parameters.AddWithValue("?", CódigoDaEmpresa)
        ' One parameterised query by company code, read through the shared cmd and MyDR variables.
        MyDR = cmd.ExecuteReader

        ' If no row matches CódigoDaEmpresa, the company fields keep what they held before, which
        ' is Nothing on the first run. Fantasia and IEstadual fall back to empty on DBNull.
        If MyDR.Read Then
            If IsDBNull(MyDR("Fantasia")) Then
                eFantasia = ""
            Else
                eFantasia = MyDR("Fantasia")
            End If
            eCNPJ = (MyDR("cgc"))
            If IsDBNull(MyDR("IEstadual")) Then
                eIE = ""
            Else
                eIE = MyDR("IEstadual")
            End If

            ' Street, number, district and city are joined with single spaces into one line, drawn
            ' from x 15 growing right.
            eEndereco = (MyDR("Endereço") & " " & MyDR("numero") & " " & MyDR("bairro") & " " & MyDR("cidade"))
        End If
        MyDR.Close()
        Conexao.Close()

    End Sub

    ''' <summary>
    ''' Standard layout, drawn at fixed coordinates on one page. The upper half shows the cancelled
    ''' coupon, using ChaveCFeCancelar and its XML under Autorizadas. The lower half shows the
    ''' cancellation, taken from PIPES.
    ''' </summary>
    Public Sub Corpo_PrintPage(ByVal sender As Object, _
             ByVal e As System.Drawing.Printing.PrintPageEventArgs)


        'Imprime o Logotipo da Marca
        If CaminhoLogoMarca <> "" Then
            Dim LogoMarca As Bitmap
            ' FromFile keeps the image file open until the bitmap is disposed, which happens right
            ' after it is drawn.
            LogoMarca = Image.FromFile(CaminhoLogoMarca)
            e.Graphics.DrawImage(LogoMarca, 110, 2, 80, 70)
            LogoMarca.Dispose()
        End If

        'Imprime o Cabeçalho da Empresa
        e.Graphics.DrawString(eFantasia, FonteCupomGrande, Brushes.Black, 145, 65, Centralizado)
        e.Graphics.DrawString(eEndereco, FonteCupomNegrito, Brushes.Black, 15, 85, CresceDireita)
        ' In Visual Basic, comparing a string with Nothing is also true when the string is empty,
        ' so both cases end as String.Empty.
        If eIM = Nothing Then
            eIM = String.Empty
        End If
        e.Graphics.DrawString("CNPJ:" & eCNPJ & ControlChars.NewLine &
                               "IE:" & eIE & ControlChars.NewLine &
                               "IM:" & eIM, FonteCupomNegrito, Brushes.Black, 135, 110, Centralizado)
        e.Graphics.DrawString(LinhaPontilhada, FonteCupomNegrito, Brushes.Black, 5, 150, CresceDireita)
        e.Graphics.DrawString("Extrato No°: " & NumPedido, FonteCupomTituloNegrito, Brushes.Black, 63, 160, CresceDireita)

        'Imrpime o Titulo do Extrato
        e.Graphics.DrawString("CUPOM FISCAL ELETRÔNICO - SAT", FonteCupomTituloNegrito, Brushes.Black, 145, 175, Centralizado)
        e.Graphics.DrawString("CANCELAMENTO", FonteCupomTituloNegrito, Brushes.Black, 145, 188, Centralizado)
        e.Graphics.DrawString(LinhaPontilhada, FonteCupomNegrito, Brushes.Black, 5, 200, CresceDireita)

        e.Graphics.DrawString("DADOS DO CUPOM FISCAL ELETRÔNICO CANCELADO", FonteNormalNegrito, Brushes.Black, 5, 210, CresceDireita)
        e.Graphics.DrawString("CPF/CNPJ do Consumidor: " & CpfCnpjConsumidor, FonteNormal, Brushes.Black, 5, 230, CresceDireita)


        'Imrpimir a chave do Cfe 
        Dim CFeCancelado As String = LocalizarXml(CaixaModulo.PastaSistema & "\SAT\Autorizadas", CaixaModulo.PastaSistema & "\SAT\Autorizadas\" & Format(Today.Month, "#00") & "-" & Today.Year & "\CFe" & ChaveCFeCancelar & ".xml")

        ' The folder from today's month and year (two-digit month, hyphen, year) is tried first,
        ' then the other folders are searched, and Load throws if no file with this key is found.
        Dim xmlSAT As XDocument = XDocument.Load(CFeCancelado)

        Dim eDataEmissao As String = String.Empty
        Dim eHoraEmissao As String = String.Empty
        Dim eSignature As String = String.Empty

        ' If the XML holds several ide elements, the last one wins. With none, the date, time and
        ' signature stay empty and print blank.
        For Each infCFe As XElement In xmlSAT.Descendants("ide")
            eDataEmissao = infCFe.Elements("dEmi").Value
            eHoraEmissao = infCFe.Elements("hEmi").Value
            eSignature = infCFe.Elements("assinaturaQRCODE").Value
        Next

        'Imprime o Valor do Cupom Cancelado
        Dim eValorTotalItens As String = String.Empty
        For Each infCFe As XElement In xmlSAT.Descendants("total")
            ' The XML total uses a dot as decimal separator and is shown with a comma, e.g. 12.50
            ' becomes 12,50. That comma form also goes into the QR code.
            eValorTotalItens = Replace(infCFe.Elements("vCFe").Value, ".", ",")
        Next

        ' The TOTAL line sits between the consumer line at 230 and the SAT serial at 270.
        e.Graphics.DrawString("TOTAL R$ " & eValorTotalItens, FonteNormalNegrito, Brushes.Black, 5, 242, CresceDireita)

        'Imrpimir o número de serie do SAT
        Dim SEGmascat As String

        ' The serial setting is read three times, and its first nine characters are grouped in
        ' threes, e.g. 123456789 becomes 123.456.789. A shorter value leaves the trailing groups
        ' empty but keeps the dots.
        SEGmascat = Mid(Fu_le_Meuini("SAT", "SerialSAT", 10), 1, 3) & "." & Mid(Fu_le_Meuini("SAT", "SerialSAT", 10), 4, 3) & "." & Mid(Fu_le_Meuini("SAT", "SerialSAT", 10), 7, 3)

        e.Graphics.DrawString("SAT No. ", FonteNormal, Brushes.Black, 112, 270, Centralizado)
        e.Graphics.DrawString(SEGmascat, FonteNormalNegrito, Brushes.Black, 165, 270, Centralizado)

        'Imprimir data e hora de emissão do cfe e o número de serial do SAT
        Dim dataDEmissão As String = Mid(eDataEmissao, 7, 2) & "/" & Mid(eDataEmissao, 5, 2) & "/" & Mid(eDataEmissao, 1, 4)
        ' An eight-character date is rearranged from positions 7-8, 5-6 and 1-4 into
        ' day/month/year. A six-character time is split in pairs, e.g. 143005 becomes 14:30:05.
        Dim HoraDEmissão As String = Mid(eHoraEmissao, 1, 2) & ":" & Mid(eHoraEmissao, 3, 2) & ":" & Mid(eHoraEmissao, 5, 2)
        e.Graphics.DrawString(dataDEmissão & " - " & HoraDEmissão, FonteNormal, Brushes.Black, 142, 280, Centralizado)

        'Imrpimir a chave do Cfe 
        Dim ChaveCfeCancelada As String = Mid(ChaveCFeCancelar, 1, 4) & " " & Mid(ChaveCFeCancelar, 5, 4) & " " & Mid(ChaveCFeCancelar, 9, 4) & " " &
                                         Mid(ChaveCFeCancelar, 13, 4) & " " & Mid(ChaveCFeCancelar, 17, 4) & " " & Mid(ChaveCFeCancelar, 21, 4) & " " &
                                         Mid(ChaveCFeCancelar, 25, 4) & " " & Mid(ChaveCFeCancelar, 29, 4) & " " & Mid(ChaveCFeCancelar, 33, 4) & " " &
                                         Mid(ChaveCFeCancelar, 37, 4) & " " & Mid(ChaveCFeCancelar, 41, 4)
        ' The key is printed as eleven groups of four characters separated by spaces, covering 44
        ' characters. A shorter key leaves empty groups at the end.
        e.Graphics.DrawString(ChaveCfeCancelada, FonteNormal, Brushes.Black, 142, 300, Centralizado)

        'Código de Barras da Chave Cfe 
        tipo = BarcodeLib.TYPE.CODE128C
        ' Spaces are removed again so the barcode and the QR code carry the plain key. Code 128
        ' set C encodes digits in pairs, so the key is expected to be all digits.
        ChaveCfeCancelada = Replace(ChaveCfeCancelada, " ", "")
        CBarras = b.Encode(tipo, ChaveCfeCancelada, Color.Black, Color.White)
        ' The barcode is stretched to 290 by 40 and starts at x -2, slightly past the left margin.
        e.Graphics.DrawImage(CBarras, -2, 315, 290, 40)

        'Qr_code
        Dim QrCode As New MessagingToolkit.QRCode.Codec.QRCodeEncoder
        Dim imgQRCode As System.Drawing.Bitmap

        If CpfCnpjConsumidor <> "" Then
            ' This strips the dots, slash and dash added by the mask so the QR gets the bare number. The
            ' change is made on the field itself.
            CpfCnpjConsumidor = Replace(CpfCnpjConsumidor, ".", "").Replace("-", "").Replace("/", "")
        End If

        ' The QR payload for the cancelled coupon has five pipe-separated parts: key, date and
        ' time joined without a separator, comma-formatted total, bare consumer number, and the
        ' assinaturaQRCODE value.
        imgQRCode = QrCode.Encode(ChaveCfeCancelada & "|" &
                                  eDataEmissao & eHoraEmissao & "|" &
                                  eValorTotalItens & "|" &
                                  CpfCnpjConsumidor & "|" &
                                  eSignature)

        e.Graphics.DrawImage(imgQRCode, 70, 380, 150, 150)

        'IMPRESSÃO DO CANCELAMENTO *************************************
        e.Graphics.DrawString(LinhaPontilhada, FonteCupomNegrito, Brushes.Black, 5, 550, CresceDireita)

        e.Graphics.DrawString("DADOS DO CUPOM FISCAL ELETRÔNICO DE CANCELAMENTO", FonteNormalNegrito, Brushes.Black, 4, 562, CresceDireita)

        e.Graphics.DrawString("SAT No. ", FonteNormal, Brushes.Black, 112, 590, Centralizado)
        e.Graphics.DrawString(SEGmascat, FonteNormalNegrito, Brushes.Black, 165, 590, Centralizado)

        ' PIPES(7) is read as a 14-character timestamp, with the first eight characters as the
        ' date and the next six as the time. Both are reformatted the same way as the coupon's
        ' date and time above.
        eDataEmissao = Mid(PIPES(7), 1, 8)
        eHoraEmissao = Mid(PIPES(7), 9, 6)
        dataDEmissão = Mid(eDataEmissao, 7, 2) & "/" & Mid(eDataEmissao, 5, 2) & "/" & Mid(eDataEmissao, 1, 4)
        HoraDEmissão = Mid(eHoraEmissao, 1, 2) & ":" & Mid(eHoraEmissao, 3, 2) & ":" & Mid(eHoraEmissao, 5, 2)
        e.Graphics.DrawString(dataDEmissão & " - " & HoraDEmissão, FonteNormal, Brushes.Black, 142, 600, Centralizado)

        'Chave
        Dim ChaveNota As String = PIPES(8)
        ' The cancellation QR below is built from PIPES(8), PIPES(7), PIPES(9), PIPES(10) and
        ' PIPES(11), in that order and joined by pipes, so PIPES(7) goes in whole.
        Dim CNPJ As String = PIPES(7)
        Dim CPF As String = PIPES(9)
        Dim TotalVemda As String = PIPES(10)
        Dim Signature As String = PIPES(11)

        ' Same grouping as the cancelled key: spaces for the printed line, removed again below
        ' before encoding.
        ChaveNota = Mid(ChaveNota, 1, 4) & " " &
                    Mid(ChaveNota, 5, 4) & " " &
                    Mid(ChaveNota, 9, 4) & " " &
                    Mid(ChaveNota, 13, 4) & " " &
                    Mid(ChaveNota, 17, 4) & " " &
                    Mid(ChaveNota, 21, 4) & " " &
                    Mid(ChaveNota, 25, 4) & " " &
                    Mid(ChaveNota, 29, 4) & " " &
                    Mid(ChaveNota, 33, 4) & " " &
                    Mid(ChaveNota, 37, 4) & " " &
                    Mid(ChaveNota, 41, 4)
        e.Graphics.DrawString(ChaveNota, FonteNormal, Brushes.Black, 142, 620, Centralizado)
        'Código de Barras da Chave Cfe 
        tipo = BarcodeLib.TYPE.CODE128C
        ChaveNota = Replace(ChaveNota, " ", "")
        ' CBarras is overwritten by this second barcode, which is drawn 320 units below the first.
        CBarras = b.Encode(tipo, ChaveNota, Color.Black, Color.White)
        e.Graphics.DrawImage(CBarras, -2, 635, 290, 40)

        'Qr_code
        imgQRCode = QrCode.Encode(ChaveNota & "|" &
                                  CNPJ & "|" &
                                  CPF & "|" &
                                  TotalVemda & "|" &
                                  Signature)
        ' Both QR codes come from the same encoder and are drawn 150 by 150 at x 70, 320 units
        ' apart vertically.
        e.Graphics.DrawImage(imgQRCode, 70, 700, 150, 150)

    End Sub
    ''' <summary>
    ''' Reprint layout. The upper half matches Corpo_PrintPage except that the consumer CPF/CNPJ
    ''' line is not drawn and the XML is looked up under Canceladas. The lower half does not use
    ''' PIPES.
    ''' </summary>
    Public Sub Corpo_PrintPage_Reimpressão(ByVal sender As Object, _
            ByVal e As System.Drawing.Printing.PrintPageEventArgs)


        'Imprime o Logotipo da Marca
        If CaminhoLogoMarca <> "" Then
            Dim LogoMarca As Bitmap
            LogoMarca = Image.FromFile(CaminhoLogoMarca)
            e.Graphics.DrawImage(LogoMarca, 110, 2, 80, 70)
            LogoMarca.Dispose()
        End If

        'Imprime o Cabeçalho da Empresa
        e.Graphics.DrawString(eFantasia, FonteCupomGrande, Brushes.Black, 145, 65, Centralizado)
        e.Graphics.DrawString(eEndereco, FonteCupomNegrito, Brushes.Black, 15, 85, CresceDireita)
        If eIM = Nothing Then
            eIM = String.Empty
        End If
        e.Graphics.DrawString("CNPJ:" & eCNPJ & ControlChars.NewLine &
                               "IE:" & eIE & ControlChars.NewLine &
                               "IM:" & eIM, FonteCupomNegrito, Brushes.Black, 135, 110, Centralizado)
        e.Graphics.DrawString(LinhaPontilhada, FonteCupomNegrito, Brushes.Black, 5, 150, CresceDireita)
        e.Graphics.DrawString("Extrato No°: " & NumPedido, FonteCupomTituloNegrito, Brushes.Black, 63, 160, CresceDireita)

        'Imrpime o Titulo do Extrato
        e.Graphics.DrawString("CUPOM FISCAL ELETRÔNICO - SAT", FonteCupomTituloNegrito, Brushes.Black, 145, 175, Centralizado)
        e.Graphics.DrawString("CANCELAMENTO", FonteCupomTituloNegrito, Brushes.Black, 145, 188, Centralizado)
        e.Graphics.DrawString(LinhaPontilhada, FonteCupomNegrito, Brushes.Black, 5, 200, CresceDireita)

        e.Graphics.DrawString("DADOS DO CUPOM FISCAL ELETRÔNICO CANCELADO", FonteNormalNegrito, Brushes.Black, 5, 210, CresceDireita)


        'Imrpimir a chave do Cfe 
        Dim CFeCancelado As String = LocalizarXml(CaixaModulo.PastaSistema & "\SAT\Canceladas", CaixaModulo.PastaSistema & "\SAT\Canceladas\" & Format(Today.Month, "#00") & "-" & Today.Year & "\CFe" & ChaveCFeCancelar & ".xml")

        ' Load throws if neither the current month folder nor any folder under Canceladas holds
        ' the file.
        Dim xmlSAT As XDocument = XDocument.Load(CFeCancelado)

        Dim eDataEmissao As String = String.Empty
        Dim eHoraEmissao As String = String.Empty
        Dim eSignature As String = String.Empty

        For Each infCFe As XElement In xmlSAT.Descendants("ide")
            eDataEmissao = infCFe.Elements("dEmi").Value
            eHoraEmissao = infCFe.Elements("hEmi").Value
            eSignature = infCFe.Elements("assinaturaQRCODE").Value
        Next

        'Imprime o Valor do Cupom Cancelado
        Dim eValorTotalItens As String = String.Empty
        For Each infCFe As XElement In xmlSAT.Descendants("total")
            eValorTotalItens = Replace(infCFe.Elements("vCFe").Value, ".", ",")
        Next

        e.Graphics.DrawString("TOTAL R$ " & eValorTotalItens, FonteNormalNegrito, Brushes.Black, 5, 242, CresceDireita)

        'Imrpimir o número de serie do SAT
        Dim SEGmascat As String

        ' Same nine-character serial grouping as in Corpo_PrintPage.
        SEGmascat = Mid(Fu_le_Meuini("SAT", "SerialSAT", 10), 1, 3) & "." & Mid(Fu_le_Meuini("SAT", "SerialSAT", 10), 4, 3) & "." & Mid(Fu_le_Meuini("SAT", "SerialSAT", 10), 7, 3)

        e.Graphics.DrawString("SAT No. ", FonteNormal, Brushes.Black, 112, 270, Centralizado)
        e.Graphics.DrawString(SEGmascat, FonteNormalNegrito, Brushes.Black, 165, 270, Centralizado)

        'Imprimir data e hora de emissão do cfe e o número de serial do SAT
        Dim dataDEmissão As String = Mid(eDataEmissao, 7, 2) & "/" & Mid(eDataEmissao, 5, 2) & "/" & Mid(eDataEmissao, 1, 4)
        Dim HoraDEmissão As String = Mid(eHoraEmissao, 1, 2) & ":" & Mid(eHoraEmissao, 3, 2) & ":" & Mid(eHoraEmissao, 5, 2)
        e.Graphics.DrawString(dataDEmissão & " - " & HoraDEmissão, FonteNormal, Brushes.Black, 142, 280, Centralizado)

        'Imrpimir a chave do Cfe 
        Dim ChaveCfeCancelada As String = Mid(ChaveCFeCancelar, 1, 4) & " " & Mid(ChaveCFeCancelar, 5, 4) & " " & Mid(ChaveCFeCancelar, 9, 4) & " " &
                                         Mid(ChaveCFeCancelar, 13, 4) & " " & Mid(ChaveCFeCancelar, 17, 4) & " " & Mid(ChaveCFeCancelar, 21, 4) & " " &
                                         Mid(ChaveCFeCancelar, 25, 4) & " " & Mid(ChaveCFeCancelar, 29, 4) & " " & Mid(ChaveCFeCancelar, 33, 4) & " " &
                                         Mid(ChaveCFeCancelar, 37, 4) & " " & Mid(ChaveCFeCancelar, 41, 4)
        e.Graphics.DrawString(ChaveCfeCancelada, FonteNormal, Brushes.Black, 142, 300, Centralizado)

        'Código de Barras da Chave Cfe 
        tipo = BarcodeLib.TYPE.CODE128C
        ChaveCfeCancelada = Replace(ChaveCfeCancelada, " ", "")
        CBarras = b.Encode(tipo, ChaveCfeCancelada, Color.Black, Color.White)
        e.Graphics.DrawImage(CBarras, -2, 315, 290, 40)

        'Qr_code
        Dim QrCode As New MessagingToolkit.QRCode.Codec.QRCodeEncoder
        Dim imgQRCode As System.Drawing.Bitmap

        ' As in the standard layout, the mask is stripped on the field itself before it goes into
        ' the QR payload.
        If CpfCnpjConsumidor <> "" Then
            CpfCnpjConsumidor = Replace(CpfCnpjConsumidor, ".", "").Replace("-", "").Replace("/", "")
        End If

        imgQRCode = QrCode.Encode(ChaveCfeCancelada & "|" &
                                  eDataEmissao & eHoraEmissao & "|" &
                                  eValorTotalItens & "|" &
                                  CpfCnpjConsumidor & "|" &
                                  eSignature)

        e.Graphics.DrawImage(imgQRCode, 70, 380, 150, 150)

        'IMPRESSÃO DO CANCELAMENTO *************************************
        e.Graphics.DrawString(LinhaPontilhada, FonteCupomNegrito, Brushes.Black, 5, 550, CresceDireita)

        e.Graphics.DrawString("DADOS DO CUPOM FISCAL ELETRÔNICO DE CANCELAMENTO", FonteNormalNegrito, Brushes.Black, 4, 562, CresceDireita)

        e.Graphics.DrawString("SAT No. ", FonteNormal, Brushes.Black, 112, 590, Centralizado)
        e.Graphics.DrawString(SEGmascat, FonteNormalNegrito, Brushes.Black, 165, 590, Centralizado)

        ' Today and TimeOfDay become strings in the current culture's formats, so this block shows
        ' when the reprint was made.
        eDataEmissao = Today
        eHoraEmissao = TimeOfDay
        dataDEmissão = Today
        HoraDEmissão = TimeOfDay
        e.Graphics.DrawString(dataDEmissão & " - " & HoraDEmissão, FonteNormal, Brushes.Black, 142, 600, Centralizado)

        'Chave
        Dim ChaveNota As String = ChaveCFeCancelar
        Dim CNPJ As String = TimeOfDay
        Dim CPF As String = eValorTotalItens
        Dim TotalVemda As String = ""
        Dim Signature As String = eSignature

        ' ChaveNota holds the same key as the upper block here, so the grouped line, barcode and
        ' key part of the QR repeat the cancelled coupon's key.
        ChaveNota = Mid(ChaveNota, 1, 4) & " " &
                    Mid(ChaveNota, 5, 4) & " " &
                    Mid(ChaveNota, 9, 4) & " " &
                    Mid(ChaveNota, 13, 4) & " " &
                    Mid(ChaveNota, 17, 4) & " " &
                    Mid(ChaveNota, 21, 4) & " " &
                    Mid(ChaveNota, 25, 4) & " " &
                    Mid(ChaveNota, 29, 4) & " " &
                    Mid(ChaveNota, 33, 4) & " " &
                    Mid(ChaveNota, 37, 4) & " " &
                    Mid(ChaveNota, 41, 4)
        e.Graphics.DrawString(ChaveNota, FonteNormal, Brushes.Black, 142, 620, Centralizado)
        'Código de Barras da Chave Cfe 
        tipo = BarcodeLib.TYPE.CODE128C
        ChaveNota = Replace(ChaveNota, " ", "")
        CBarras = b.Encode(tipo, ChaveNota, Color.Black, Color.White)
        e.Graphics.DrawImage(CBarras, -2, 635, 290, 40)

        'Qr_code
        imgQRCode = QrCode.Encode(ChaveNota & "|" &
                                  CNPJ & "|" &
                                  CPF & "|" &
                                  TotalVemda & "|" &
                                  Signature)
        e.Graphics.DrawImage(imgQRCode, 70, 700, 150, 150)

    End Sub

    ''' <summary>
    ''' Returns the expected path when that file exists. Otherwise it searches Pasta and all its
    ''' subfolders for the same file name and returns the first match; GetFiles does not guarantee
    ''' the order of matches. With no match, the expected path comes back unchanged, so the caller's
    ''' XDocument.Load raises a file-not-found error. GetFiles itself throws if Pasta does not
    ''' exist.
    ''' </summary>
    Private Function LocalizarXml(Pasta As String, Caminho As String) As String
        If IO.File.Exists(Caminho) Then Return Caminho
        Dim Achados As String() = IO.Directory.GetFiles(Pasta, IO.Path.GetFileName(Caminho), IO.SearchOption.AllDirectories)
        If Achados.Length > 0 Then Return Achados(0)
        Return Caminho
    End Function

End Class
