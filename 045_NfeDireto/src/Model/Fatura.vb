' Holds one invoice header: parties, dates, tax bases and totals, volume and carrier data, and the
' key, receipt, status, reason and protocol text. Money fields are Decimal and start at zero, and
' Número is a String, so invoice numbers compare as text.
Namespace Model
Public Class Fatura
    Public CodigoCliente As Integer
    Public Número As String
    Public Controle As String
    Public Emissão As Date
    Public Saída As Date
    ''' <summary>
    ''' CodigoCliente and Cliente are both Integer client fields; check which one a caller fills
    ''' before relying on either.
    ''' </summary>
    Public Cliente As Integer
    Public Transportadora As Integer
    Public Estado As String
    Public Natureza As String
    Public Quantidade As Decimal
    Public BaseIcms As Decimal
    Public ValorIcms As Decimal
    Public BaseSubst As Decimal
    Public IcmSubst As Decimal
    Public TotalProdutos As Decimal
    Public Frete As Decimal
    Public Seguro As Decimal
    Public Despesa As Decimal
    Public BaseIpi As Decimal
    Public ValorIpi As Decimal
    Public IcmsIsento As Decimal
    Public IcmsOutras As Decimal
    Public IpiIsento As Decimal
    Public IpiOutras As Decimal
    Public TotalNota As Decimal
    Public Obs As String
    Public flag As String
    Public Pedido As String
    Public vendedor As Integer
    Public Endereço As String
    Public Bairro As String
    Public Cidade As String
    Public Cep As String
    Public Fone As String
    ''' <summary>
    ''' QteVolume, NúmeroVolume and PesoBruto are Strings, unlike the Decimal amounts, so they need
    ''' parsing before any arithmetic.
    ''' </summary>
    Public QteVolume As String
    Public valiss As Decimal
    Public valir As Decimal
    Public Serviços As String
    Public ValServiço As Decimal
    Public tipo As String
    Public Desconto As Decimal
    Public EspécieVolume As String
    Public MarcaVolume As String
    Public NúmeroVolume As String
    Public PesoBruto As String
    Public TipoFrete As String
    Public TranspPlaca As String
    Public TranspUf As String
    Public TotalPis As Decimal
    Public TotalCofins As Decimal
    Public IcmsSubstTrib As Decimal
    Public Condição As Integer
    Public Chave As String
    Public Recibo As String
    Public Status As String
    Public Motivo As String
    Public Protocolo As String
    ''' <summary>
    ''' vTotTrib is a String, while every other total here is Decimal.
    ''' </summary>
    Public vTotTrib As String
End Class
End Namespace
