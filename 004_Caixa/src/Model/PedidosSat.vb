' Holds one SAT receipt record as public fields with no logic. Pedido and nCFe are Doubles, and
' Valor is a Decimal.
Namespace Model
Public Class PedidosSat
    Public Pedido As Double
    Public Contador As Integer
    Public Data As Date
    Public Hora As Date
    Public Flag As String
    Public Motivo As String
    Public Chave As String
    Public nCFe As Double
    Public Valor As Decimal
    Public CPF As String

End Class
End Namespace
