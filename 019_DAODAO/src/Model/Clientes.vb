Namespace Global.Model
''' <summary>
''' The customer as the web-shop import reads and fills it. anotações is a StringBuilder that the
''' readers append to; dates stay Date.MinValue until assigned.
''' </summary>
Public Class Clientes
    Public CodigoCliente As Integer
    Public RazaoSocial As String
    Public Pessoa As String
    Public CgcCpf As String
    Public Rg_inscr As String
    Public classificação As Integer
    Public sexo As String
    Public nascto As Date
    Public anotações As New System.Text.StringBuilder
    Public Cadastro As Date
    Public seguimento As Integer
    Public Situação As Integer
    Public Representante As Integer
    Public Sobrenome As String
    Public profissão As String
    Public UltCompra As Date
    Public Email As String
    Public Regiao As Integer
    Public LimiteCredito As Decimal
    Public correspondência As Integer
    Public emailnfe As String
    Public suframa As String
    Public IpiSuspenso As Boolean
End Class
End Namespace
