' Fields-only pair of a String code and its status text.
Namespace Model
Public Class StatusPedido
    Public codigo As String
    Public Status As String
End Class
End Namespace
