' Plain tax rule record. It pairs state, person type, regime and nature with CFOPs, the ICMS, IPI,
' PIS and COFINS situations and types, messages, options, CBenef, the IBS/CBS CST and cClassTrib,
' and a legal text. Only operacaoPropria and permiteIcms are Booleans.
Namespace Model
Public Class Regras
    Public codigoNFE As Integer
    Public cfop As String
    Public cfopEntrada As String
    Public classeEnqIpi As String
    Public codEnqIpi As String
    Public cofins As String
    Public compoeTotal As String
    Public estado As String
    Public mensagem1 As String
    Public mensagem2 As String
    Public natureza As String
    Public opcao1 As String
    Public opcao2 As String
    Public operacaoPropria As Boolean
    Public permiteIcms As Boolean
    Public pessoa As String
    Public pis As String
    Public regime As String
    Public sitTribIpi As String
    Public sitTributaria As String
    Public sitTributariaNfe As String
    Public tipoCofins As String
    Public tipoPis As String
    Public CBenef As String
    Public IBS_CST As String
    Public IBS_cClassTrib As String
    Public DispositivoLegal As String
End Class
End Namespace
