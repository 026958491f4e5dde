' Plain record pairing state and municipality codes with their names.
Namespace Model
Public Class IBGE
    Public UF As String
    Public Estado As String
    Public NomeUF As String
    Public Munic As String
    Public NomeMunic As String
End Class
End Namespace
