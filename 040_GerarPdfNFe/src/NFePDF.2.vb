' Draws the header block of a DANFE page onto the shared Root.Reports page, using fonts, line
' style and data held in fields of the partial class. headerDanfe sends page 1 to the full header
' in headerPag1 and every other page number to headerPag2. headerPag1 encodes the access key as a
' barcode image, writes it and the optional logo to disk under per-page names, and then places
' text, lines and images at fixed millimetre positions. Along the way it also fills the shared
' item list, item and page counts, Natureza and Cliente, so drawing that comes later depends on it
' having run.
Imports GerarPdfNFe.Model
Imports Root.Reports
Imports System.IO
Imports System.ComponentModel
Imports BarcodeLib

Partial Public Class NFePDF

    'Model

    Private Sub headerDanfe(ByVal numerador As Integer)
        ' Only numerador 1 gets the full header; any other value, including 0 or a negative
        ' number, takes the page-2 layout.
        If (numerador = 1) Then
            headerPag1(numerador)
        Else
            headerPag2(numerador)
        End If
    End Sub

    Private Sub headerPag1(ByVal numerador As Integer)
        Try
            Dim codigoBarra As New BarcodeLib.Barcode()
            Dim img As System.Drawing.Bitmap
            ' The trimmed access key is encoded as Code 128 set B at 300 by 30 pixels, then
            ' wrapped in a Bitmap so it can be saved as a JPEG.
            img = New System.Drawing.Bitmap(codigoBarra.Encode(TYPE.CODE128B, Trim(Fatura.Chave), 300, 30))
            ' Through a stream, so that the backslash path is mapped like the program's other files (MONO_IOMAP).
            Using arquivo As New FileStream(App_Path() & "\logo\GeraCodBarras.jpeg", FileMode.Create)
                img.Save(arquivo, System.Drawing.Imaging.ImageFormat.Jpeg)
            End Using

            ' The target folder must exist before the copy below, or FileCopy fails and the catch
            ' aborts the header.
            If System.IO.Directory.Exists(caminho) = False Then
                System.IO.Directory.CreateDirectory(caminho)
            End If
            ' The page number is appended so each page has its own file, e.g. numerador 1 gives
            ' GeraCodBarras1.jpeg.
            FileCopy(App_Path() & "\logo\GeraCodBarras.jpeg", caminho & "\GeraCodBarras" & numerador & ".jpeg")

            ' The ini value is compared after ToUpper, so "s" and "S" both enable the logo.
            If Fu_le_Meuini("Danfe", "ImprimirLogo", 500).ToUpper = "S" Then
                FileCopy(Fu_le_Meuini("Danfe", "caminhoLogo", 500), caminho & "\Logo" & numerador & ".jpeg")
            End If


            Dim enderecoEmp As String = ""
            ' The address is assembled as street, number, district, city, state, CEP and phones
            ' joined by " - ", then cut into printed lines below.
            enderecoEmp = Trim(Empresas.endereco.Rua) & ", " & Trim(Empresas.endereco.Numero) & " - " & Trim(Empresas.endereco.Bairro) & " - "

            enderecoEmp = enderecoEmp & Trim(Empresas.endereco.Cidade) & " - " & Trim(Empresas.endereco.Estado) _
                          & " - " & "CEP: " & Trim(Empresas.endereco.CEP) & " - "

            enderecoEmp = enderecoEmp & "Fone : " & Trim(Empresas.Fone) & " \ " & Trim(Empresas.Fax) & ""

            'linha superior esquerda
            FonteGrande.bBold = True
            ' The company name is split across two lines: characters 1 to 27, then 28 to 48. Mid
            ' returns a shorter or empty string for short names, and text past character 48 is not
            ' printed.
            page.AddCB_MM(57, 33.5, New RepString(FonteGrande, Mid(Empresas.Empresa, 1, 27)))
            page.AddCB_MM(57, 38, New RepString(FonteGrande, Mid(Empresas.Empresa, 28, 21)))

            FonteGrande.bBold = False

            FonteMédia.bBold = True
            'Enderço
            page.AddCB_MM(50, 50.5, New RepString(FonteMédia, Mid(enderecoEmp, 1, 56)))
            ' The address continues from character 57 and from character 115, 56 characters per
            ' line, so nothing past character 170 appears.
            page.AddCB_MM(50, 54.5, New RepString(FonteMédia, Mid(enderecoEmp, 57, 56)))
            page.AddCB_MM(50, 58.5, New RepString(FonteMédia, Mid(enderecoEmp, 115, 56)))

            FonteMédia.bBold = False

            page.AddLT_MM(9, 28, New RepLineMM(LinhaPreta, 150, 0))
            page.AddLT_MM(9, 28, New RepLineMM(LinhaPreta, 0, 40.2))
            page.AddLT_MM(89, 28, New RepLineMM(LinhaPreta, 0, 32.3))

            ' FonteGrande is replaced by a 3.7 mm font for the title and then by a new 2.5 mm
            ' font, so later drawing uses the 2.5 mm object.
            FonteGrande = New FontPropMM(TipoFonte, 3.7)
            FonteGrande.bBold = True
            page.AddLT_MM(99, 29, New RepString(FonteGrande, "DANFE"))
            FonteGrande.bBold = False
            FonteGrande = New FontPropMM(TipoFonte, 2.5)

            FonteMédia.bBold = True
            page.AddLT_MM(90, 35, New RepString(FonteMédia, "DOCUMENTO AUXILIAR DA"))
            page.AddLT_MM(90, 39, New RepString(FonteMédia, "NOTA FISCAL ELETRÔNICA"))
            FonteMédia.bBold = False

            page.AddLT_MM(90, 44, New RepString(FonteMédia, "0 - Entrada"))
            page.AddLT_MM(90, 48, New RepString(FonteMédia, "1 - Saída"))
            FonteMédia.bBold = True
            ' tpNF (0 entry, 1 exit) is printed inside the small box drawn below.
            page.AddLT_MM(113.8, 46, New RepString(FonteMédia, Fatura.ideNfe.tpNF))
            FonteMédia.bBold = False


            ' These four lines draw a 9 by 6 mm box at (110, 44) around the tpNF value printed
            ' above.
            page.AddLT_MM(110, 44, New RepLineMM(LinhaPreta, 9, 0))
            page.AddLT_MM(110, 50, New RepLineMM(LinhaPreta, 9, 0))
            page.AddLT_MM(110, 44, New RepLineMM(LinhaPreta, 0, 6))
            page.AddLT_MM(119, 44, New RepLineMM(LinhaPreta, 0, 6))

            ws_erro = 0
            TotaldeItens = 0
            ' Tela holds "ContaItens" only while the items are loaded and counted, and is cleared
            ' right after.
            Tela = "ContaItens"
            ListaItensNota = Me.nfexml.getItensNota
            TotaldeItens = ListaItensNota.Count
            Tela = ""

            ' The page total is derived from the item count and stored for the page numbering done
            ' elsewhere.
            TotaldePaginas = contaPaginasDanfe(TotaldeItens)

            FonteGrande.bBold = True
            ' nNF is parsed as an integer and padded to eight digits, e.g. "123" prints as
            ' "00000123". Text that is not numeric throws and is caught below.
            page.AddLT_MM(90, 51, New RepString(FonteGrande, "N°: " & Trim(Format(Integer.Parse(Fatura.ideNfe.nNF), "00000000")) & ""))
            FonteMédia.bBold = True

            ' The series is left-padded with zeros to three characters, e.g. "1" becomes "001".
            page.AddLT_MM(102, 55, New RepString(FonteMédiaPequena, "SÉRIE: " & Fatura.ideNfe.serie.PadLeft(3, "0")))
            page.AddLT_MM(129, 29, New RepString(FonteMenor, "CONTROLE DO FISCO"))
            ' The barcode is read from the imgDanfe folder under the per-page name and drawn 70 mm
            ' wide and 7 mm tall.
            page.AddLT_MM(129, 32, New RepImageMM(App_Path() & "\imgDanfe\GeraCodBarras" & numerador & ".jpeg", 70, 7))

            If Fu_le_Meuini("Danfe", "ImprimirLogo", 500).ToUpper = "S" Then
                ' Logo width and height come from the ini through CDbl; a value that is not
                ' numeric throws and stops the rest of the header.
                page.AddLT_MM(10, 30, New RepImageMM(App_Path() & "\imgDanfe\Logo" & numerador & ".jpeg", CDbl(Fu_le_Meuini("Danfe", "larguraLogo", 100)), CDbl(Fu_le_Meuini("Danfe", "alturaLogo", 100))))
            End If


            'logo
            page.AddLT_MM(128, 28, New RepLineMM(LinhaPreta, 72, 0))
            page.AddLT_MM(128, 28, New RepLineMM(LinhaPreta, 0, 38))
            page.AddLT_MM(200, 28, New RepLineMM(LinhaPreta, 0, 40))

            page.AddLT_MM(129, 42, New RepString(FonteMenor, "CHAVE DE ACESSO"))

            FonteMenor.bBold = True
            Dim chaveNatural As String
            ' The 44-character key is shown as eleven groups of four separated by spaces, to make
            ' it readable.
            chaveNatural = Mid(Fatura.Chave, 1, 4) & " " & Mid(Fatura.Chave, 5, 4) & " " & Mid(Fatura.Chave, 9, 4) & " " & Mid(Fatura.Chave, 13, 4) & " " & Mid(Fatura.Chave, 17, 4) _
                           & " " & Mid(Fatura.Chave, 21, 4) & " " & Mid(Fatura.Chave, 25, 4) & " " & Mid(Fatura.Chave, 29, 4) & " " & Mid(Fatura.Chave, 33, 4) & " " & Mid(Fatura.Chave, 37, 4) _
                           & " " & Mid(Fatura.Chave, 41, 4)
            page.AddCB_MM(164, 46.5, New RepString(FonteMédiaPequena, chaveNatural))
            FonteMenor.bBold = False

            page.AddLT_MM(128, 41, New RepLineMM(LinhaPreta, 72, 0))
            page.AddLT_MM(128, 48, New RepLineMM(LinhaPreta, 72, 0))

            page.AddLT_MM(132, 48.8, New RepString(FonteMédia, "Consulta de autenticidade no portal nacional da"))
            page.AddLT_MM(132, 52.7, New RepString(FonteMédia, "NF-e www.nfe.fazenda.gov.br/portal ou no site"))
            page.AddLT_MM(132, 56.7, New RepString(FonteMédia, "da Sefaz Autorizada"))

            ws_erro = 0
            Natureza = Me.nfexml.getNatureza
            page.AddLT_MM(9, 60.3, New RepLineMM(LinhaPreta, 191, 0))
            page.AddLT_MM(10, 61, New RepString(FonteMenor, "NATUREZA DA OPERAÇÃO"))
            page.AddLT_MM(10, 63, New RepString(FonteMédia, Trim(Natureza.Descrição)))

            page.AddLT_MM(128, 60.1, New RepLineMM(LinhaPreta, 0, 5.7))
            page.AddLT_MM(129, 61, New RepString(FonteMenor, "PROTOCOLO DE AUTORIZAÇÃO DE USO"))

            ' With no protocol number, the field gets a warning text in red bold. FonteGrande
            ' keeps the red colour afterwards. Both branches take the emission date from the first
            ' ten characters of dhEmi, i.e. its date part.
            If Fatura.infNfe.nProt = "" Then
                Fatura.Protocolo = "NOTA FISCAL NÃO AUTORIZADA"
                FonteGrande.color = System.Drawing.Color.Red
                FonteGrande.bBold = True
                page.AddLT_MM(136, 63, New RepString(FonteGrande, Trim(Fatura.Protocolo)))
                Fatura.Emissão = CDate(Mid(Fatura.ideNfe.dhEmi, 1, 10))
            Else
                Fatura.Protocolo = Fatura.infNfe.nProt
                Fatura.Emissão = CDate(Mid(Fatura.ideNfe.dhEmi, 1, 10))
                page.AddLT_MM(136, 63, New RepString(FonteMédia, Trim(Fatura.Protocolo & " - " & Format(Fatura.Emissão, "dd/MM/yyyy")) & ""))
            End If


            page.AddLT_MM(9, 66.2, New RepLineMM(LinhaPreta, 150, 0))
            page.AddLT_MM(9, 72, New RepLineMM(LinhaPreta, 150, 0))
            page.AddLT_MM(9, 66.2, New RepLineMM(LinhaPreta, 0, 5.7))
            page.AddLT_MM(10, 67, New RepString(FonteMenor, "INSCRIÇÃO ESTADUAL"))
            page.AddLT_MM(10, 69, New RepString(FonteMédia, Trim(Empresas.Iestadual)))

            page.AddLT_MM(71, 72, New RepLineMM(LinhaPreta, 40, 0))
            page.AddLT_MM(71, 66.2, New RepLineMM(LinhaPreta, 0, 5.7))
            page.AddLT_MM(72, 67, New RepString(FonteMenor, "INSCRIÇÃO ESTADUAL DO SUBST. TRIB."))
            page.AddLT_MM(72, 69, New RepString(FonteMédia, Trim(Empresas.IEST)))

            page.AddLT_MM(115, 66.2, New RepLineMM(LinhaPreta, 85, 0))
            page.AddLT_MM(115, 72, New RepLineMM(LinhaPreta, 85, 0))
            page.AddLT_MM(115, 66.2, New RepLineMM(LinhaPreta, 0, 5.7))
            page.AddLT_MM(200, 66.2, New RepLineMM(LinhaPreta, 0, 5.7))
            page.AddLT_MM(116, 67, New RepString(FonteMenor, "CNPJ"))
            ' The mask formats the 14-digit CNPJ as 00.000.000/0000-00.
            Dim reg As New MaskedTextProvider("00\.000\.000/0000-00")
            reg.Set(Empresas.cgc)
            page.AddLT_MM(116, 69, New RepString(FonteMédia, reg.ToString))

            ws_erro = 0
            ' Cliente is loaded here for use by the later sections of the page.
            Cliente = nfexml.getCliente()
        Catch ex As Exception
            ' Any failure stops the header where it is: elements already added stay on the page
            ' and the message is shown.
            MsgBox("(Gera Header) Erro: " & ex.Message, MsgBoxStyle.Information, "Danfe Gerador!")
        End Try
    End Sub

End Class
