' Plain item record: número, NumPedido and Lançamento are Double, qte, valor, descto and the
' IcmsST fields are Decimal, and dataentrega is a String.
Namespace Model

Public Class Orça_itens
    Public número As Double
    Public produto As String
    Public qte As Decimal
    Public descricao As String
    Public valor As Decimal
    Public descto As Decimal
    Public pedido As String
    Public dataentrega As String
    Public referência As String
    Public Original As String
    Public BaseIcmsST As Decimal
    Public ValIcmsST As Decimal
    Public NumPedido As Double
    Public Lançamento As Double
End Class
End Namespace
