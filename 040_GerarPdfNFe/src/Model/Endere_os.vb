' Holds one address as plain settable properties with no logic. CodCli and Codigo are Integers
' that default to 0, and every other member is a String that defaults to Nothing.
Namespace Model
Public Class Endereços
    Public Property CodCli As Integer
    Public Property Codigo As Integer
    Public Property Descricao As String
    Public Property Rua As String
    Public Property Numero As String
    Public Property Complemento As String
    Public Property Bairro As String
    Public Property Cidade As String
    Public Property CEP As String
    Public Property Estado As String
    Public Property CodMunicípio As String
    Public Property Pais As String
    Public Property telLocal As String

End Class
End Namespace
