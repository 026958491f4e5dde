' Holds one budget header as public fields without logic; número and cliente are Double, data is a
' Date, and frete and the numbered values are Decimal.
Namespace Model
Public Class Orçamentos
    Public número As Double

    Public data As Date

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

    ''' <summary>
    ''' Anotação1 to Anotação6 and Valor1 to Valor6 are six separately declared slots each rather
    ''' than arrays, so adding a seventh means adding a new field.
    ''' </summary>
    Public Anotação1 As String

    Public Anotação2 As String

    Public Anotação3 As String

    Public Anotação4 As String

    Public Anotação5 As String

    Public Anotação6 As String

    Public Label14 As String

    Public Label15 As String

    Public Label22 As String

    Public Valor1 As Decimal

    Public Valor2 As Decimal

    Public Valor3 As Decimal

    Public Valor4 As Decimal

    Public Valor5 As Decimal

    Public Valor6 As Decimal

    Public frete As Decimal


End Class
End Namespace
