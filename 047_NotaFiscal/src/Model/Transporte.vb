' Carrier record. When the invoice's carrier is found, AbrirNotaFiscal copies Empresa, código,
' cgc, endereço, cidade and estado into the transport fields; the rest is contact and status data.
Namespace Model
Public Class Transporte
    Public código As Integer
    Public Empresa As String
    Public fantasia As String
    Public endereço As String
    Public cidade As String
    Public bairro As String
    Public estado As String
    Public cep As String
    Public cgc As String
    Public inscrição As String
    Public fone1 As String
    Public ramal1 As String
    Public fone2 As String
    Public ramal2 As String
    Public fax As String
    Public contato As String
    Public email As String
    Public site As String
    Public situação As String
    Public atividade As Integer
End Class
End Namespace
