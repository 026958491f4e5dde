' Holds a code and a name, with Código stored as a Double.
Namespace Model
Public Class Vendedores
    Public Código As Double
    Public Nome As String

End Class
End Namespace
