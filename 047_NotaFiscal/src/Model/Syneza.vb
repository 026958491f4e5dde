' Tax catalog row that LerItensDoPedido looks up by the product's NCM. A missing row or a null
' Descricao counts as an unknown NCM, and Ipi serves as the IPI percent. Each state sigla has its
' own Decimal field, and [TO] is bracketed because To is a keyword.
Namespace Model
Public Class Syneza
    Public Ipi As Decimal
    Public Iva As Decimal
    Public Codigo As String
    Public Descricao As String
    Public AP As Decimal
    Public BA As Decimal
    Public CE As Decimal
    Public DF As Decimal
    Public ES As Decimal
    Public GO As Decimal
    Public MA As Decimal
    Public MG As Decimal
    Public MS As Decimal
    Public MT As Decimal
    Public PA As Decimal
    Public PB As Decimal
    Public PE As Decimal
    Public PI As Decimal
    Public PR As Decimal
    Public RJ As Decimal
    Public RN As Decimal
    Public RO As Decimal
    Public RR As Decimal
    Public RS As Decimal
    Public SC As Decimal
    Public SE As Decimal
    Public SP As Decimal
    Public [TO] As Decimal
    Public AC As Decimal
    Public AL As Decimal
    Public AM As Decimal
    Public CST As String
    Public Cfop As String
End Class
End Namespace
