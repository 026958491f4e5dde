' Holds a stock movement as public fields with no behaviour; amounts use Decimal, and the date and
' the time are kept in two separate Date fields.
Namespace Global.Model
''' <summary>
''' One row of the stock movement (Movimento) table.
''' </summary>
Public Class Movimento
    Public lançamento As Integer
    Public CodPro As String
    Public Data As Date
    Public referência As String
    Public tipo As String
    Public CliFor As Integer
    Public NumDoc As String
    Public qte As Decimal
    Public qteAnterior As Decimal
    Public Custo As Decimal
    Public ValUnitário As Decimal
    Public desconto As Decimal
    Public acrescimo As Decimal
    Public atualizado As String
    Public vendedor As Integer
    Public Hora As Date
    Public cliente As String
End Class
End Namespace
