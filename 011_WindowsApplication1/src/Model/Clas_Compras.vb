' Plain data holders with public fields and no behavior: Compras holds one purchase header (dates,
' supplier code, status, buyer) and Compras2 holds per-product lines with quantities, values and
' taxes.
Namespace Model
Public Class Compras
    Public Número As String
    Public DataPedido As Date
    Public CodFor As String
    Public Condições As String
    Public Obs As String
    Public DataPrevista As Date
    Public HoraPrevista As String
    Public DataRecebida As Date
    Public Contato As String
    Public situação As String
    Public comprador As String

End Class

Public Class Compras2

    ''' <summary>
    ''' Número is a Double here but a String in Compras, so matching the two requires a conversion.
    ''' </summary>
    Public Número As Double
    Public CodProduto As String
    Public DataEntrega As String
    Public Quantidade As Decimal
    Public un As String
    Public Valor As Decimal
    Public ValIpi As Decimal
    Public IcmsSubst As Decimal
    Public DataRecebida As Date
    Public QtdeRecebida As Decimal
    Public contador As Double
    Public NotaFiscal As String
    Public Comprador As String
    Public Frete As Decimal
    Public PerIpi As Decimal

End Class
End Namespace
