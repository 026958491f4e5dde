' Holds one carrier record. Unlike the other model types, it uses auto-implemented properties
' instead of public fields. Every value is text except the Integer code and activity.
Namespace Model
Public Class Transportadora
    Public Property Código As Integer
    Public Property Empresa As String
    Public Property Fantasia As String
    Public Property Endereço As String
    Public Property Cidade As String
    Public Property Bairro As String
    Public Property Estado As String
    Public Property CEP As String
    ''' <summary>
    ''' CGC and cpf are separate text properties, and nothing here checks which one is filled or how
    ''' it is formatted.
    ''' </summary>
    Public Property CGC As String
    Public Property Inscrição As String
    Public Property Fone1 As String
    Public Property Ramal1 As String
    Public Property Fone2 As String
    Public Property Ramal2 As String
    Public Property Fax As String
    Public Property Contato As String
    Public Property Email As String
    Public Property Internet As String
    Public Property Situação As String
    Public Property Atividade As Integer
    Public Property cpf As String
    Public Property placaCarro As String
End Class
End Namespace
