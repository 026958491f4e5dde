' A plain data holder for one customer record. It has no logic; callers fill it and read it
' directly.
Namespace Model
Public Class Clientes
    Public Property isIsento As Integer
    Public Property CodigoCliente As Integer
    Public Property RazaoSocial As String
    Public Property Pessoa As String
    Public Property CgcCpf As String
    Public Property Rg_inscr As String
    Public Property classificação As String
    Public Property sexo As String
    Public Property nascto As Date
    Public Property anotações As String
    Public Property Cadastro As Date
    Public Property Alteração As Date
    Public Property seguimento As String
    Public Property Situação As String
    Public Property Representante As Integer
    Public Property Sobrenome As String
    Public Property profissão As String
    Public Property UltCompra As Date
    Public Property Email As String
    Public Property Regiao As String
    Public Property LimiteCredito As Decimal
    Public Property correspondência As String
    Public Property emailNfe As String
    Public Property suframa As String
    Public Property ipisuspenso As Boolean
    ''' <summary>
    ''' This property is not created by the class, so it stays Nothing until a caller assigns an
    ''' Endereços instance.
    ''' </summary>
    Public Property endereco As Endereços
End Class
End Namespace
