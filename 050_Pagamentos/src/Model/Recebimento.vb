' A mutable record of one receivable title, with plain public fields and no behaviour. Model and
' model name one namespace because VB names are case-insensitive.
Namespace Model
Public Class Recebimento
    Public NumeroTitulo As String
    Public IdCliente As Int32
    ''' <summary>
    ''' Tipo is an Int32 here, unlike the String Tipo of Pagamentos.
    ''' </summary>
    Public Tipo As Int32
    Public Emissao As Date
    Public Valor As Decimal
    Public Vencimento As Date
    Public Pagamento As Date
    Public ValorPago As Decimal
    Public Desconto As Decimal
    Public ValidadeDesconto As Date
    Public Acrescimo As Decimal
    Public Obs As String
    Public banco As String
    Public Agencia As String
    Public conta As String
    Public NumBanco As String
    Public NumOrigem As String
    Public flag As String
    Public CCusto As String
    Public Contábil As String
    Public comissRepres As Decimal
    Public comissVend As Decimal
    Public bordero As String
    Public vendedor As Int32
    Public CodRepres As Int32
End Class
End Namespace
