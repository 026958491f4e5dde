' Holds one Telefone record; CodCli and Codigo are Integers and the rest are Strings.
Namespace Model
Public Class Telefone


    Public CodCli As Integer
    Public Codigo As Integer
    Public Descricao As String
    Public Telefone As String
    Public Contato As String
    Public Ramal As String
   
End Class
End Namespace
