' Draws the top block of a DANFE page (the printed summary of an electronic invoice) onto the
' shared `page`, and provides helpers to count pages and check the invoice status. `headerPag2`
' first writes the key's barcode and, if the ini setting asks for it, a logo copy as per-page JPEG
' files. It then draws company data, the DANFE title box, the access key, the protocol and the tax
' IDs at fixed millimetre positions. It also leaves `Natureza` and `Cliente` loaded in class
' fields. `contaPaginasDanfe` supplies the page count printed as "Página n de N".
Imports Root.Reports
Imports System.Windows.Forms
Imports GerarPdfNFe.Model
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports BarcodeLib
Imports System.Xml.Serialization
Imports MessagingToolkit.QRCode
Imports MessagingToolkit.QRCode.Codec
Imports MessagingToolkit.QRCode.Codec.Data

Partial Public Class NFePDF

    ''' <summary>
    ''' Any exception is caught at the end and shown in a message box, so drawing stops at the
    ''' failing step and the page keeps a partial header.
    ''' </summary>
    Private Sub headerPag2(numerador As Integer)
        Try

            'Gerar BarCode
            Dim b As New BarCode
            Dim bcBitMap As System.Drawing.Bitmap
            ' Code 128 subset C encodes digits in pairs, so the trimmed key must be numeric; the
            ' result is a 300 by 30 bitmap.
            bcBitMap = New System.Drawing.Bitmap(b.Encode(BarcodeLib.TYPE.CODE128C, Trim(Fatura.Chave), 300, 30))
            ' Through a stream, so that the backslash path is mapped like the program's other files (MONO_IOMAP).
            Using arquivo As New FileStream(GeraPDFModulo.App_Path & "\logo\GeraCodBarras.jpeg", FileMode.Create)
                bcBitMap.Save(arquivo, ImageFormat.Jpeg)
            End Using
            ' `FileCopy` fails if the target folder is missing, so the folder is created first.
            If Not System.IO.Directory.Exists(caminho) Then System.IO.Directory.CreateDirectory(caminho)
            ' The page number goes into the file name, so each page gets its own barcode file.
            FileCopy(GeraPDFModulo.App_Path & "\logo\GeraCodBarras.jpeg", caminho & "\GeraCodBarras" & numerador & ".jpeg")

            ' E Gera C.Barras
            If GeraPDFModulo.Fu_le_Meuini("Danfe", "ImprimirLogo", 500).ToUpper = "S" Then

                FileCopy(GeraPDFModulo.Fu_le_Meuini("Danfe", "caminhoLogo", 500), caminho & "\Logo" & numerador & ".jpeg")
            End If

            Dim enderecoEmpresa As String
            ' Builds one long string that is later sliced into three printed lines.
            enderecoEmpresa = Trim(empresas.endereco.Rua) & ", " & Trim(empresas.endereco.Numero) & " - " & Trim(empresas.endereco.Bairro) & " - "
            enderecoEmpresa = enderecoEmpresa & Trim(empresas.endereco.Cidade) & " - " & Trim(empresas.endereco.Estado) & " - CEP: " & Trim(empresas.endereco.CEP) & " - "
            enderecoEmpresa = enderecoEmpresa & "Fone\ Fax: " & Trim(empresas.Fone) & " \ " & Trim(empresas.Fax) & ""

            FonteGrande.bBold = True
            ' The company name is split across two lines: characters 1 to 27, then 28 to 48.
            ' Anything beyond 48 characters is not printed, and `Mid` returns an empty string when
            ' the name is shorter.
            page.AddCB_MM(57, 13.5, New RepString(FonteGrande, Mid(empresas.Empresa, 1, 27)))
            page.AddCB_MM(57, 18, New RepString(FonteGrande, Mid(empresas.Empresa, 28, 21)))

            FonteGrande.bBold = False
            FonteMédia.bBold = True
            ' Address slices of 56, 58 and 56 characters cover at most 170 characters; the rest is
            ' dropped.
            page.AddCB_MM(50, 30.5, New RepString(FonteMédia, Mid(enderecoEmpresa, 1, 56)))
            page.AddCB_MM(50, 34.5, New RepString(FonteMédia, Mid(enderecoEmpresa, 57, 58)))
            page.AddCB_MM(50, 38.5, New RepString(FonteMédia, Mid(enderecoEmpresa, 115, 56)))

            FonteMédia.bBold = False

            page.AddLT_MM(9, 8, New RepLineMM(LinhaPreta, 150, 0))
            page.AddLT_MM(9, 8, New RepLineMM(LinhaPreta, 0, 40.2))
            page.AddLT_MM(89, 8, New RepLineMM(LinhaPreta, 0, 32.3))


            FonteGrande = New FontPropMM(GeraPDFModulo.TipoFonte, 3.7)
            FonteGrande.bBold = True
            page.AddLT_MM(99, 9, New RepString(FonteGrande, "DANFE"))
            FonteGrande.bBold = False
            FonteGrande = New FontPropMM(GeraPDFModulo.TipoFonte, 2.5)
            FonteMédia.bBold = True
            page.AddLT_MM(90, 15, New RepString(FonteMédia, "DOCUMENTO AUXILIAR DA"))
            page.AddLT_MM(90, 19, New RepString(FonteMédia, "NOTA FISCAL ELETRÔNICA"))
            FonteMédia.bBold = False
            page.AddLT_MM(90, 24, New RepString(FonteMédia, "0 - Entrada"))
            page.AddLT_MM(90, 28, New RepString(FonteMédia, "1 - Saída"))
            FonteMédia.bBold = True
            page.AddLT_MM(113.8, 26, New RepString(FonteMédia, Fatura.ideNfe.tpNF))
            FonteMédia.bBold = False
            page.AddLT_MM(110, 24, New RepLineMM(LinhaPreta, 9, 0))
            page.AddLT_MM(110, 30, New RepLineMM(LinhaPreta, 9, 0))
            page.AddLT_MM(110, 24, New RepLineMM(LinhaPreta, 0, 6))
            page.AddLT_MM(119, 24, New RepLineMM(LinhaPreta, 0, 6))

            ws_erro = 0 : TotaldeItens = 0 : Tela = "ContaItens" : Tela = ""

            FonteGrande.bBold = True
            ' `Integer.Parse` throws on a non-numeric `nNF`, which ends the header through the
            ' Catch. Otherwise it pads to eight digits: "123" becomes "00000123".
            page.AddLT_MM(90, 32, New RepString(FonteGrande, "N°: " & Trim(Format(Integer.Parse(Fatura.ideNfe.nNF), "00000000")) & ""))
            FonteMédia.bBold = True
            ' The series is left-padded to three digits: "1" becomes "001".
            page.AddLT_MM(102, 36, New RepString(FonteMédiaPequena, "SÉRIE: " & Fatura.ideNfe.serie.PadLeft(3, "0")))
            page.AddLT_MM(98, 38, New RepString(FonteMédia, "Página " & numerador & " de " & Trim(TotaldePaginas) & ""))
            FonteMédia.bBold = False


            page.AddLT_MM(129, 9, New RepString(FonteMenor, "CONTROLE DO FISCO"))
            page.AddLT_MM(129, 12, New RepImageMM(App_Path() & "\imgDanfe\GeraCodBarras" & numerador & ".jpeg", 70, 7))

            ''1 Tirando o Logo da empresa por imagem real para que sempre possa mudar o logo do Cliente
            If GeraPDFModulo.Fu_le_Meuini("Danfe", "ImprimirLogo", 500).ToUpper = "S" Then
                ' Width and height come from the ini settings `larguraLogo` and `alturaLogo`, as
                ' millimetres.
                page.AddLT_MM(10, 10, New RepImageMM(App_Path() & "\imgDanfe\Logo" & numerador & ".jpeg", Fu_le_Meuini("Danfe", "larguraLogo", 100), Fu_le_Meuini("Danfe", "alturaLogo", 100)))
            End If
            ''1 E tirando o Logo da empresa por imagem real para que sempre possa mudar o logo do Cliente

            page.AddLT_MM(128, 8, New RepLineMM(LinhaPreta, 72, 0))
            page.AddLT_MM(128, 8, New RepLineMM(LinhaPreta, 0, 38))
            page.AddLT_MM(200, 8, New RepLineMM(LinhaPreta, 0, 40))


            page.AddLT_MM(131, 22, New RepString(FonteMenor, "CHAVE DE ACESSO"))
            FonteMenor.bBold = True
            Dim chaveAcesso As String
            ' Splits the key into eleven groups of four characters separated by spaces, covering
            ' 44 characters. A shorter key yields empty groups, and characters beyond 44 are not
            ' shown.
            chaveAcesso = Mid(Fatura.Chave, 1, 4) & " " & Mid(Fatura.Chave, 5, 4) & " " & Mid(Fatura.Chave, 9, 4) & " " & Mid(Fatura.Chave, 13, 4) & " " & Mid(Fatura.Chave, 17, 4) & " " & Mid(Fatura.Chave, 21, 4) & " " & Mid(Fatura.Chave, 25, 4) & " " & Mid(Fatura.Chave, 29, 4) & " " & Mid(Fatura.Chave, 33, 4) & " " & Mid(Fatura.Chave, 37, 4) & " " & Mid(Fatura.Chave, 41, 4)
            page.AddCB_MM(164, 26.5, New RepString(FonteMédiaPequena, chaveAcesso))
            FonteMenor.bBold = False

            page.AddLT_MM(128, 21, New RepLineMM(LinhaPreta, 72, 0))
            page.AddLT_MM(128, 28, New RepLineMM(LinhaPreta, 72, 0))
            page.AddLT_MM(132, 28.7, New RepString(FonteMédia, "Consulta de autenticidade no portal nacional da"))
            page.AddLT_MM(132, 32.7, New RepString(FonteMédia, "NF-e www.nfe.fazenda.gov.br/portal ou no site"))
            page.AddLT_MM(132, 36.7, New RepString(FonteMédia, "da Sefaz Autorizada"))

            ' Loaded into the class field, so it remains available after this method returns.
            ws_erro = 0 : Natureza = nfexml.getNatureza

            page.AddLT_MM(9, 40.3, New RepLineMM(LinhaPreta, 191, 0))
            page.AddLT_MM(10, 41, New RepString(FonteMenor, "NATUREZA DA OPERAÇÃO"))
            page.AddLT_MM(10, 43, New RepString(FonteMédia, Trim(Natureza.Descrição) & ""))


            page.AddLT_MM(128, 40.1, New RepLineMM(LinhaPreta, 0, 5.7))
            page.AddLT_MM(129, 41, New RepString(FonteMenor, "PROTOCOLO DE AUTORIZAÇÃO DE USO"))
            page.AddLT_MM(136, 43, New RepString(FonteMédia, Trim(Fatura.Protocolo) & " - " & Fatura.Emissão))

            page.AddLT_MM(9, 46.2, New RepLineMM(LinhaPreta, 150, 0))

            page.AddLT_MM(9, 52, New RepLineMM(LinhaPreta, 150, 0))
            page.AddLT_MM(9, 46.2, New RepLineMM(LinhaPreta, 0, 5.7))
            page.AddLT_MM(10, 47, New RepString(FonteMenor, "INSCRIÇÃO ESTADUAL"))
            page.AddLT_MM(10, 49, New RepString(FonteMédia, Trim(empresas.Iestadual) & ""))

            page.AddLT_MM(71, 52, New RepLineMM(LinhaPreta, 40, 0))
            page.AddLT_MM(71, 46.2, New RepLineMM(LinhaPreta, 0, 5.7))

            page.AddLT_MM(72, 47, New RepString(FonteMenor, "INSCRIÇÃO ESTADUAL DO SUBST. TRIB."))
            page.AddLT_MM(115, 46.2, New RepLineMM(LinhaPreta, 85, 0))
            page.AddLT_MM(115, 52, New RepLineMM(LinhaPreta, 85, 0))
            page.AddLT_MM(115, 46.2, New RepLineMM(LinhaPreta, 0, 5.7))

            page.AddLT_MM(200, 46.2, New RepLineMM(LinhaPreta, 0, 5.7))

            page.AddLT_MM(116, 47, New RepString(FonteMenor, "CNPJ"))
            ' The mask inserts the separators: digits "12345678000195" display as
            ' "12.345.678/0001-95".
            Dim cnpj As New System.ComponentModel.MaskedTextProvider("00\.000\.000/0000-00")
            cnpj.Set(empresas.cgc)
            page.AddLT_MM(116, 49, New RepString(FonteMédia, cnpj.ToString))


            ' Loads the customer into the class field `Cliente`; it is not drawn in this method.
            ws_erro = 0 : Cliente = nfexml.getCliente

        Catch ex As Exception
            MsgBox("(Gera Header) Erro: " & ex.Message, MsgBoxStyle.Information, "Exemplo Sistemas!")
        End Try
    End Sub

    ''' <summary>
    ''' Returns `qtdIfens - 1` dashes, so 5 gives "----". For 1 or less the loop never runs and the
    ''' string stays Nothing.
    ''' </summary>
    Private Function linhaPontilhada(qtdIfens As Integer)
        Dim x As Integer
        Dim strLinha As String
        For x = 1 To qtdIfens - 1
            strLinha += "-"
        Next x

        Return strLinha
    End Function

    ''' <summary>
    ''' The first page holds up to 53 items and each later page up to 96. For example, 53 gives 1,
    ''' 54 gives 2, 149 gives 2 (96 left over exactly fills page 2), and 150 gives 3. Zero or
    ''' negative counts give 1.
    ''' </summary>
    Function contaPaginasDanfe(totalitens As Integer) As Integer

        Const MAXLINEITEMS As Integer = 53
        Const MAXLINEITEMS2 As Integer = 96
        Dim paginas As Integer
        Dim restoDaDivisao As Integer

        If totalitens - MAXLINEITEMS <= 0 Then
            paginas = 1
            Return paginas
        End If

        If totalitens - MAXLINEITEMS > 0 Then
            paginas += 1
            restoDaDivisao = totalitens - MAXLINEITEMS
        End If

        While restoDaDivisao - MAXLINEITEMS2 > 0
            paginas += 1
            restoDaDivisao = restoDaDivisao - MAXLINEITEMS2
        End While

        If restoDaDivisao > 0 Then
            paginas += 1
        End If

        Return paginas
    End Function

    Private Function notaAutorizada() As Boolean


        ' Compares the status as an exact string, so "100" with spaces or any other code returns
        ' False.
        If Fatura.infNfe.cStat = "100" Then
            Return True
        Else
            Return False
        End If

    End Function

End Class
