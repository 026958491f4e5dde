' Holds a salesperson's code, name, commission rate and contact details as public fields with no
' logic.
Namespace Model
Public Class Vendedor
    Public código As Long
    Public nome As String
    Public comissão As Decimal
    Public Endereco As String
    Public NomeCompleto As String
    Public Cargo As String
    Public Bairro As String
    Public Cidade As String
    Public Estado As String
    Public Telefone As String

End Class
End Namespace
