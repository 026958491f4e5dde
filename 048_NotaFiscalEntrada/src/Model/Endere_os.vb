Namespace Model
Public Class Endereços

    Public CodCli As Integer 'int chaveexterna

    ''' <summary>
    ''' Auto-numbered by the database; reads 0 until a value is loaded or assigned.
    ''' </summary>
    Public Codigo As Integer 'int padrão, autonumérico, chave primária

    Public Descricao As String 'Varchar(30)

    Public Rua As String 'Varchar(50)

    Public Numero As String 'Varchar(50)

    Public Complemento As String 'Varchar(50)

    Public Bairro As String 'Varchar(50)

    Public Cidade As String 'Varchar(50)

    ''' <summary>
    ''' CEP is text, so leading zeros and any mask characters survive.
    ''' </summary>
    Public CEP As String 'Varchar(50)

    Public Estado As String 'Varchar(50)

    Public CodMunicípio As String 'Varchar(50)

    Public Latitude As String 'Varchar(50)

    Public Longitude As String 'Varchar(50)

End Class
End Namespace
