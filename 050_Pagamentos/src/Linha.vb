''' <summary>
''' Plain data holder pairing a supplier name with a Decimal amount, both public mutable fields.
''' </summary>
Public Class Linha
    Public NomeFornecedor As String
    Public Valor As Decimal
End Class
