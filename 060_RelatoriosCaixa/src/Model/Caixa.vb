' Holds one cash-register entry as plain public fields with no logic of its own; whatever code
' uses it sets and reads them directly.
Namespace Model
Public Class Caixa
    Public lancamento As Double
    Public data As DateTime
    Public DC As String
    Public Recebimento As String
    Public documento As String
    Public banco As String
    Public agencia As String
    Public vencto As DateTime
    Public valor As Decimal
    Public pedidos As String
    Public valorRecebido As Decimal
    Public operador As String
    Public Obs As String


End Class
End Namespace
