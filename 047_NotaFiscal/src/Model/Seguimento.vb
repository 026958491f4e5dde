' Plain record of a numeric code and its description.
Namespace Model
Public Class Seguimento
    Public Código As Integer
    Public descrição As String
End Class
End Namespace
