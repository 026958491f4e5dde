' Payment form; DescriçãoPagto picks the matching NF-e payment type.
Namespace Model
Public Class FormaPagto
    Public CódigoPagto As Integer
    Public DescriçãoPagto As String
    Public ReceberPago As Boolean
End Class
End Namespace
