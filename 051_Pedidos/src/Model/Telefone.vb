' Fields-only phone record keyed by Integer CodCli and Codigo; number and extension are Strings.
Namespace Model
Public Class Telefone

    Public CodCli As Integer
    Public Codigo As Integer
    Public Descricao As String
    Public TipoFone As String
    Public Telefone As String
    Public Contato As String
    Public Ramal As String
End Class
End Namespace
