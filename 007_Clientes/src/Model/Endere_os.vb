' Field-only holder for one client address row; only the two keys are Integer, while number, CEP
' and coordinates are text.
Namespace Model
Public Class Endereços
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
    Public Latitude As String
    Public Longitude As String
End Class
End Namespace
