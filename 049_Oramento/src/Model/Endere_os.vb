' Holds one address as public fields; CodCli and Codigo are the only integers, and every other
' value, CEP included, is text.
Namespace Model
Public Class Endereços
    Public CodCli As Int32

    Public Codigo As Int32

    Public Descricao As String

    Public Rua As String

    Public Numero As String

    Public Complemento As String

    Public Bairro As String

    Public Cidade As String

    Public CEP As String

    Public Estado As String

    Public CodMunicípio As String
End Class
End Namespace
