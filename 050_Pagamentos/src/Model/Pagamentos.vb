' A mutable record of one payment title: public fields only, with no constructor, methods or
' checks, so callers set and read each field directly and any rule between fields lives elsewhere.
Namespace model
Public Class Pagamentos
    Public NumeroTitulo As String
    Public IdFornecedor As Int64
    Public Tipo As String
    Public Emissao As Date
    Public Valor As Decimal
    Public Vencimento As Date
    ''' <summary>
    ''' Date is a value type, so an unset Pagamento holds Date.MinValue rather than an empty value.
    ''' </summary>
    Public Pagamento As Date
    Public Desconto As Decimal
    Public ValidadeDesconto As Date
    Public Acrescimo As Decimal
    Public Obs As String
    ''' <summary>
    ''' This field is separate from NumeroTitulo, and nothing here keeps the two in step.
    ''' </summary>
    Public NumTitulo As String
    Public Banco As String
    Public Agencia As String
    Public conta As String
    Public CCusto As String
    Public cheque As String
    Public NotaFiscal As String
    Public Parcela As String
    Public NumBanco As String
    Public Bordero As String
    Public CodBarras As String
    Public Referência As String
    Public ValorPago As Decimal
    Public DocTedFin As String
    Public TipoPagamento As String
    Public FormaDePagamento As String
    Public DCconta As String
    Public DCAgencia As String
    Public ContaContabil As String
    Public TipoDespesa As String
    Public Agendado As Boolean
    Public Autorizado As Boolean
End Class
End Namespace
