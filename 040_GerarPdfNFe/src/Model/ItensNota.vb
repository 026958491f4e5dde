' Describes one invoice line as mutable auto-properties with no logic, mixing identifiers,
' quantity, price and tax amounts; nothing is derived, so callers must fill each related value
' themselves.
Namespace Model
Public Class ItensNota
    Public Property estoqueReferencia As String
    Public Property CodigoCliente As Integer
    Public Property NúmeroDaNota As String
    Public Property Código As String
    Public Property lançamento As Integer
    Public Property Descrição As String
    ''' <summary>
    ''' Quantities and money use Decimal, so base-ten amounts such as 0.1 are stored exactly; unset
    ''' Decimal and Integer members read as zero.
    ''' </summary>
    Public Property Qtde As Decimal
    Public Property Un As String
    Public Property Unitário As Decimal
    ''' <summary>
    ''' Total is never computed here: setting Qtde to 2 and Unitário to 10 leaves Total at 0 until
    ''' it is assigned.
    ''' </summary>
    Public Property Total As Decimal
    Public Property PercIcms As Decimal
    Public Property PerIpi As Decimal
    Public Property Classificação As String
    Public Property BaseIcms As Decimal
    Public Property BaseIpi As Decimal
    Public Property ValIcms As Decimal
    Public Property ValIpi As Decimal
    Public Property flag As String
    Public Property NumPedido As Integer
    Public Property PercIcmsSubst As Decimal
    Public Property PercRedIcmsSubst As Decimal
    Public Property BaseIcmsSubst As Decimal
    Public Property MargemIcmsSubst As Decimal
    Public Property PercRedBaseIcms As Decimal
    Public Property ValIcmsSubst As Decimal
    Public Property ValPis As Decimal
    Public Property ValCofins As Decimal
    Public Property IcmsSubstTrib As Decimal
    Public Property seq As Integer
    Public Property cfop As String
    ''' <summary>
    ''' ValorIcmsSubst and ValIcmsSubst are independent storage, so writing one does not update the
    ''' other.
    ''' </summary>
    Public Property ValorIcmsSubst As Decimal
    Public Property desconto As Decimal
    Public Property syneza As String
    Public Property SitTrib As String
    ''' <summary>
    ''' This field is separate from SitTrib, just as syneza is from Classificação. Setting one
    ''' leaves the other unchanged.
    ''' </summary>
    Public Property Sittributária As String
    Public Property rateioFrete As Decimal
    Public Property CompoeTotal As String
    Public Property PedidoCompra As String
    Public Property ItemCompra As String
    Public Property ItemPedido As String
    Public Property codBarras As String
    Public Property ncm As String
End Class
End Namespace
