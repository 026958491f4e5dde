' Two-field record whose codigo is a Double, not an integer type.
Namespace Model


Public Class Região
    Public codigo As Double
    Public Descricao As String

End Class

End Namespace
