' Public-field record with no logic, grouping an entry's dates, amounts, bank and document
' strings, linked orders and operator.
Namespace Model
Public Class Caixa
    Public lancamento As Double
    Public data As DateTime
    Public DC, Recebimento, documento, banco, agencia As String
    Public vencto As DateTime
    Public valor As Decimal
    Public pedidos As String
    Public valorRecebido As Decimal
    Public operador As String
    Public Obs As String
End Class
End Namespace
