' Plain container of public, mutable String fields with no logic; the trailing notes give column
' sizes, but the fields themselves accept text of any length.
Namespace Model
Public Class Empresa
    ''' <summary>
    ''' Código is declared String despite its integer note, so numeric key values must be converted
    ''' to text on assignment.
    ''' </summary>
    Public Código As String 'int(9) AutoInteiro ChavePrimaria
    Public Empresa As String 'Varchar(60)
    Public cgc As String 'Varchar(20)
    Public IEstadual As String 'Varchar(40)
    Public Endereço As String 'Varchar(90)
    Public Numero As String
    Public Bairro As String 'varchar(60)
    Public Cidade As String 'varchar(60)
    Public Estado As String 'Varchar(15)
    Public Cep As String 'varchar(20)
    Public Contato As String 'Varchar(30)
    Public Fone As String 'Varchar(25)
    Public Fax As String 'Varchar(25)
    Public EndCobrança As String '   char(1)
    Public EndEntrega As String '       char(1)
    Public Atualiza_Pedido As String 'char(1)
    Public Ibge As String
    Public Fantasia As String 'Varchar(50)
    Public CodMunicipio As String
    Public Regime As String
    Public BancoDeDados As String 'Varchar(50)
    Public NomeDoUsuario As String
    Public Ativo As String
    Public Servidor As String
    Public NomeDoBanco As String
    Public Usuario As String
    Public Senha As String
    Public TipoDataSQL As String
    Public TipoBcoDados As String
    ''' <summary>
    ''' Porta is a String, so any numeric use needs a conversion.
    ''' </summary>
    Public Porta As String
    Public NomeFilial As String
    Public RazãoSocial As String

End Class
End Namespace
