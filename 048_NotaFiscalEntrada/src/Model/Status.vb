' Plain container; the counters are Double while UltNSU and MaxNSU are String, so comparing those
' two numerically needs a conversion.
Namespace Model
Public Class Status
    Public PedidoVenda As Double
    Public NúmeroFatura As Double
    Public NúmeroConsumo As Double
    Public NúmeroServiço As Double
    Public CheckOut As Double
    Public RetiradaDat As Date
    Public RetiradaSeq As Decimal
    Public NúmeroFaturaIn As Double
    Public Duplicata As Double
    Public CodPro As String
    Public CodCli As String
    Public UltNSU As String
    Public MaxNSU As String

End Class
End Namespace
