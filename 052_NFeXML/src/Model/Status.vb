' Holds mostly Double fields, with RetiradaSeq as Decimal, RetiradaDat as Date and CodPro and
' CodCli as Strings, each starting at its type's default.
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
End Class
End Namespace
