' Fields-only record tying a customer and order, both Strings, to a product with quantity, value,
' date, String hora and a pagto date.
Namespace Model
Public Class Retira
    Public Cliente As String
    Public pedido As String
    Public produto As String
    Public lançamento As Double
    Public referência As String
    Public qte As Decimal
    Public data As Date
    Public hora As String
    Public valor As Decimal
    Public vendedor As Double
    Public flag As String
    Public desconto As Decimal
    Public acrescimo As Decimal
    Public pagto As Date
End Class

End Namespace
