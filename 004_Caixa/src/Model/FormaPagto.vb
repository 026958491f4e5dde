' Holds one payment method as public fields with no logic. The two Booleans read False until they
' are set.
Namespace Model
Public Class FormaPagto
    Public CódigoPagto As Integer
    Public DescriçãoPagto As String
    Public valor As Decimal
    Public Cupom As String
    Public tipo As String
    Public insererecebimento As Boolean
    Public receberpago As Boolean
    Public documento As String
End Class
End Namespace
