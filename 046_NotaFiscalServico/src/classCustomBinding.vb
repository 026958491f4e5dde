Imports System.ServiceModel
Imports System.ServiceModel.Channels

''' <summary>
''' Builds the client of the city's LoteNFe web service: SOAP 1.2 over HTTPS with the company's certificate. The
''' address is the INI's [NotaFiscalServico] WebService, or the city's address when that is empty.
''' </summary>
Public Class classCustomBinding

    Public Const EnderecoPrefeitura As String = "https://nfe.prefeitura.sp.gov.br/ws/lotenfe.asmx"

    Public WebService As WebServiceNFSe.LoteNFeSoapClient

    Public Sub CustomBinding()
        Dim endereco As String = Trim(Fu_le_Meuini("NotaFiscalServico", "WebService", 200))
        If endereco = "" Then endereco = EnderecoPrefeitura

        Dim binding As New CustomBinding()
        binding.Elements.Add(New TextMessageEncodingBindingElement(MessageVersion.Soap12, System.Text.Encoding.UTF8))

        Dim transporte As HttpTransportBindingElement
        If endereco.StartsWith("https:", StringComparison.OrdinalIgnoreCase) Then
            transporte = New HttpsTransportBindingElement() With {.RequireClientCertificate = True}
        Else
            transporte = New HttpTransportBindingElement()
        End If
        transporte.MaxReceivedMessageSize = 10485760
        binding.Elements.Add(transporte)

        WebService = New WebServiceNFSe.LoteNFeSoapClient(binding, New EndpointAddress(endereco))
        WebService.ClientCredentials.ClientCertificate.Certificate = configControll.buscaCert(serialCertDigital)
    End Sub

End Class
