' Fields-only record with a Double code and a text description.
Namespace Model
Public Class Região
    Public codigo As Double
    Public Descricao As String
End Class
End Namespace
