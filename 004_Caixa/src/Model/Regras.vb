' Holds one rule row as public fields, mostly text codes keyed by fields such as estado, cfop,
' pessoa and regime.
Namespace Model
Public Class Regras
    Public codigoNFE As Integer
    Public estado As String
    Public sitTributaria As String
    Public sitTributariaNfe As String
    Public cfop As String
    ''' <summary>
    ''' compoeTotal is a String, while permiteIcms and operacaoPropria are Booleans that default to
    ''' False.
    ''' </summary>
    Public compoeTotal As String
    Public permiteIcms As Boolean
    Public operacaoPropria As Boolean
    Public mensagem1 As String
    Public mensagem2 As String
    Public pis As String
    Public cofins As String
    Public opcao1 As String
    Public opcao2 As String
    Public cfopEntrada As String
    Public natureza As String
    Public pessoa As String
    Public tipoPis As String
    Public tipoCofins As String
    Public sitTribIpi As String
    Public classeEnqIpi As String
    Public codEnqIpi As String
    Public regime As String
End Class
End Namespace
