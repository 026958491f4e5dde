' Builds a service-invoice cancellation request as XML in a fixed temp file, then passes that file
' and the invoice number to cSignatureXML for signing. GeraXMLCancelamento stores the number and
' calls Gera_docXML, which opens the shared writer objXML so that CABECALHO_RPS and DetalhesXML
' append their elements in order. DetalhesXML loads CCM before ASSINATURA_ADICIONAL_RPS pads it,
' so the signed string depends on that call order.
Imports System.Text
Imports System.IO
Public Class cGeraXMLCancelamento
    Private XML As String
    Private CaminhoXML As String
    Private objXML As StreamWriter
    Private Crypt_AssinaturaDigital As New cSignatureXML
    Private CCM As String = String.Empty
    Private numNota As String = String.Empty
    Private _sign As String = String.Empty
#Region "Geração XML Cancelamento"
    ''' <summary>
    ''' The helpers read the numNota field, not a parameter. By the time AssinaXML_Cancel runs,
    ''' ASSINATURA_ADICIONAL_RPS has already zero-padded it to 12 digits.
    ''' </summary>
    Friend Function GeraXMLCancelamento(ByVal numNota_) As Object
        numNota = numNota_
        CaminhoXML = Gera_docXML()
        rolarBarra()
        Return Crypt_AssinaturaDigital.AssinaXML_Cancel(CaminhoXML, numNota)
    End Function

    Public Function Gera_docXML() As String
        frmNFSe_Home.rTxtRetorno.Text += "Gerando XML de Cancelamento" & vbCrLf
        ' Every call reuses this one path, so the old file is removed and CreateText starts empty.
        File.Delete(App_Path() & "\Temp\RPSCancel_Temp.xml")
        objXML = File.CreateText(App_Path() & "\Temp\RPSCancel_Temp.xml")
        Try
        XML = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & "?>"
        objXML.WriteLine(XML)
        XML = "<ns1:PedidoCancelamentoNFe xmlns:ns1=" & Chr(34) & "http://www.prefeitura.sp.gov.br/nfe" & Chr(34) & " xmlns:xsi=" & Chr(34) & "http://www.w3.org/2001/XMLSchema-instance" & Chr(34) & " xsi:schemaLocation=" & Chr(34) & "http://www.prefeitura.sp.gov.br/nfe/ws/cancelamentoNFe" & Chr(34) & ">"
        objXML.WriteLine(XML)
        CABECALHO_RPS()
        DetalhesXML()
        XML = "</ns1:PedidoCancelamentoNFe>"
        objXML.WriteLine(XML)
        objXML.Flush()
        Finally
            ' Finally releases the file even if a helper throws partway through.
            objXML.Close()
        End Try
        Return (App_Path() & "\Temp\RPSCancel_Temp.xml")
    End Function

    Private Sub CABECALHO_RPS()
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
        XML = "</Cabecalho>"
        objXML.WriteLine(XML)
    End Sub

    Private Sub DetalhesXML()
        CCM = mGeral.Empresa.CCM
        XML = "<Detalhe>"
        objXML.WriteLine(XML)
        XML = "<ChaveNFe>"
        objXML.WriteLine(XML)
        XML = "<InscricaoPrestador>" & CCM & "</InscricaoPrestador>"
        objXML.WriteLine(XML)
        XML = "<NumeroNFe>" & numNota & "</NumeroNFe>"
        objXML.WriteLine(XML)
        XML = "</ChaveNFe>"
        objXML.WriteLine(XML)

        ' NumeroNFe above is written unpadded, while this signature is built from the padded
        ' values.
        XML = "<AssinaturaCancelamento>" & ASSINATURA_ADICIONAL_RPS() & "</AssinaturaCancelamento>"
        objXML.WriteLine(XML)
        XML = "</Detalhe>"
        objXML.WriteLine(XML)
    End Sub

#End Region
    Private Function ASSINATURA_ADICIONAL_RPS() As String
        frmNFSe_Home.rTxtRetorno.Text += "Assinando DADOS xml Cancelamento" & vbCrLf
        ' Example: CCM "1234567" with number "42" gives "01234567" + "000000000042", a
        ' 20-character string. PadLeft never truncates longer values.
        CCM = CCM.PadLeft(8, "0")
        numNota = numNota.PadLeft(12, "0")
        _sign = CCM & numNota
        Return Crypt_AssinaturaDigital.Crypt_Assinatura_Adicional(_sign)
    End Function
End Class
