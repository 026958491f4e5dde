Namespace Model
''' <summary>
''' One invoice line, carrying its invoice number in NúmeroDaNota. Near-duplicate fields sit side by
''' side: ValIcmsSubst and ValorIcmsSubst, SitTrib and Sittributária, Classificação and syneza.
''' Check which one a caller reads before changing either. SitTribIPI is Decimal here, but
''' Regras.SitTribIPI is a String.
''' </summary>
Public Class ItensNota
    Public NúmeroDaNota As String
    Public CodigoProduto As String
    Public lançamento As Integer
    Public Descrição As String
    Public Qtde As Decimal
    Public Un As String
    Public Unitário As Decimal
    Public Total As Decimal
    Public PercIcms As Decimal
    Public PerIpi As Decimal
    Public Classificação As String
    Public BaseIcms As Decimal
    Public BaseIpi As Decimal
    Public ValIcms As Decimal
    Public ValIpi As Decimal
    Public flag As String
    Public NumPedido As String
    Public PercIcmsSubst As Decimal
    Public PercRedIcmsSubst As Decimal
    Public BaseIcmsSubst As Decimal
    Public MargemIcmsSubst As Decimal
    Public PercRedBaseIcms As Decimal
    Public ValIcmsSubst As Decimal
    Public ValPis As Decimal
    Public ValCofins As Decimal
    Public IcmsSubstTrib As Decimal
    Public seq As Integer
    Public cfop As String
    Public ValorIcmsSubst As Decimal
    Public desconto As Decimal
    Public syneza As String
    Public SitTrib As String
    Public Sittributária As String
    Public RateioFrete As Decimal
    Public CompoeTotal As String
    Public PedidoCompra As String
    Public ItemCompra As String
    Public PCredSN As Decimal
    Public VCredIcmsSN As Decimal
    Public Imposto As Decimal
    Public SitTribIPI As Decimal
    Public cEnqIPI As String

End Class
End Namespace
