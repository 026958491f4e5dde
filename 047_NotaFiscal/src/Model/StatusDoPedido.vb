' Plain order status record: numeric Codigo, Status text and an Add field.
Namespace Model
Public Class StatusDoPedido
    Public Add As String
    Public Codigo As Integer
    Public Status As String
End Class
End Namespace
