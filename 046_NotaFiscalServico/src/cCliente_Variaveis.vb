''' <summary>
''' Bundles a client record's values as public fields with no methods or checks, so callers set and
''' read each one directly. Unassigned fields keep the language defaults: Nothing for strings, zero
''' for numbers, False for ipisuspenso and Date.MinValue for the dates.
''' </summary>
Public Class cCliente_Variaveis
    Public CodigoCliente As Integer
    Public RazaoSocial As String
    Public Pessoa As String
    Public CgcCpf As String
    Public Rg_inscr As String
    Public classificação As String
    Public sexo As String
    Public nascto As Date
    Public anotações As String
    Public Cadastro As Date
    Public Alteração As Date
    Public seguimento As String
    Public Situação As String
    Public Representante As Integer
    Public Sobrenome As String
    Public profissão As String
    Public UltCompra As Date
    Public Email As String
    Public Regiao As String
    Public LimiteCredito As Decimal
    Public correspondência As String
    Public emailNfe As String
    Public suframa As String
    Public ipisuspenso As Boolean
    Public Regime As String
End Class
