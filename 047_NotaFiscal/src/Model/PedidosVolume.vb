' Plain record of a volume range of an order: its numbers, dimensions and weights, freight,
' status, and the invoice with its value.
Namespace Model
Public Class PedidosVolume
    Public número As Decimal
    Public volumes As Integer
    Public VolumeInicio As Integer
    Public VolumeFim As Integer
    Public largura As Decimal
    Public Altura As Decimal
    Public Profundidade As Decimal
    Public PesoProduto As Decimal
    Public PesoEmbalagem As Decimal
    Public PesoTotal As Decimal
    Public ValorFrete As Decimal
    Public Status As String
    Public NotaFiscal As String
    Public ValorNfe As Decimal
End Class
End Namespace
