Namespace Global.Model
''' <summary>
''' An item of a web-shop order; the freight is an item of its own (produto "00001").
''' </summary>
Public Class ItensDoPedido
    Public número As Double
    Public lançamento As Integer
    Public produto As String
    Public Descrição As String
    Public qte As Decimal
    Public valor As Decimal
    Public NCM As String
    Public CST As String
    Public CEST As String
End Class
End Namespace
