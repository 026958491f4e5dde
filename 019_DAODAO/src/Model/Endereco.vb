Namespace Global.Model
''' <summary>
''' The customer's address as the web-shop order gives it.
''' </summary>
Public Class Endereco
    Public Rua As String
    Public Numero As String
    Public Complemento As String
    Public Bairro As String
    Public Cidade As String
    Public Estado As String
    Public CEP As String
End Class
End Namespace
