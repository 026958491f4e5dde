' Holds one budget item as public fields with no logic; número, NumPedido and Lançamento are
' Double, while the money fields are Decimal.
Namespace Model
Public Class Orça_itens
    Public número As Double

    Public produto As String

    Public qte As Decimal

    Public descricao As String

    Public valor As Decimal

    Public descto As Decimal

    Public pedido As String

    ''' <summary>
    ''' dataentrega is kept as a String, not a Date, so any date parsing is left to the code that
    ''' reads it.
    ''' </summary>
    Public dataentrega As String

    Public referência As String

    Public Original As String

    Public BaseIcmsST As Decimal

    Public ValIcmsST As Decimal

    Public NumPedido As Double

    Public Lançamento As Double

    Public ValorIpi As Decimal

    Public ValorIcmsST As Decimal

    Public ValorFrete As Decimal

End Class
End Namespace
