' Holds one ItensNota record as public fields with no logic, so Decimal amounts start at 0 and
' Strings at Nothing until filled.
Namespace Model
Public Class ItensNota
    ''' <summary>
    ''' NúmeroDaNota is a String like Fatura.Número, unlike the Integer NumPedido below.
    ''' </summary>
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
    Public NumPedido As Integer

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
    ''' <summary>
    ''' ValorIcmsSubst sits beside ValIcmsSubst as a separate Decimal, and the class does not keep
    ''' them in step.
    ''' </summary>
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
    ''' <summary>
    ''' SitTribIPI is Decimal here, while Regras and Produtos hold a field of the same name as a
    ''' String.
    ''' </summary>
    Public SitTribIPI As Decimal
    Public cEnqIPI As String
End Class
End Namespace
