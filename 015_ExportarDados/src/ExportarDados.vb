' Keeps project-wide state and helpers in one module: public OleDb connection, command and reader
' objects, origin and destination connection strings, and company, user and database settings held
' as strings. Helpers return the executable's folder, reorder a date string, transform a password
' character by character, and read estoque.ini through the Win32 profile-string API. The path
' fields are built from App_Path when the module initializes, before any helper runs.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System

Module ExportarDados

    Public Indice As Integer
    Public mysql As String
    Public conexao As OleDb.OleDbConnection
    Public mydr As OleDb.OleDbDataReader
    Public cmd As OleDb.OleDbCommand 'comando 
    Public ConexaoOrigem As OleDb.OleDbConnection
    Public ConexaoDestino As OleDb.OleDbConnection

    Public ConnectionStringOrigem As String
    Public ConnectionStringDestino As String

    Public códigodaEmpresa As String
    Public NomeDaEmpresa As String
    Public NomeDoUsuário As String
    Public CodigoDoUsuario As String
    Public CodigoDoUsuario1 As String
    Public AtualizaPedido As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public PathSistema As String
    Public Pathempresa As String
    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public TipoBcoDados As String
    Public caminho As String

    Public Conexaoempresa As New OleDb.OleDbConnection
    ''' <summary>
    ''' empresa.mdb in the program's folder, as the other parts open it.
    ''' </summary>
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb;User Id=admin;Password=;"

    Public connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\emp01.mdb;User Id=admin;Password=;"

    ''' <summary>
    ''' BaseDirectory is the executable's folder; the path fields above and below are built from it
    ''' once, at module initialization.
    ''' </summary>
    Public Function App_Path() As String
        'Retorna o Caminho do arquivo executável
        App_Path = System.AppDomain.CurrentDomain.BaseDirectory
    End Function

#Region "      Funções para Scripts do Banco    "

    Public ArquivoIni As String = App_Path() & "estoque.ini"

#End Region

#Region "       Converter Datas Amercianas para Tipo SQL     "

    ''' <summary>
    ''' Cuts fixed positions (characters 7–10, 4–5 and 1–2) and joins them with slashes, so
    ''' dd/mm/yyyy text becomes yyyy/mm/dd; nothing is parsed or checked, and an empty input returns
    ''' two slashes.
    ''' </summary>
    Public Function ConverteDataSQL(ByVal data As String)
        Dim data2
        data2 = Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
        Return data2
    End Function

#End Region

#Region "    Criptografa e Descriptografa senha    "

    ''' <summary>
    ''' Replaces each character of the trimmed input with the one whose code is its own code XOR
    ''' twice its 1-based position, e.g. 'A' (65) at position 1 gives 65 Xor 2 = 67, which is 'C';
    ''' an empty input returns Nothing because strRetorno is never assigned.
    ''' </summary>
    Public Function CripSenha(ByVal strSenha As String) As String
        Dim strCaractere As String
        Dim strRetorno As String
        Dim i As Integer
        strSenha = Trim(strSenha)
        For i = 1 To Len(strSenha)
            strCaractere = CStr(Asc(Mid(strSenha, i, 1)))
            strCaractere = CStr(Chr(CInt(Trim(Str(Val(strCaractere) Xor (i * 2))))))
            strRetorno = strRetorno & strCaractere
        Next
        Return strRetorno
    End Function

#End Region

#Region "     Manipulação Arquivos INI    "


    Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    ''' <summary>
    ''' Reads VL_Key from section VL_Sec of ArquivoIni into a buffer of VL_Size spaces; the API
    ''' returns how many characters it copied, and Left drops the unused padding, so a missing key
    ''' yields the empty default.
    ''' </summary>
    Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String

        On Error GoTo L0

        Dim VL_Ficha As String
        Dim VL_Default As String
        Dim VL_Strings As String
        Dim VL_Lenght As Integer
        Dim VL_Return As Integer
        Dim VL_File As String

        VL_Default = ""
        VL_Ficha = Space(VL_Size)
        VL_Lenght = Len(VL_Ficha)
        VL_File = ArquivoIni

        VL_Return = GetPrivateProfileString(VL_Sec, VL_Key, VL_Default, VL_Ficha, VL_Lenght, VL_File)

        VL_Strings = Left(VL_Ficha, VL_Return)

        Fu_le_Meuini = VL_Strings
        Exit Function

' Any error sets the empty default, and Resume Next continues after the failing statement, so the
' later steps still run and can overwrite that result.
L0:
        Fu_le_Meuini = VL_Default
        Resume Next

    End Function

#End Region

End Module
