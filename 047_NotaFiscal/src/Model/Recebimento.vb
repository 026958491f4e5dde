' Plain receivable record identified by NumeroTitulo and IdCliente. Amounts, discount and
' surcharge are Decimal and the dates are Date, while the bank details, flag and bordero are text.
' vendedor and CodRepres each have their own commission field.
Namespace Model
Public Class Recebimento
    Public NumeroTitulo As String
    Public IdCliente As Integer
    Public Emissao As Date
    Public Valor As Decimal
    Public Vencimento As Date
    Public Tipo As Integer
    Public Pagamento As Date
    Public ValorPago As Decimal
    Public Desconto As Decimal
    Public ValidadeDesconto As Date
    Public Acrescimo As Decimal
    Public Obs As String
    Public banco As String
    Public Agencia As String
    Public conta As String
    Public vendedor As Integer
    Public NumBanco As String
    Public NumOrigem As String
    Public flag As String
    Public CCusto As String
    Public Contábil As String
    Public CodRepres As Integer
    Public comissRepres As Decimal
    Public comissVend As Decimal
    Public bordero As String
End Class
End Namespace
