' Plain data holder for one client, with public fields and no behaviour. Dates are DateTime, the
' credit limit is Decimal, and ipisuspenso, BloquearFrete and GerarBoleto are Boolean. EnvioEmail
' reads RazaoSocial and Email from the instances BLL.Clientes returns.
Namespace Model
Public Class Clientes
    Public CodigoCliente As Integer
    Public RazaoSocial As String
    Public Pessoa As String
    Public CgcCpf As String
    Public Rg_inscr As String
    Public classificação As String
    Public sexo As String
    Public nascto As DateTime
    Public anotações As String
    Public Cadastro As DateTime
    Public Alteração As DateTime
    Public seguimento As String
    Public Situação As String
    Public Representante As Integer
    Public Sobrenome As String
    Public profissão As String
    Public UltCompra As DateTime
    Public Email As String
    Public Regiao As String
    Public LimiteCredito As Decimal
    Public correspondência As String
    Public emailNfe As String
    Public suframa As String
    Public ipisuspenso As Boolean
    Public Parametro1 As String
    Public parametro2 As String
    Public BloquearFrete As Boolean
    Public GerarBoleto As Boolean
End Class
End Namespace
