' Instalment row of an invoice: value and due date are typed, while Emissao is kept as text.
Namespace Model
Public Class WDuplicatas
    Public cliente As Integer
    Public Duplicata As String
    Public Emissao As String
    Public NotaFiscal As String
    Public Valor As Decimal
    Public Vencto As Date
    Public Vendedor As Integer
End Class
End Namespace
