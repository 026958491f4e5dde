' Holds one cash entry as public fields with no logic. Any field left unset keeps its language
' default: Nothing for strings, zero for numbers, and 1/1/0001 for dates.
Namespace Model
Public Class Caixa
    ''' <summary>
    ''' Unlike the other amounts, lancamento is a Double, while valor and valorRecebido are Decimal.
    ''' </summary>
    Public lancamento As Double
    Public data As Date
    Public DC As String
    Public Recebimento As String
    Public documento As String
    Public banco As String
    Public agencia As String
    Public vencto As Date
    Public valor As Decimal
    Public pedidos As String
    Public valorRecebido As Decimal
    Public operador As String
    Public Obs As String
End Class
End Namespace
