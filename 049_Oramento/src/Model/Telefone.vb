' Holds one phone entry as public fields; only CodCli and Codigo are integers, while Telefone and
' Ramal are text.
Namespace Model
Public Class Telefone
    Public CodCli As Int32

    Public Codigo As Int32

    Public Descricao As String

    Public Telefone As String

    Public Contato As String

    Public Ramal As String


End Class
End Namespace
