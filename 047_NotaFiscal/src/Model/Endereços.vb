' Address record keyed by CodCli and Codigo. Verifica_Cliente shows it and uses its Estado to load
' the state's rates.
Namespace Model
Public Class Endereços
    Public CodCli As Integer
    Public Codigo As Integer
    Public Bairro As String
    Public CEP As String
    Public Cidade As String
    Public CodMunicípio As String
    Public Complemento As String
    Public Descricao As String
    Public Estado As String
    Public Numero As String
    Public Rua As String
End Class
End Namespace
