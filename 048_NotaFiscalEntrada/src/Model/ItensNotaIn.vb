' Plain container of public fields with no calculation; totals, bases and tax values are stored as
' given, so no field is derived from another and any total must be computed and assigned by the
' caller.
Namespace Model
Public Class ItensNotaIn

    ''' <summary>
    ''' Codfor is Integer here, while NFEntrada and CodOriginalFor keep CodFor as String, so joining
    ''' them needs a conversion.
    ''' </summary>
    Public Codfor As Integer
    Public Nfiscal As String
    Public coditem As String
    Public referência As String
    ''' <summary>
    ''' lançamento is Double, unlike the Decimal fields, so it is subject to binary floating-point
    ''' rounding.
    ''' </summary>
    Public lançamento As Double
    Public descrição As String
    Public un As String
    Public qte As Decimal
    Public unitário As Decimal
    Public classificação As String
    Public tributado As String
    Public pericm As Decimal
    Public peripi As Decimal
    Public valipi As Decimal
    Public ValIcms As Decimal
    ''' <summary>
    ''' dataentrada holds Date.MinValue when not assigned.
    ''' </summary>
    Public dataentrada As Date
    Public flag As String
    Public AVista As Decimal
    Public Tabela As Decimal
    Public Promoção As Decimal
    Public totitem As Decimal
    Public encargos As Decimal
    Public atacadoQte As Decimal
    Public atacadoValor As Decimal
    Public ValorIcmsSubst As Decimal
    Public sittributária As String
    Public IcmsProd As Decimal
    Public Sittributaria2 As String
    Public BaseIcms As Decimal
    Public BaseIcmsSubst As Decimal
    Public Cfop As String
    Public frete As Decimal
    Public desconto As Decimal
    Public PercIcmsST As Decimal
    Public BaseIcmsST As Decimal
    Public PercRedBCST As Decimal
    Public CstPis As String
    Public CstCofins As String
    Public BasePis As Decimal
    Public BaseCofins As Decimal
    Public ValorPis As Decimal
    Public ValorCofins As Decimal
    Public PedidoCompra As String
    Public ItemPedidoCompra As String
    Public CodOrigFor As String
    Public CodBarras As String
    Public Seguro As Decimal
    Public VOutro As Decimal

End Class
End Namespace
