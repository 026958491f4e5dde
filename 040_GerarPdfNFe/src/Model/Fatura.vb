' Holds one invoice's header, totals, carrier and authorization data as plain auto-implemented
' properties with no validation or behavior, plus two nested objects created with each instance.
Namespace Model
Public Class Fatura
    ''' <summary>
    ''' CodigoCliente and Cliente are separate Integer properties, and nothing here keeps them in
    ''' step.
    ''' </summary>
    Property CodigoCliente As Integer
    Property dataAutorizacao As DateTime
    Property Número As String
    Property Controle As String
    Property Emissão As DateTime
    Property Saída As DateTime
    Property Cliente As Integer

    Property Transportadora As Integer

    ''' <summary>
    ''' Estado starts as Nothing until it is set, as does every String property here; Decimal and
    ''' Integer properties start at zero and DateTime ones at DateTime.MinValue.
    ''' </summary>
    Property Estado As String
    Property Natureza As String
    Property Quantidade As Decimal
    Property BaseIcms As Decimal
    Property ValorIcms As Decimal
    Property BaseSubst As Decimal
    Property IcmSubst As Decimal
    Property TotalProdutos As Decimal
    Property Frete As Decimal
    Property Seguro As Decimal
    Property Despesa As Decimal
    Property BaseIpi As Decimal
    Property ValorIpi As Decimal
    Property IcmsIsento As Decimal
    Property IcmsOutras As Decimal
    Property IpiIsento As Decimal
    Property IpiOutras As Decimal
    Property TotalNota As Decimal
    Property Obs As String
    Property flag As String
    Property Pedido As Integer
    Property vendedor As Integer
    Property Endereço As String
    Property Bairro As String
    Property Cidade As String
    Property Cep As String
    Property Fone As String
    ''' <summary>
    ''' QteVolume, NúmeroVolume and PesoBruto are Strings while PesoLiquido is Decimal, so any
    ''' arithmetic on them needs a conversion first.
    ''' </summary>
    Property QteVolume As String
    Property valiss As Decimal
    Property valir As Decimal
    Property Serviços As String
    Property ValServiço As Decimal
    Property tipo As String
    Property Desconto As Decimal
    Property EspécieVolume As String
    Property MarcaVolume As String
    Property NúmeroVolume As String
    Property PesoBruto As String
    Property TipoFrete As String
    Property TranspPlaca As String
    Property TranspUf As String
    Property TotalPis As Decimal
    Property TotalCofins As Decimal
    Property IcmsSubstTrib As Decimal
    Property Condição As Integer
    Property Chave As String
    Property Recibo As String
    Property Status As String
    Property Motivo As String
    Property Protocolo As String
    Property vII As Decimal

    


    ''' <summary>
    ''' Both nested objects are built when a Fatura is constructed, so they are not Nothing unless a
    ''' caller assigns Nothing.
    ''' </summary>
    Property infNfe() As InfNfe = New InfNfe()
    Property ideNfe() As ideNfe = New ideNfe
    Property PesoLiquido As Decimal
    Property vTotTrib As Decimal
End Class
End Namespace
