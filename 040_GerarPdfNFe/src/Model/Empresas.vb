' Holds one record's identification, contact and address values as plain settable properties, with
' no logic or validation.
Namespace Model
Public Class Empresas
    Public Property código As Integer
    Public Property Empresa As String
    Public Property cgc As String
    Public Property Iestadual As String
    Public Property __Endereço As String
    Public Property Cidade As String
    Public Property Estado As String
    Public Property Cep As String
    Public Property Contato As String
    Public Property Fone As String
    Public Property Fax As String
    Public Property EndCobrança As String
    Public Property EndEntrega As String
    Public Property atualiza_pedido As String
    Public Property ibge As String
    Public Property bairro As String
    Public Property Numero As String
    Public Property Fantasia As String
    Public Property CodMunicipio As String
    Public Property Regime As String
    Public Property BancoDeDados As String
    ''' <summary>
    ''' Starts as a new empty Endereços when an Empresas is created, so it is not Nothing unless
    ''' reassigned. Nothing keeps it in step with the flat address strings above.
    ''' </summary>
    Public Property endereco As New Endereços
    Public Property IEST As String
End Class
End Namespace
