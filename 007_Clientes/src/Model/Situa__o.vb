' Holds an Integer code and a description, with no behaviour.
Namespace Model
Public Class Situação
    Public código As Integer
    Public Descrição As String
End Class
End Namespace
