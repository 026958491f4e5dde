''' <summary>
''' The company database's connection settings, read from the INI's [conexao] section by IniciaEmp01.
''' </summary>
Module NFSe
    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public TipoBcoDados As String
End Module
