' Minimal record of a Double Código and a Nome string.
Namespace Model


Public Class Vendedores

    Public Código As Double
    Public Nome As String
End Class

End Namespace
