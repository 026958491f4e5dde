' Plain record of an intermediary's CNPJ and company name, both text.
Namespace Model
Public Class Intermediador
    Public CNPJ As String
    Public empresa As String
End Class
End Namespace
