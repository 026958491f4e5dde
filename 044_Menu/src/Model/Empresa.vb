' Holds one company record as public String fields with no behaviour: registration, address and
' contact data, then database connection settings, all set and read directly by callers.
Namespace Model
Public Class Empresa
    ''' <summary>
    ''' Every field is a String, even numbers, ports and flags, so any parsing or checking falls to
    ''' the code that reads them.
    ''' </summary>
    Public Código As String
    Public CódigoOriginal As String
    Public cgc As String
    Public IEstadual As String
    Public Endereço As String
    Public Numero As String
    Public Bairro As String
    Public Cidade As String
    Public Estado As String
    Public Cep As String
    Public Contato As String
    Public Fone As String
    Public Fax As String
    Public EndCobrança As String
    Public EndEntrega As String
    Public Atualiza_Pedido As String
    Public Ibge As String
    Public Fantasia As String
    Public CodMunicipio As String
    Public Regime As String
    Public BancoDeDados As String
    Public NomeDoUsuario As String
    Public Servidor As String
    Public NomeDoBanco As String
    Public Usuario As String
    Public Senha As String
    Public TipoDataSQL As String
    Public TipoBcoDados As String
    Public Porta As String
    Public Licença As String
    Public chave As String

End Class
End Namespace
