Namespace Model
Public Class Telefone
    Public CodCli As Integer
    Public Codigo As Integer
    Public Descricao As String
    Public Telefone As String
    Public Contato As String
    Public Ramal As String
    ''' <summary>The number, under the name the invoice export reads it by.</summary>
    Public ReadOnly Property c As String
        Get
            Return Telefone
        End Get
    End Property
End Class
End Namespace
