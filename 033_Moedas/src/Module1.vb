' Holds program-wide state shared by the forms: connection strings, INI settings, the current
' company and user, and ADO.NET connection, command, reader and adapter fields that each form
' reassigns. Fu_le_Meuini reads one INI key through the Win32 profile API. App_Path supplies the
' base directory that the paths here are built from, and these field initializers run when the
' module is first used.
Imports System.Runtime.InteropServices

Module Module1

    Public CódigoDaEmpresa As Integer
    ''' <summary>
    ''' App_Path is joined with no separator added, so the INI file is looked up directly in the
    ''' base directory string as returned.
    ''' </summary>
    Public ArquivoIni As String = App_Path() & "estoque.ini"

    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\empresa.mdb" & ";User Id=admin;Password=;"
    Public ConnectionStringempresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\empresa.mdb" & ";User Id=admin;Password=;"


    'Variáveis Visual Basic.Net para INI
    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    ''' <summary>
    ''' moedas compares the first three characters of this value with "SQL" to choose its insert
    ''' statement.
    ''' </summary>
    Public TipoBcoDados As String

    Public Conexao As OleDb.OleDbConnection
    Public ConexaoReceber01 As OleDb.OleDbConnection
    Public Conexaoempresa As OleDb.OleDbConnection
    Public cmd As OleDb.OleDbCommand
    Public Tela As String
    Public Sql As String
    Public MySql As String
    Public MyDR As OleDb.OleDbDataReader
    Public Descrição As String
    Public Código As String
    Public valor As String

    ' Dados da empresa que acessou o Sistema
    Public Empresa As String
    Public CodEmpresa As String
    Public NomeDaEmpresa As String
    Public NomeDoUsuário As String
    Public CódigoDoUsuário As String
    Public AtualizaPedido As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String

    Public da As OleDb.OleDbDataAdapter
    Public ds As DataSet
    Public dv As DataView

    Public CodigoDoUsuario As String
    Public PathSistema As String
    Public Pathempresa As String


    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo Le_Meu_Ini_Err
        Dim RetStr As String
        Dim WrkStr As String
        Dim VL_RetVal As Integer
        Dim VL_RetLen As Integer
        Dim Def As String = ""
        Dim NomedoArquivoIni As String

        ' The API writes into this space-filled string, so its length is the most characters that
        ' can come back, including the terminating null.
        WrkStr = Space(VL_Size)
        VL_RetLen = Len(WrkStr)
        NomedoArquivoIni = ArquivoIni

        ' The API returns the count of characters copied, not counting the null, and a missing key
        ' yields the empty default with count 0; for example, a 6-character value in a 255-space
        ' buffer returns 6, and Left keeps just those 6.
        VL_RetVal = GetPrivateProfileString(VL_Sec, VL_Key, Def, WrkStr, VL_RetLen, NomedoArquivoIni)
        RetStr = Left(WrkStr, VL_RetVal)
        Return RetStr

Le_Meu_Ini_Err:
        ' Resume Next continues after the failing statement, so if the API call fails VL_RetVal
        ' stays 0 and an empty string is returned.
        RetStr = Def
        Resume Next
    End Function

    Function App_Path() As String
        App_Path = AppDomain.CurrentDomain.BaseDirectory
    End Function

    Declare Function GetSystemDirectory Lib "kernel32" _
        Alias "GetSystemDirectoryA" _
        (ByVal lpBuffer As String, _
                  ByVal nSize As Integer) _
        As Integer
    Declare Function GetWindowsDirectory Lib "kernel32" _
        Alias "GetWindowsDirectoryA" _
        (ByVal lpBuffer As String, _
        ByVal nSize As Integer) _
        As Integer

End Module
