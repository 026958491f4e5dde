' Cancels an issued service invoice. cancelaNFSe stores the invoice number in numNFSe, gets the
' path of the generated cancellation XML and passes it to enviaXMLCancel. enviaXMLCancel sends the
' file's content to the web service and, when the reply reports success, marks the invoice
' Cancelada and logs it. The status update reads the number from numNFSe, so that field must be
' set before sending. Every reply is appended to the home form's text box.
Imports NotaFiscalServico.mGeral
Imports System.Xml
Imports System.Xml.Linq

Public Class cCancelaRPS_NFSe

    Private geraXMLCancel As New cGeraXMLCancelamento
    Private numNFSe As String = String.Empty

    Friend Sub cancelaNFSe(numNota)
        numNFSe = numNota
        enviaXMLCancel(geraXMLCancel.GeraXMLCancelamento(numNota))

    End Sub


    Private Sub enviaXMLCancel(caminhoXMLCancel As String)

        'Envia o XML.
        Dim retorno_Str As String
        Dim retorno_XDoc As XDocument
        Dim cancelada As String
        Dim trataRetorno As New cTrataRetornos
        Dim NFSe As New cNFSe_controll
        Dim doc As New Xml.XmlDocument

        'Carrega o XML para a string.
        doc.Load(caminhoXMLCancel)
        Dim XMLCancel As String = doc.InnerXml

        'Cria o custoumbinding.
        Dim custont As New classCustomBinding
        custont.CustomBinding()

        frmNFSe_Home.rTxtRetorno.Text = frmNFSe_Home.rTxtRetorno.Text & "Enviando XML de Cancelamento" & vbCrLf

        'Envia o XML e recebe o retorno na variável.
        retorno_Str = String.Empty
        retorno_Str = custont.WebService.CancelamentoNFe(1, XMLCancel)

        'Carrega o retorno de sucesso na variável.
        retorno_XDoc = XDocument.Parse(retorno_Str)
        ' Value reads the first Sucesso element; if the reply has none, the result is Nothing and
        ' the invoice status is left unchanged.
        cancelada = retorno_XDoc.Descendants("Sucesso").Value

        If cancelada = "true" Then

            NFSe.atualizaNFSe("Cancelada", numNFSe, "")

            Dim log As New cLog
            log.LogNFSeCancelada()

        End If

        frmNFSe_Home.rTxtRetorno.Text = frmNFSe_Home.rTxtRetorno.Text &
        trataRetorno.RecebeRetorno(retorno_Str) & vbCrLf

        rolarBarra()

    End Sub

End Class
