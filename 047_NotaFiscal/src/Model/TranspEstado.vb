' Plain record pairing a numeric código with a state.
Namespace Model
Public Class TranspEstado
    Public código As Integer
    Public Estado As String
End Class
End Namespace
