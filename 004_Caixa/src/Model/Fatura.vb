' Holds one invoice as public fields with no behaviour. It gathers the header, the customer and
' carrier codes, the volumes, and many Decimal tax and total amounts, plus fields named for an
' electronic-note key, receipt, status and protocol. Unset Decimals read 0, unset dates read
' 1/1/0001, and unset Booleans read False.
Namespace Model
Public Class Fatura
    ''' <summary>
    ''' Both CodigoCliente and Cliente are Integers, and nothing in this class keeps them equal.
    ''' </summary>
    Public CodigoCliente As Integer
    Public Número As String
    Public Controle As String
    Public Emissão As Date
    Public Saída As Date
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
    Public Pedido As Integer
    Public vendedor As Integer
    Public Endereço As String
    Public Bairro As String
    Public Cidade As String
    Public Cep As String
    Public Fone As String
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
    ''' <summary>
    ''' PesoBruto is a String while PesoLiquido below is a Decimal, so the two must be converted
    ''' before they can be compared or added.
    ''' </summary>
    Public PesoBruto As String
    Public TipoFrete As String
    Public TranspPlaca As String
    Public TranspUf As String
    Public TotalPis As Decimal
    Public TotalCofins As Decimal
    Public IcmsSubstTrib As Decimal
    Public Condição As Integer
    Public FormaPagto As Integer
    Public vTotTrib As Decimal
    Public Chave As String
    Public Recibo As String
    Public Status As String
    Public Motivo As String
    Public Protocolo As String
    ''' <summary>
    ''' These two Booleans default to False, so a new Fatura has both off until they are assigned.
    ''' </summary>
    Public ConsumidorFinal As Boolean
    Public CompradorPresente As Boolean
    Public Sinal As Decimal
    Public Saldo As Decimal
    Public DifIcms As Decimal
    ''' <summary>
    ''' Fields from vBCUFDest to vICMSUFRemet are Decimals, so their rates and amounts keep exact
    ''' decimal digits.
    ''' </summary>
    Public vBCUFDest As Decimal
    Public pFCPUFDest As Decimal
    Public pICMSInter As Decimal
    Public pDifAliqICMS As Decimal
    Public pICMSInterPart As Decimal
    Public vFCPUFDest As Decimal
    Public vICMSTotalUFDest As Decimal
    Public vICMSUFDest As Decimal
    Public vICMSUFRemet As Decimal
    Public PesoLiquido As Decimal
    Public Finalidade As String
    Public Modelo As String
    Public FormaDePagamento As String

End Class
End Namespace
