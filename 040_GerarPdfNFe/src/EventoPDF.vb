' Builds a one-page PDF for an electronic invoice event, either a correction letter or a
' cancellation, from the request (evento) and the authority's reply (retEvento). gerarPDF is the
' single entry point: it creates the report, page, pens and fonts that every drawing method reads,
' so it must run before any of them. It then draws the header, invoice block and event grid, adds
' the event-specific section, saves the file, and can open or print it. The sections share the
' error flag ws_erro, which cabecalho and logoEvento set to 1 on failure so that the later
' sections are skipped.
Imports System.Xml.Serialization
Imports System.IO
Imports BarcodeLib
Imports MessagingToolkit.QRCode.Codec
Imports System.Drawing.Imaging
Imports Root.Reports

Public Class EventoPDF

    ''' <summary>
    ''' The request side of the event; it supplies the access key, event description, date/time,
    ''' version and the correction or justification text.
    ''' </summary>
    Private evento As Evento
    ''' <summary>
    ''' The reply side of the event; its status gates the whole output, and it supplies the status,
    ''' protocol, sequence and file name key.
    ''' </summary>
    Private retEvento As RetEvento

    Public Sub New(evento As Evento, retEvento As RetEvento)
        Me.evento = evento
        Me.retEvento = retEvento
    End Sub
    ''' <summary>
    ''' No PDF is made unless retEvento exists and its status is exactly the string "135". With a
    ''' Nothing retEvento, the ?. operators make the message read " : " instead of throwing. The
    ''' file name is the configured folder plus the trimmed reply key plus "-procEventoNFe.pdf".
    ''' </summary>
    Public Sub gerarPDF(ByVal visualizarPdf As Boolean, ByVal imprimirPdf As Boolean, ByVal nomeImpressora As String)
        If retEvento Is Nothing OrElse retEvento.status <> "135" Then
            MsgBox(retEvento?.status & " : " & retEvento?.motivo)
        Else
            ' Report, page, fonts and pens are assigned here and then read by every private
            ' drawing method, so those methods only work after this setup.
            report = New Report(New PdfFormatter)

            TipoFonte = New FontDef(report, FontDef.StandardFont.TimesRoman)

            LinhaPreta = New PenPropMM(report, 0.2, Color.Black)
            LinhaAzulEscuro = New PenPropMM(report, 0.2, Color.DarkBlue)

            FonteMenor = New FontPropMM(TipoFonte, 1.5)
            FonteMédiaPequena = New FontPropMM(TipoFonte, 1.7)
            FonteMédia = New FontPropMM(TipoFonte, 2.1)
            FonteGrande = New FontPropMM(TipoFonte, 2.5)

            page = New Page(report)

            ' ws_erro is checked before each of the three common sections, and once it is 1 the
            ' rest are skipped. This class only ever sets it to 1, never back to 0. The
            ' event-specific sections further down run whatever its value.
            If ws_erro = 1 Then

            Else
                cabecalho(page)
            End If

            If ws_erro = 1 Then

            Else
                notafiscal(page)
            End If

            If ws_erro = 1 Then

            Else
                eventoNFe(page)
            End If

            ' The description must match these exact strings. Any other value still produces a
            ' file, but with only the common sections.
            If evento.descEvento = "Carta de Correcao" Then
                condicoesDeUso(page)
                correcao(page)
            ElseIf evento.descEvento = "Cancelamento" Then
                justificativa(page)
            End If


            ' The configured folder is joined directly to the key, so the setting must already end
            ' with a path separator.
            report.Save(Fu_le_Meuini("Danfe", "caminhoPdfEvento", 500) & Trim(retEvento.chNFe) & "-procEventoNFe.pdf")

            If visualizarPdf = True Then
                ' Opens the saved file with the program associated with PDFs.
                System.Diagnostics.Process.Start(Fu_le_Meuini("Danfe", "caminhoPdfEvento", 500) & Trim(retEvento.chNFe) & "-procEventoNFe.pdf")
            End If

            If imprimirPdf = True Then
                If Trim(nomeImpressora) <> "" Then
                    ' Passes three space-separated arguments to Imprimir.jar: the full path, the
                    ' bare file name and the printer name. Shell returns without waiting for the
                    ' print to finish.
                    Shell("java -jar " & App_Path() & "\Imprimir.jar " & Fu_le_Meuini("Danfe", "caminhoPdfEvento", 500) & Trim(retEvento.chNFe) & "-procEventoNFe.pdf " & Trim(retEvento.chNFe) & "-procEventoNFe.pdf " & nomeImpressora)
                Else
                    MsgBox("Impressora para impressão não definida!", vbInformation, "Erro ao imprimir")
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Prints the correction text in a box from y 146 to 291 mm, 92 characters per row. Each Mid
    ''' starts 92 characters after the one before (1, 93, 185, ...), and Mid past the end yields an
    ''' empty string. A 150-character text fills row one with characters 1–92 and row two with
    ''' 93–150, leaving the rest blank. The 19 calls cover at most 1748 characters.
    ''' </summary>
    Private Sub correcao(page As Root.Reports.Page)
        page.AddLT_MM(9, 141, New RepString(FonteGrande, "CORREÇÃO"))

        page.AddLT_MM(9, 146, New RepLineMM(LinhaPreta, 0, 145))
        page.AddLT_MM(201, 146, New RepLineMM(LinhaPreta, 0, 145))
        page.AddLT_MM(9, 146, New RepLineMM(LinhaPreta, 192, 0))
        page.AddLT_MM(9, 291, New RepLineMM(LinhaPreta, 192, 0))

        page.AddLT_MM(10, 149, New RepString(FonteMédia, Mid(evento.xCorrecao, 1, 92)))
        page.AddLT_MM(10, 153, New RepString(FonteMédia, Mid(evento.xCorrecao, 93, 92)))
        page.AddLT_MM(10, 157, New RepString(FonteMédia, Mid(evento.xCorrecao, 185, 92)))
        page.AddLT_MM(10, 161, New RepString(FonteMédia, Mid(evento.xCorrecao, 277, 92)))
        page.AddLT_MM(10, 165, New RepString(FonteMédia, Mid(evento.xCorrecao, 369, 92)))
        page.AddLT_MM(10, 169, New RepString(FonteMédia, Mid(evento.xCorrecao, 461, 92)))
        page.AddLT_MM(10, 173, New RepString(FonteMédia, Mid(evento.xCorrecao, 553, 92)))
        page.AddLT_MM(10, 177, New RepString(FonteMédia, Mid(evento.xCorrecao, 645, 92)))
        page.AddLT_MM(10, 181, New RepString(FonteMédia, Mid(evento.xCorrecao, 737, 92)))
        page.AddLT_MM(10, 185, New RepString(FonteMédia, Mid(evento.xCorrecao, 829, 92)))
        page.AddLT_MM(10, 189, New RepString(FonteMédia, Mid(evento.xCorrecao, 921, 92)))
        page.AddLT_MM(10, 193, New RepString(FonteMédia, Mid(evento.xCorrecao, 1013, 92)))
        page.AddLT_MM(10, 197, New RepString(FonteMédia, Mid(evento.xCorrecao, 1105, 92)))
        page.AddLT_MM(10, 201, New RepString(FonteMédia, Mid(evento.xCorrecao, 1197, 92)))
        page.AddLT_MM(10, 205, New RepString(FonteMédia, Mid(evento.xCorrecao, 1289, 92)))
        page.AddLT_MM(10, 209, New RepString(FonteMédia, Mid(evento.xCorrecao, 1381, 92)))
        page.AddLT_MM(10, 303, New RepString(FonteMédia, Mid(evento.xCorrecao, 1473, 92)))
        page.AddLT_MM(10, 307, New RepString(FonteMédia, Mid(evento.xCorrecao, 1565, 92)))
        page.AddLT_MM(10, 401, New RepString(FonteMédia, Mid(evento.xCorrecao, 1657, 92)))
    End Sub

    ''' <summary>
    ''' Fixed legal text for correction letters, in a box from y 102 to 137 mm, one line every 4 mm.
    ''' </summary>
    Private Sub condicoesDeUso(page As Root.Reports.Page)
        page.AddLT_MM(9, 97, New RepString(FonteGrande, "CONDIÇÕES DE USO"))

        page.AddLT_MM(9, 102, New RepLineMM(LinhaPreta, 0, 35))
        page.AddLT_MM(201, 102, New RepLineMM(LinhaPreta, 0, 35))
        page.AddLT_MM(9, 102, New RepLineMM(LinhaPreta, 192, 0))
        page.AddLT_MM(9, 137, New RepLineMM(LinhaPreta, 192, 0))

        page.AddLT_MM(10, 105, New RepString(FonteMédia, "A Carta de Correcao e disciplinada pelo paragrafo 1o-A do art. 7o do Convenio S/N, de 15 de dezembro de 1970 e pode ser utilizada para"))
        page.AddLT_MM(10, 109, New RepString(FonteMédia, "regularizacao de erro ocorrido na emissao de documento fiscal, desde que o erro nao esteja relacionado com:"))
        page.AddLT_MM(10, 113, New RepString(FonteMédia, "I - as variaveis que determinam o valor do imposto tais como: base de calculo, aliquota, diferenca de preco, quantidade, valor da operacao ou da"))
        page.AddLT_MM(10, 117, New RepString(FonteMédia, "prestacao;"))
        page.AddLT_MM(10, 121, New RepString(FonteMédia, "II - a correcao de dados cadastrais que implique mudanca do remetente ou do destinatario;"))
        page.AddLT_MM(10, 125, New RepString(FonteMédia, "III - a data de emissao ou de saida."))

    End Sub

    ''' <summary>
    ''' Uses the same 92-character slicing as correcao, starting at y 97 mm, 4 mm apart, for up to
    ''' 1748 characters. The box has only sides and a bottom line; the text starts just under the
    ''' event grid, which ends at y 91.
    ''' </summary>
    Private Sub justificativa(page As Root.Reports.Page)
        page.AddLT_MM(9, 70, New RepLineMM(LinhaPreta, 0, 220))
        page.AddLT_MM(201, 70, New RepLineMM(LinhaPreta, 0, 220))
        page.AddLT_MM(9, 290, New RepLineMM(LinhaPreta, 192, 0))
        page.AddLT_MM(10, 93, New RepString(FonteMenor, "JUSTIFICATIVA"))
        page.AddLT_MM(10, 97, New RepString(FonteMédia, Mid(evento.xJust, 1, 92)))
        page.AddLT_MM(10, 101, New RepString(FonteMédia, Mid(evento.xJust, 93, 92)))
        page.AddLT_MM(10, 105, New RepString(FonteMédia, Mid(evento.xJust, 185, 92)))
        page.AddLT_MM(10, 109, New RepString(FonteMédia, Mid(evento.xJust, 277, 92)))
        page.AddLT_MM(10, 113, New RepString(FonteMédia, Mid(evento.xJust, 369, 92)))
        page.AddLT_MM(10, 117, New RepString(FonteMédia, Mid(evento.xJust, 461, 92)))
        page.AddLT_MM(10, 121, New RepString(FonteMédia, Mid(evento.xJust, 553, 92)))
        page.AddLT_MM(10, 125, New RepString(FonteMédia, Mid(evento.xJust, 645, 92)))
        page.AddLT_MM(10, 129, New RepString(FonteMédia, Mid(evento.xJust, 737, 92)))
        page.AddLT_MM(10, 133, New RepString(FonteMédia, Mid(evento.xJust, 829, 92)))
        page.AddLT_MM(10, 137, New RepString(FonteMédia, Mid(evento.xJust, 921, 92)))
        page.AddLT_MM(10, 141, New RepString(FonteMédia, Mid(evento.xJust, 1013, 92)))
        page.AddLT_MM(10, 145, New RepString(FonteMédia, Mid(evento.xJust, 1105, 92)))
        page.AddLT_MM(10, 149, New RepString(FonteMédia, Mid(evento.xJust, 1197, 92)))
        page.AddLT_MM(10, 153, New RepString(FonteMédia, Mid(evento.xJust, 1289, 92)))
        page.AddLT_MM(10, 157, New RepString(FonteMédia, Mid(evento.xJust, 1381, 92)))
        page.AddLT_MM(10, 161, New RepString(FonteMédia, Mid(evento.xJust, 1473, 92)))
        page.AddLT_MM(10, 165, New RepString(FonteMédia, Mid(evento.xJust, 1565, 92)))
        page.AddLT_MM(10, 169, New RepString(FonteMédia, Mid(evento.xJust, 1657, 92)))
    End Sub

    ''' <summary>
    ''' Draws a three-row grid between x 9 and 201 mm (y 67–75, 75–83, 83–91), with a title above it
    ''' at y 62. The outer verticals at 9 and 201 are 24 mm tall, spanning all three rows. The inner
    ''' verticals are 8 mm each and split single rows.
    ''' </summary>
    Private Sub eventoNFe(page As Root.Reports.Page)
        If evento.descEvento = "Carta de Correcao" Then
            page.AddLT_MM(9, 62, New RepString(FonteGrande, "CARTA DE CORREÇÃO ELETRÔNICA"))
        ElseIf evento.descEvento = "Cancelamento" Then
            page.AddLT_MM(9, 62, New RepString(FonteGrande, "CANCELAMENTO DE NF-E"))
        End If

        page.AddLT_MM(9, 67, New RepLineMM(LinhaPreta, 192, 0))
        page.AddLT_MM(9, 75, New RepLineMM(LinhaPreta, 192, 0))

        page.AddLT_MM(9, 67, New RepLineMM(LinhaPreta, 0, 24))

        page.AddLT_MM(35, 67, New RepLineMM(LinhaPreta, 0, 8))
        page.AddLT_MM(10, 68, New RepString(FonteMenor, "ORGAO"))
        page.AddLT_MM(10, 72, New RepString(FonteMédia, retEvento.cOrgao))

        page.AddLT_MM(150, 67, New RepLineMM(LinhaPreta, 0, 8))
        page.AddLT_MM(36, 68, New RepString(FonteMenor, "AMBIENTE"))
        ' A tpAmb other than 1 or 2 leaves the field blank.
        If retEvento.tpAmb = 1 Then
            page.AddLT_MM(36, 72, New RepString(FonteMédia, "PRODUÇÃO"))
        ElseIf retEvento.tpAmb = 2 Then
            page.AddLT_MM(36, 72, New RepString(FonteMédia, "HOMOLOGAÇÃO"))
        End If

        page.AddLT_MM(152, 68, New RepString(FonteMenor, "DATA / HORA DO EVENTO"))
        ' CDate parses and ToString formats with the current culture, so the text shown depends on
        ' the machine's settings.
        page.AddLT_MM(152, 72, New RepString(FonteMédia, CDate(evento.dhEvento).ToString))

        page.AddLT_MM(201, 67, New RepLineMM(LinhaPreta, 0, 24))

        page.AddLT_MM(10, 76, New RepString(FonteMenor, "EVENTO"))
        page.AddLT_MM(10, 80, New RepString(FonteMédia, retEvento.tpEvento))

        page.AddLT_MM(40, 75, New RepLineMM(LinhaPreta, 0, 8))
        page.AddLT_MM(41, 76, New RepString(FonteMenor, "DESCRIÇÃO DO EVENTO"))
        page.AddLT_MM(41, 80, New RepString(FonteMédia, evento.descEvento))

        page.AddLT_MM(120, 75, New RepLineMM(LinhaPreta, 0, 8))
        page.AddLT_MM(121, 76, New RepString(FonteMenor, "SEQUÊNCIA DO EVENTO"))
        page.AddLT_MM(121, 80, New RepString(FonteMédia, retEvento.nSeqEvento))

        page.AddLT_MM(160, 75, New RepLineMM(LinhaPreta, 0, 8))
        page.AddLT_MM(161, 76, New RepString(FonteMenor, "VERSÃO DO EVENTO"))
        page.AddLT_MM(161, 80, New RepString(FonteMédia, evento.verEvento))

        page.AddLT_MM(201, 75, New RepLineMM(LinhaPreta, 0, 8))

        page.AddLT_MM(9, 83, New RepLineMM(LinhaPreta, 192, 0))
        page.AddLT_MM(10, 84, New RepString(FonteMenor, "STATUS"))
        page.AddLT_MM(10, 88, New RepString(FonteMédia, retEvento.status & " - " & retEvento.motivo))

        page.AddLT_MM(105, 83, New RepLineMM(LinhaPreta, 0, 8))
        page.AddLT_MM(106, 84, New RepString(FonteMenor, "PROTOCOLO"))
        page.AddLT_MM(106, 88, New RepString(FonteMédia, retEvento.nProt))

        page.AddLT_MM(155, 83, New RepLineMM(LinhaPreta, 0, 8))
        page.AddLT_MM(156, 84, New RepString(FonteMenor, "DATA / HORA DO REGISTRO"))
        ' Skipped when the date is empty, because CDate of an empty string throws.
        If retEvento.dhRegEvento <> "" Then
            page.AddLT_MM(156, 88, New RepString(FonteMédia, CDate(retEvento.dhRegEvento).ToString))
        End If

        page.AddLT_MM(9, 91, New RepLineMM(LinhaPreta, 192, 0))
    End Sub

    ''' <summary>
    ''' The invoice block fills a 110 mm wide box at x 9–119 mm with two rows, plus an 82 mm box at
    ''' x 119–201 mm. Each of the two Try blocks handles its own failure, and neither sets ws_erro,
    ''' so a failure here never stops the later sections.
    ''' </summary>
    Private Sub notafiscal(page As Root.Reports.Page)

        'NOTA FISCAL ELETRÔNICA
        Try
            ' The flag stays True after this method, so later text drawn with FonteGrande uses the
            ' bold setting.
            FonteGrande.bBold = True
            page.AddLT_MM(9, 35, New RepString(FonteGrande, "NOTA FISCAL ELETRÔNICA"))

            page.AddLT_MM(9, 40, New RepLineMM(LinhaPreta, 110, 0))
            page.AddLT_MM(9, 48, New RepLineMM(LinhaPreta, 110, 0))

            page.AddLT_MM(9, 40, New RepLineMM(LinhaPreta, 0, 8))
            page.AddLT_MM(10, 41, New RepString(FonteMenor, "MODELO"))
            ' The model is fixed text; the series is the 3 characters from position 23 of the access key.
            page.AddLT_MM(10, 45, New RepString(FonteMédia, "55"))

            page.AddLT_MM(29, 40, New RepLineMM(LinhaPreta, 0, 8))
            page.AddLT_MM(30, 41, New RepString(FonteMenor, "SÉRIE"))
            page.AddLT_MM(30, 45, New RepString(FonteMédia, Mid(evento.chNFe, 23, 3)))

            page.AddLT_MM(44, 40, New RepLineMM(LinhaPreta, 0, 8))
            page.AddLT_MM(45, 41, New RepString(FonteMenor, "NÚMERO"))
            page.AddLT_MM(45, 45, New RepString(FonteMédia, Mid(evento.chNFe,
                                    26, 9)))

            page.AddLT_MM(84, 40, New RepLineMM(LinhaPreta, 0, 8))
            page.AddLT_MM(85, 41, New RepString(FonteMenor, "MÊS / ANO DA EMISSÃO"))
            ' Both come from the access key: characters 3–4 give the two-digit year, and 5–6 give
            ' the month. They are printed as month/year, with the month first.
            Dim AnoEmissao As String = Mid(evento.chNFe, 3, 2)
            Dim MesEmissao As String = Mid(evento.chNFe, 5, 2)
            page.AddLT_MM(85, 45, New RepString(FonteMédia, MesEmissao & "/" & AnoEmissao))

            page.AddLT_MM(9, 56, New RepLineMM(LinhaPreta, 110, 0))

            page.AddLT_MM(9, 48, New RepLineMM(LinhaPreta, 0, 8))
            page.AddLT_MM(10, 49, New RepString(FonteMenor, "CHAVE DE ACESSO"))
            page.AddLT_MM(10, 53, New RepString(FonteMédia, evento.chNFe))

            page.AddLT_MM(119, 40, New RepLineMM(LinhaPreta, 0, 16))
            page.AddLT_MM(119, 40, New RepLineMM(LinhaPreta, 82, 0))
            page.AddLT_MM(119, 56, New RepLineMM(LinhaPreta, 82, 0))
            page.AddLT_MM(201, 40, New RepLineMM(LinhaPreta, 0, 16))
        Catch ex As Exception
            MsgBox("Erro na criação das informações da nota : " & ex.Message, MsgBoxStyle.Critical, "ERRO")
        End Try

        Try

            Dim codBar As BarcodeLib.Barcode
            codBar = New BarcodeLib.Barcode()
            ' Spaces are removed before encoding, so a key stored with spaces still gives one
            ' continuous Code 128 symbol. The access-key text printed above keeps them. The image
            ' is 350 by 43 pixels.
            Dim ima As Bitmap = New Bitmap(codBar.Encode(BarcodeLib.TYPE.CODE128, Replace(evento.chNFe, " ", ""), Color.Black, Color.White, 350, 43))
            ' Each call writes the image to the same fixed file in the application folder and then
            ' reads it back. The bytes are loaded into memory, so the report does not depend on
            ' that file afterwards.
            ' Through a stream, so that the backslash path is mapped like the program's other files (MONO_IOMAP).
            Using arquivo As New FileStream(App_Path() & "\bCod.jpeg", FileMode.Create)
                ima.Save(arquivo, Imaging.ImageFormat.Jpeg)
            End Using

            Dim image() As Byte = File.ReadAllBytes(App_Path() & "\bCod.jpeg")
            Dim streamImage As New MemoryStream(image)
            ' Placed with page.Add rather than an _MM call, so these numbers are not the
            ' millimetre offsets used everywhere else on the page. The image is read from the
            ' in-memory copy.
            page.Add(338, 155, New RepImage(streamImage, 230, 37))

        Catch ex As Exception
            MsgBox("Erro ao adicionar Código de barras : " & ex.Message, MsgBoxStyle.Critical, "ERRO")
        End Try
    End Sub

    ''' <summary>
    ''' Draws the header box at x 9–201 mm, y 8–30 mm, and its titles for the two known event types.
    ''' Any other description leaves the box empty. logoEvento is called outside the Try, so the
    ''' logo is attempted even when the box fails.
    ''' </summary>
    Private Sub cabecalho(page As Root.Reports.Page)

        Try
            page.AddLT_MM(9, 8, New RepLineMM(LinhaPreta, 192, 0))
            page.AddLT_MM(9, 8, New RepLineMM(LinhaPreta, 0, 22))
            page.AddLT_MM(9, 30, New RepLineMM(LinhaPreta, 192, 0))
            page.AddLT_MM(201, 8, New RepLineMM(LinhaPreta, 0, 22))

            If evento.descEvento = "Carta de Correcao" Then
                ' Bold is turned on for the title only and switched off before the authenticity
                ' line. This resets the shared font only in the two matched cases.
                FonteGrande.bBold = True
                page.AddLT_MM(80, 11, New RepString(FonteGrande, "CARTA DE CORREÇÃO ELETRÔNICA"))
                page.AddLT_MM(70, 16, New RepString(FonteMédia, "Não possui valor fiscal. Simples representação do evento indicado abaixo."))
                FonteGrande.bBold = False
                page.AddLT_MM(60, 21, New RepString(FonteGrande, "CONSULTE A AUTENTICIDADE NO SITE DA SEFAZ AUTORIZADORA."))
            ElseIf evento.descEvento = "Cancelamento" Then
                FonteGrande.bBold = True
                page.AddLT_MM(90, 11, New RepString(FonteGrande, "CANCELAMENTO DE NF-E"))
                page.AddLT_MM(70, 16, New RepString(FonteMédia, "Não possui valor fiscal. Simples representação do evento indicado abaixo."))
                FonteGrande.bBold = False
                page.AddLT_MM(60, 21, New RepString(FonteGrande, "CONSULTE A AUTENTICIDADE NO SITE DA SEFAZ AUTORIZADORA."))
            End If

        Catch ex As Exception
            MsgBox("Erro ao gerar cabeçalho : " & ex.Message, MsgBoxStyle.Critical, "ERRO")
            ' Marks the failure so gerarPDF skips notafiscal and eventoNFe.
            ws_erro = 1
        End Try

        logoEvento(page)
    End Sub

    Private Sub logoEvento(page As Root.Reports.Page)
        Try
            ' The logo is drawn only when the setting is exactly "S". It is a 30 by 18 mm image
            ' from the configured path, placed inside the header box.
            If Fu_le_Meuini("Danfe", "ImprimirLogo", 500) = "S" Then
                page.AddLT_MM(15, 10, New RepImageMM(Fu_le_Meuini("Danfe", "caminhoLogo", 500), 30, 18))
            End If
        Catch ex As Exception
            MsgBox("Erro ao gerar logo : " & ex.Message, MsgBoxStyle.Critical, "ERRO")
            ' A missing or unreadable logo file sets the same flag as a header failure, so the
            ' rest of the common sections are skipped.
            ws_erro = 1
        End Try
    End Sub
End Class
