' Public fields for an invoice header; an unset Emissao holds Date.MinValue, and unset totals hold
' zero.
Namespace Model
Public Class Nfe
    Public Número As String
    Public Série As String
    Public Emissao As Date
    Public TotalProdutos As Double
    Public TotalNota As Double
    Public CFOP As String
    Public ChaveAcesso As String
End Class
End Namespace
