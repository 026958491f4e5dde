' Plain container; valor is Decimal and emissão holds Date.MinValue when unset.
Namespace Model
Public Class NFEntrada

    Public NFiscal As String
    Public CodFor As String
    Public Chave As String
    Public valor As Decimal
    Public emissão As Date


End Class
End Namespace
