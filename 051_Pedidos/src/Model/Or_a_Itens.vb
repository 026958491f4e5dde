' Fields-only line record; qte is a String while valor and descto are Decimal, so the quantity has
' to be parsed before any arithmetic.
Namespace Model
Public Class Orça_Itens
    Public número As Double
    Public produto As String
    Public qte As String
    Public valor As Decimal
    Public descricao As String
    Public descto As Decimal
    Public pedido As String
    Public referência As String
    Public dataentrega As Date
    Public original As String
    Public BaseIcmsST As Decimal
    Public ValIcmsST As Decimal
    Public NumPedido As Double
    Public Lançamento As Double
End Class
End Namespace
