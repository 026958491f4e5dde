' Holds one company record as public String fields with no methods, so callers assign and read
' each field directly.
Imports System.Data.SqlClient

Namespace Model
Public Class Empresa

    ''' <summary>
    ''' Each field starts as Nothing and takes whatever text is assigned, with no parsing or checks.
    ''' </summary>
    Public Código As String
    Public Empresa As String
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
    ''' <summary>
    ''' Porta is also text, not a number.
    ''' </summary>
    Public Porta As String

End Class
End Namespace
