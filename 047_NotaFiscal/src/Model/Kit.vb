' One component row; VerificarKit multiplies Qtde by the order quantity.
Namespace Model
Public Class Kit
    Public Codpro As String
    Public Item As String
    Public Qtde As Decimal
    Public Valor As Decimal
    Public Referência As String
End Class
End Namespace
