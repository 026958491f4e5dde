' Plain container of three text codes and a Decimal Pacote that defaults to 0.
Namespace Model
Public Class CodOriginalFor

    Public CodFor As String
    Public CodPro As String

    Public CodOriginal As String

    Public Pacote As Decimal
End Class
End Namespace
