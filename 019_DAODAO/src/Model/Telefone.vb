Namespace Global.Model
''' <summary>
''' A customer's phone; the web-shop order keeps its phones on the Pedido (Fone1, Fone2).
''' </summary>
Public Class Telefone
End Class
End Namespace
