' Data-only record with public fields and no behavior; lançamento is a Double and valor a Decimal.
Imports Microsoft.VisualBasic

Namespace Model
    Public Class Caixa
        Public lançamento As Double
        Public Data As DateTime
        Public DC As String
        Public Recebimento As String
        Public documento As String
        Public valor As Decimal
        Public pedidos As String
        Public obs As String

    End Class
End Namespace
