''' <summary>
''' Holds one address as bare public fields: the Integers CodCli and Codigo default to zero, and
''' every other field is a String that defaults to Nothing.
''' </summary>
Public Class cEnderecosCli_Variaveis
    Public CodCli As Integer
    Public Codigo As Integer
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
