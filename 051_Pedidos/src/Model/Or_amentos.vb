' Fields-only header record with Double número and cliente, a date, descriptive strings, six
' Anotação notes and three Label strings. Valor1 is a String while valor2 to Valor6 and Frete are
' Decimal, so the six values cannot be summed uniformly.
Namespace Model
Public Class Orçamentos
    Public número As Double
    Public Data As Date
    Public cliente As Double
    Public objeto As String
    Public marca As String
    Public modêlo As String
    Public côr As String
    Public série As String
    Public ano As String
    Public obs As String
    Public vendedor As String
    Public flag As String
    Public prazo As String
    Public condições As String
    Public Anotação1 As String
    Public Anotação2 As String
    Public Anotação3 As String
    Public Anotação4 As String
    Public Anotação5 As String
    Public Anotação6 As String
    Public Label14 As String
    Public Label15 As String
    Public Label22 As String
    Public Valor1 As String
    Public valor2 As Decimal
    Public Valor3 As Decimal
    Public Valor4 As Decimal
    Public Valor5 As Decimal
    Public Valor6 As Decimal
    Public Frete As Decimal
End Class
End Namespace
