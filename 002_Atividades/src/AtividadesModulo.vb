' Holds the globals shared by the activities forms: connection strings, connections, commands,
' readers and session values. Fu_le_Meuini reads one key of estoque.ini in the application folder
' through the Win32 GetPrivateProfileString call, and App_Path supplies that folder for both the
' INI path and the empresa.mdb connection string.
Imports System.Data.OleDb

Module AtividadesModulo
    ''' <summary>
    ''' Field initializers run once, in declaration order, so this text is fixed when the module
    ''' starts; later changes to PastaSistema or NomeDoBancoDados do not reach it unless it is
    ''' reassigned.
    ''' </summary>
    Public ConnectionString As Object = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
    Public PathSistema As String
    Public Pathempresa As String
    Public CódigoDaEmpresa As Integer
    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public TipoBcoDados As String
    Public Conexao As OleDbConnection
    Public CódigoDoUsuário As String
    Public cmd As OleDbCommand
    Public Sql As String
    Public MySql As String
    Public MyDR As OleDbDataReader
    Public cmd2 As OleDbCommand
    Public Mysql2 As String
    Public MyDR2 As OleDbDataReader
    Public ConexaoEmpresa As OleDbConnection
    Public EmpresaRPT As String
    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public RelatorioTitulo As String
    Public CodEmpresa As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public ComparaAtividade As String
    Public paginaAtual As Integer = 1
    Public ArquivoIni As String = App_Path() & "estoque.ini"

    '***************************************
    ' Funçao Leitura de Arquivo INI.
    '***************************************
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" _
   (ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer

    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo L0
        Dim VL_OutLoop As Integer
        Dim VL_Return As String
        ' The API writes into this preallocated buffer and returns how many characters it copied,
        ' so Left keeps only the value; a missing key yields the empty default.
        VL_Return = Space(VL_Size)
        VL_OutLoop = GetPrivateProfileString(VL_Sec, VL_Key, "", VL_Return, Len(VL_Return), ArquivoIni)
        Fu_le_Meuini = Left(VL_Return, VL_OutLoop)
        Exit Function
L0:
        Fu_le_Meuini = ""
        Resume Next
    End Function

    Public Function App_Path() As String
        Return System.AppDomain.CurrentDomain.BaseDirectory
    End Function
End Module
