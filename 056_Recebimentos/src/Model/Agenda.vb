' Plain data holder for a scheduled title: its number, supplier id, dates, amount, cost center,
' payment method and bank details. Every member is a public field, so nothing checks or converts
' values when they are assigned.
Namespace Model
Public Class Agenda

    Public NumeroTitulo As String
    Public IdFornecedor As Integer
    Public Tipo As Integer
    Public Emissao As Date
    Public Valor As Decimal
    Public Vencimento As Date
    Public Obs As String
    Public NumTitulo As String
    Public CCusto As String
    Public documento As String
    Public Parcelas As String
    Public ContaContabil As String
    Public FormaPagamento As String
    Public TipoPagamento As String
    Public Banco As String
    Public Agencia As String
    Public AgenciaDC As String
    Public ContaCorrente As String
    Public ContaCorrenteDC As String
    Public DocTedFin As String
    Public CgcCpf As String
    Public RGIE As String
    Public UltimaParcela As Date
    Public tipoparcela As String

End Class
End Namespace
