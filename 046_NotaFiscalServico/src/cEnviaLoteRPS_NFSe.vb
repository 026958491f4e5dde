' Sends a stored RPS batch XML to the web service and records the outcome.
' recebeSolicitacaodeEnvio pads the invoice number to twelve digits, because enviaXML builds the
' file name from that padded number. enviaXML then posts the file to the test or production
' operation, chosen by wsHomologacao. On success it marks the invoice Transmitida with the
' verification code and send time, then logs it. The processed reply is appended to the home
' form's text box either way.
Imports NotaFiscalServico.mGeral
Imports System.Xml
Imports System.Xml.Linq

Public Class cEnviaLoteRPS_NFSe

    Friend Sub recebeSolicitacaodeEnvio(numNFSe As String)

        ' Formata número da NFSe.
        numNFSe = Format(CInt(numNFSe), "000000000000")

        enviaXML(numNFSe)

    End Sub


    Private Sub enviaXML(numNFSe)
        'Envia o XML.
        Dim retorno_Str As String
        Dim retorno_XDoc As XDocument
        Dim confirmaTransmitida As String
        Dim NumeroDocumento As String
        Dim DataTransmitido As String
        Dim trataRetorno As New cTrataRetornos
        Dim NFSe As New cNFSe_controll
        Dim doc As New Xml.XmlDocument

        'Carrega o XML para a string.
        doc.Load(PastaLocal & "NFSe\RPS" & numNFSe & ".xml")
        Dim XMLTeste As String = doc.InnerXml

        'Cria o custoumbinding.
        Dim custont As New classCustomBinding
        custont.CustomBinding()

        'Envia o XML e recebe o retorno na variável.
        retorno_Str = String.Empty
        ' With any value other than S or N no call is made, and the empty reply reaches
        ' XDocument.Parse.
        If wsHomologacao = "S" Then
            retorno_Str = custont.WebService.TesteEnvioLoteRPS(1, XMLTeste)
        ElseIf wsHomologacao = "N" Then
            retorno_Str = custont.WebService.EnvioLoteRPS(1, XMLTeste)
        End If

        'Carrega o retorno de sucesso na variável.
        retorno_XDoc = XDocument.Parse(retorno_Str)
        confirmaTransmitida = retorno_XDoc.Descendants("Sucesso").Value

        If confirmaTransmitida = "true" Then

            NumeroDocumento = retorno_XDoc.Descendants("CodigoVerificacao").Value
            DataTransmitido = retorno_XDoc.Descendants("DataEnvioLote").Value

            ' Ajusta formato data/hora.
            DataTransmitido = Replace(DataTransmitido, "T", " ")

            NFSe.atualizaNFSeTransmitida("Transmitida", numNFSe, NumeroDocumento, DataTransmitido)

            Dim log As New cLog
            log.LogNFSeTransmitida()

        End If

        frmNFSe_Home.rTxtRetorno.Text = frmNFSe_Home.rTxtRetorno.Text &
        trataRetorno.RecebeRetorno(retorno_Str) & vbCrLf

        rolarBarra()

    End Sub

End Class
