' One phone entry with Integer CodCli and Codigo, and type, contact, extension and number as text.
Namespace Model
Public Class Telefone
    Public CodCli As Integer
    Public Codigo As Integer
    Public Descricao As String
    Public tipo As String
    Public Contato As String
    Public Ramal As String
    Public Fone As String
End Class
End Namespace
