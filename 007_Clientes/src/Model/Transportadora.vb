' Field-only holder for one Transportadora record. The code is a Double and Atividade an Integer,
' while every other field, phones and CNPJ included, is text.
Namespace Model
Public Class Transportadora
    Public Código As Double
    Public Empresa As String
    Public Fantasia As String
    Public Endereço As String
    Public Cidade As String
    Public Bairro As String
    Public Estado As String
    Public Cep As String
    Public CNPJ As String
    Public IEstadual As String
    Public Fone1 As String
    Public Ramal1 As String
    Public Fone2 As String
    Public Ramal2 As String
    Public Fax As String
    Public Contato As String
    Public email As String
    Public WebSite As String
    Public Situação As String
    Public Atividade As Integer
End Class
End Namespace
