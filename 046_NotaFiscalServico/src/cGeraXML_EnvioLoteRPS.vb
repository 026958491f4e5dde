Imports System.IO
Imports System.Data.OleDb
Imports System.Text
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Xml.CanonicalXml

Imports NotaFiscalServico.mGeral

Public Class cGeraXML_EnvioLoteRPS

    Dim ListaServiços As String

    Dim XML As String                       ' linha com que está sendo escrita
    Dim CaminhoXML As String                ' Trecho Fixo do Nome do Arquivo XML

    Dim objXML As StreamWriter              ' Objeto Texto do Arquivo XML
    ''' <summary>
    ''' Used twice: once for the Assinatura tag text, and again, after the file is closed, to sign
    ''' the whole file.
    ''' </summary>
    Dim Crypt_AssinaturaDigital As New cSignatureXML

    ''' <summary>
    ''' Set in ASSINATURA_ADICIONAL_RPS and kept in their reformatted state (padded, date reordered,
    ''' cut to one character), which is also how the XML tags write them.
    ''' </summary>
    Dim CCM, Serie, numNota, DataEmi, TipoTribut, StatusNota, ISSretido, ValorServico, ValorDeducoes, CodServico, IndCPFCNPJ, CPFCNPJTomador As String

    Dim _sign As String

    ''' <summary>
    ''' Gera_docXML must have written and closed the file before AssinaXML is given its path.
    ''' </summary>
    Sub Processo_Gera_e_Assina_XML()

        CaminhoXML = Gera_docXML()

        Crypt_AssinaturaDigital.AssinaXML(CaminhoXML)

    End Sub


    Function Gera_docXML() As String

        'Apaga o arquivo
        File.Delete(App_Path() & "\Temp\RPS_Temp.xml")

        'Cria o arquivo XML.
        objXML = File.CreateText(App_Path() & "\Temp\RPS_Temp.xml")
        ' Finally closes the writer even when a form value fails to convert midway.
        Try

        XML = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & "?>"
        objXML.WriteLine(XML)

        XML = "<ns1:PedidoEnvioLoteRPS xmlns:ns1=" & Chr(34) & "http://www.prefeitura.sp.gov.br/nfe" & Chr(34) &
              " xmlns:xsi=" & Chr(34) & "http://www.w3.org/2001/XMLSchema-instance" & Chr(34) &
              " xsi:schemaLocation=" & Chr(34) & "http://www.prefeitura.sp.gov.br/nfe PedidoEnvioRPS_v01.xsd" & Chr(34) & ">"
        objXML.WriteLine(XML)


        CABECALHO_RPS()   'Cabeçalho do RPS para envio em lote

        DadosRPS_RPS()  'chamada do RPS

        '**************************
        XML = "</ns1:PedidoEnvioLoteRPS>"
        objXML.WriteLine(XML)

        objXML.Flush()
        Finally
            objXML.Close()
        End Try

        Return App_Path() & "\Temp\RPS_Temp.xml"

    End Function

    Sub CABECALHO_RPS()

        '****************************      monta o tag cabecalho do XML
        XML = "<Cabecalho xmlns=" & Chr(34) & Chr(34) & " Versao=" & Chr(34) & "1" & Chr(34) & ">"
        objXML.WriteLine(XML)

        XML = "<CPFCNPJRemetente>"
        objXML.WriteLine(XML)

        XML = "<CNPJ>" & Empresa.cgc & "</CNPJ>"
        objXML.WriteLine(XML)


        XML = "</CPFCNPJRemetente>"
        objXML.WriteLine(XML)

        XML = "<transacao>true</transacao>"
        objXML.WriteLine(XML)


        Dim Data_Teste As String

        ' Date.Today becomes text through the current culture, and the rearrangement gives
        ' year-month-day only for a dd/MM/yyyy short date, e.g. "dd/MM/yyyy" to "ddMMyyyy" to
        ' "yyyyMMdd". Start and end are the same day.
        Data_Teste = Replace(Date.Today, "/", "")
        Data_Teste = Mid(Data_Teste, 5, 4) & Mid(Data_Teste, 3, 2) & Mid(Data_Teste, 1, 2)
        XML = "<dtInicio>" & Mid(Data_Teste, 1, 4) & "-" & Mid(Data_Teste, 5, 2) & "-" & Mid(Data_Teste, 7, 2) & "</dtInicio>"
        objXML.WriteLine(XML)

        XML = "<dtFim>" & Mid(Data_Teste, 1, 4) & "-" & Mid(Data_Teste, 5, 2) & "-" & Mid(Data_Teste, 7, 2) & "</dtFim>"
        objXML.WriteLine(XML)

        XML = "<QtdRPS>1</QtdRPS>"
        objXML.WriteLine(XML)

        ' Two decimals with a dot separator, e.g. form text "1500,5" under a comma-decimal culture
        ' becomes "1500,50" and then "1500.50".
        Dim valor As String = Replace(Format(CDbl(frmGeraNFSe.txtValorNFSe.Text), "##0.00"), ",", ".")
        XML = "<ValorTotalServicos>" & valor & "</ValorTotalServicos>"
        objXML.WriteLine(XML)

        Dim valorDeducoes As String = Replace(Format(CDbl(frmGeraNFSe.txtValorDeducoesNFSe.Text), "##0.00"), ",", ".")
        XML = "<ValorTotalDeducoes>" & valorDeducoes & "</ValorTotalDeducoes>"
        objXML.WriteLine(XML)

        XML = "</Cabecalho>"
        objXML.WriteLine(XML)

    End Sub

    Sub DadosRPS_RPS()

        '####################################    monta o tag RPS do XML 
        XML = "<RPS>"
        objXML.WriteLine(XML)

        ' This call fills every field used by ChaveRPS and the tags below, so it must come first
        ' inside RPS.
        XML = "<Assinatura>" & ASSINATURA_ADICIONAL_RPS() & "</Assinatura>"
        objXML.WriteLine(XML)

        ChaveRPS()

        XML = "<TipoRPS>RPS</TipoRPS>"
        objXML.WriteLine(XML)


        XML = "<DataEmissao>" & Mid(DataEmi, 1, 4) & "-" & Mid(DataEmi, 5, 2) & "-" & Mid(DataEmi, 7, 2) & "</DataEmissao>"
        objXML.WriteLine(XML)

        ' StatusNota and TipoTribut hold only the first character of their combo text.
        XML = "<StatusRPS>" & StatusNota & "</StatusRPS>"
        objXML.WriteLine(XML)


        XML = "<TributacaoRPS>" & TipoTribut & "</TributacaoRPS>"
        objXML.WriteLine(XML)

        Dim valor As String = Replace(Format(CDbl(frmGeraNFSe.txtValorNFSe.Text), "##0.00"), ",", ".")
        XML = "<ValorServicos>" & valor & "</ValorServicos>"
        objXML.WriteLine(XML)

        Dim valorDeducoes As String = Replace(Format(CDbl(frmGeraNFSe.txtValorDeducoesNFSe.Text), "##0.00"), ",", ".")
        XML = "<ValorDeducoes>" & valorDeducoes & "</ValorDeducoes>"
        objXML.WriteLine(XML)

        XML = "<CodigoServico>" & CodServico & "</CodigoServico>"
        objXML.WriteLine(XML)

        ' Drops the comma and pads to four digits, e.g. "5,00" gives 500 and then "0500".
        Dim Aliquota As String = Format(CDbl(Replace(frmGeraNFSe.cboxAliquota.Text, ",", "")), "0000")
        XML = "<AliquotaServicos>" & Aliquota & "</AliquotaServicos>"
        objXML.WriteLine(XML)

        ' Anything but S writes false, including ISSretido left unset when neither option is
        ' checked.
        If ISSretido = "S" Then
            XML = "<ISSRetido>true</ISSRetido>"
        Else
            XML = "<ISSRetido>false</ISSRetido>"
        End If
        objXML.WriteLine(XML)

        DadosTomador_RPS()

        XML = "</RPS>"
        objXML.WriteLine(XML)

    End Sub

    Sub ChaveRPS()
        '************************************     Cria a tag ChaveRPS deste XML
        XML = "<ChaveRPS>"
        objXML.WriteLine(XML)
        XML = "<InscricaoPrestador>" & CCM & "</InscricaoPrestador>"
        objXML.WriteLine(XML)
        XML = "<SerieRPS>" & Serie & "</SerieRPS>"
        objXML.WriteLine(XML)
        XML = "<NumeroRPS>" & numNota & "</NumeroRPS>"
        objXML.WriteLine(XML)
        XML = "</ChaveRPS>"
        objXML.WriteLine(XML)

    End Sub

    Sub DadosTomador_RPS()
        XML = "<CPFCNPJTomador>"
        objXML.WriteLine(XML)

        If IndCPFCNPJ = "1" Then
            ' CPFCNPJTomador was padded to 14, so an 11-digit CPF follows three added zeros and
            ' Mid from position 4 returns those 11 digits. Indicator 3 leaves CPFCNPJTomador
            ' empty.
            XML = "<CPF>" & Mid(CPFCNPJTomador, 4, 12) & "</CPF>"
            objXML.WriteLine(XML)
        ElseIf IndCPFCNPJ = "2" Then
            XML = "<CNPJ>" & CPFCNPJTomador & "</CNPJ>"
            objXML.WriteLine(XML)
        End If
        XML = "</CPFCNPJTomador>"
        objXML.WriteLine(XML)

        ' SecurityElement.Escape replaces XML special characters in free text; code fields such as
        ' Cidade and UF are written as stored.
        XML = "<RazaoSocialTomador>" & SecurityElement.Escape(Clientes.RazaoSocial) & "</RazaoSocialTomador>"
        objXML.WriteLine(XML)

        ' The address block is written only for a 14-digit (CNPJ) tomador.
        If IndCPFCNPJ = "2" Then
            XML = "<EnderecoTomador>"
            objXML.WriteLine(XML)

            XML = "<TipoLogradouro>R</TipoLogradouro>"
            objXML.WriteLine(XML)

            XML = "<Logradouro>" & SecurityElement.Escape(Enderecos.Rua) & "</Logradouro>"
            objXML.WriteLine(XML)

            XML = "<NumeroEndereco>" & SecurityElement.Escape(Enderecos.Numero) & "</NumeroEndereco>"
            objXML.WriteLine(XML)

            XML = "<ComplementoEndereco>" & SecurityElement.Escape(Enderecos.Complemento) & "</ComplementoEndereco>"
            objXML.WriteLine(XML)

            XML = "<Bairro>" & SecurityElement.Escape(Enderecos.Bairro) & "</Bairro>"
            objXML.WriteLine(XML)

            XML = "<Cidade>" & Enderecos.CodMunicípio & "</Cidade>"
            objXML.WriteLine(XML)

            XML = "<UF>" & Enderecos.Estado & "</UF>"
            objXML.WriteLine(XML)

            XML = "<CEP>" & Replace(Trim(Enderecos.CEP), "-", "") & "</CEP>"
            objXML.WriteLine(XML)

            XML = "</EnderecoTomador>"
            objXML.WriteLine(XML)
        End If

        XML = "<EmailTomador>" & SecurityElement.Escape(Clientes.Email) & "</EmailTomador>"
        objXML.WriteLine(XML)

        XML = "<Discriminacao>" & SecurityElement.Escape(frmGeraNFSe.txtDescricaoNota.Text) & "</Discriminacao>"
        objXML.WriteLine(XML)
    End Sub

    ''' <summary>
    ''' Reads the RPS fields from the form, company and customer, normalises them to fixed widths
    ''' and returns the signature of their concatenation; the argument order of String.Concat fixes
    ''' the signed layout.
    ''' </summary>
    Function ASSINATURA_ADICIONAL_RPS() As String

        CCM = Empresa.CCM
        Serie = frmGeraNFSe.txtNumSerie.Text
        numNota = frmGeraNFSe.txtNumNota.Text
        DataEmi = Date.Today
        TipoTribut = frmGeraNFSe.cboxTipoTributacao.Text
        StatusNota = frmGeraNFSe.cboxStatusNota.Text

        If frmGeraNFSe.rdbSim.Checked = True Then
            ISSretido = "S"
        ElseIf frmGeraNFSe.rdbNao.Checked = True Then
            ISSretido = "N"
        End If

        ValorServico = frmGeraNFSe.txtValorNFSe.Text
        ' The empty box is also written back as 0, so the later conversions of that text in
        ' DadosRPS_RPS get a number.
        If frmGeraNFSe.txtValorDeducoesNFSe.Text = "" Then
            ValorDeducoes = "0"
            frmGeraNFSe.txtValorDeducoesNFSe.Text = "0"
        Else
            ValorDeducoes = frmGeraNFSe.txtValorDeducoesNFSe.Text
        End If
        CodServico = frmGeraNFSe.cboxCodServicos.Text
        CPFCNPJTomador = Replace(Clientes.CgcCpf, ".", "").Replace("-", "").Replace("/", "")

        ' 11 digits mark a CPF, 14 a CNPJ, any other length 3.
        If Len(CPFCNPJTomador) = 11 Then
            IndCPFCNPJ = "1"
        ElseIf Len(CPFCNPJTomador) = 14 Then
            IndCPFCNPJ = "2"
        Else
            IndCPFCNPJ = "3"
        End If

        ' PadLeft never cuts a longer value; the string arguments convert implicitly to width 8
        ' and pad character 0.
        CCM = CCM.PadLeft("8", "0")          '  pad é um método q indentifica o tamanho da coluna e add 0 (Zeros) a esquerda do campo CCM até ficar com 8 digitos
        DataEmi = Replace(DataEmi, "/", "")
        ' Same culture-dependent reorder as the header: dd/MM/yyyy text becomes yyyyMMdd.
        DataEmi = Mid(DataEmi, 5, 4) & Mid(DataEmi, 3, 2) & Mid(DataEmi, 1, 2)

        TipoTribut = Mid(TipoTribut, 1, 1)
        StatusNota = Mid(StatusNota, 1, 1)

        ' Removing both separators leaves cents, e.g. 1500,5 formats to "1500,50", becomes
        ' "150050" and is padded to "000000000150050".
        ValorServico = Replace(Format(CDec(ValorServico), "##0.00"), ",", "").Replace(".", "")
        ValorServico = ValorServico.PadLeft("15", "0")

        ValorDeducoes = Replace(Format(CDec(ValorDeducoes), "##0.00"), ",", "").Replace(".", "")
        ValorDeducoes = ValorDeducoes.PadLeft("15", "0")

        CodServico = CodServico.PadLeft("5", "0")
        ' A CPF gains three leading zeros here, which DadosTomador_RPS later skips.
        CPFCNPJTomador = CPFCNPJTomador.PadLeft("14", "0")


        _sign = String.Concat(CCM, Serie, numNota, DataEmi, TipoTribut, StatusNota, ISSretido, ValorServico, ValorDeducoes, CodServico, IndCPFCNPJ, CPFCNPJTomador)

        Return Crypt_AssinaturaDigital.Crypt_Assinatura_Adicional(_sign)

    End Function

End Class
