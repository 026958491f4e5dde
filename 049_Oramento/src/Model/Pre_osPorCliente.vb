' Holds one per-client price entry as public fields; codes and quantity are Long, money values are
' Decimal, and data and hora are separate Date fields.
Namespace Model
Public Class PreçosPorCliente
    Public cliente As Long

    Public docto As Long

    Public produto As String

    Public referência As String

    Public data As Date

    Public qte As Long

    Public valor As Decimal

    Public desconto As Decimal

    Public acrescimo As Decimal

    Public hora As Date

    Public vendedor As Long

End Class
End Namespace
