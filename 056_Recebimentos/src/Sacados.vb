''' <summary>
''' Plain data holder of eight public string fields, with no methods or validation; unset fields
''' stay Nothing.
''' </summary>
Public Class Sacados


    Public Nome As String
    Public Logradouro As String
    Public Número As String
    Public complemento As String
    Public bairro As String
    Public cep As String
    Public cidade As String
    Public estado As String


End Class
