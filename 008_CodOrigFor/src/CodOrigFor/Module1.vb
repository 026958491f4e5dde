' Holds the program's shared global state: database settings, OleDb connection, command and reader
' slots, and report filter and title strings. It also declares Win32 profile and directory
' functions from kernel32. Fu_le_Meuini reads one key from estoque.ini in the application folder
' through GetPrivateProfileString. escapaLike prepares text for literal matching in a LIKE
' pattern.
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Namespace CodOrigFor
Module Module1

#Region "DECLARAÇÕES"

    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public TipoBcoDados As String
    ''' <summary>
    ''' Auto lets the runtime pick the Unicode or ANSI entry point. The ByVal String buffer is
    ''' filled in place, which is why callers must pass it pre-sized.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" Alias _
"GetPrivateProfileString" (ByVal lpAppName As String, _
ByVal lpKeyName As String, _
ByVal lpDefault As String, _
ByVal lpReturnedString As String, _
ByVal nSize As Int32, _
ByVal lpFileName As String) As Int32

    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" Alias _
        "WritePrivateProfileString" (ByVal lpAppName As String, _
        ByVal lpKeyName As String, _
        ByVal lpString As String, _
        ByVal lpFileName As String) As Int32

    ''' <summary>
    ''' These two bind explicitly to the ANSI "A" entry points instead of using Auto.
    ''' </summary>
    Public Declare Function GetSystemDirectory Lib "kernel32" Alias _
                        "GetSystemDirectoryA" (ByVal lpBuffer As String, _
                        ByVal nSize As Int32) As Int32

    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias _
                        "GetWindowsDirectoryA" (ByVal lpBuffer As String, _
                        ByVal nSize As Int32) As Int32

    Public Conexao As OleDbConnection
    Public Conexaoempresa As OleDbConnection

    Public cmd As OleDbCommand
    Public cmd2 As OleDbCommand

    Public Sql As String
    Public MySql As String
    Public MyDR As OleDbDataReader
    Public MyDR2 As OleDbDataReader
    Public MySql2 As String

    ''' <summary>
    ''' Built during module initialization from App_Path, so both strings point at empresa.mdb
    ''' beside the executable.
    ''' </summary>
    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
    Public ConnectionStringempresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\empresa.mdb;User Id=admin;Password=;"

    Public Function App_Path() As String
        Return (AppDomain.CurrentDomain.BaseDirectory)
    End Function

    ''' <summary>
    ''' BaseDirectory normally ends with a separator, so the file name is appended directly.
    ''' </summary>
    Public ArquivoIni As String = App_Path() & "estoque.ini"

    Public Empresa As String
    Public NomeDoBancoDados As String
    Public PastaSistema As String
    Public BancoDeDados As String
    Public CodEmpresa As String
    Public CódigoDaEmpresa As String
    Public NomedaEmpresa As String
    Public NomeEmpresa As String
    Public ws_CodPro As String
    Public Ws_Filtro As String
    Public FiltrosRelatorio1 As String
    Public RelatorioTitulo As String
    Public paginaAtual As String
    Public CodigoForRPT As String
    Public fornRazaoRPT As String
    Public CodProRPT As String
    Public CodOriginalRPT As String
    Public estoquedescricaoRPT As String


    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo L0
        Dim VL_ret As String = "", VL_Texto As String = "", VL_Ln As Integer = 0, VL_Nome_do_Ini As String = ""
        ' The buffer length caps how much of the value can be returned.
        Dim VL_Buffer As String = Space(VL_Size)
        VL_Ln = Len(VL_Buffer)
        VL_Nome_do_Ini = ArquivoIni
        VL_Ln = GetPrivateProfileString(VL_Sec, VL_Key, VL_ret, VL_Buffer, VL_Ln, VL_Nome_do_Ini)
        ' The API returns the count of characters copied, so Left drops the trailing padding. For
        ' example, with VL_Size 50 and the value "SERVER1", the call returns 7 and the result is
        ' "SERVER1".
        VL_Texto = Left(VL_Buffer, VL_Ln)
        Return VL_Texto
L0:
        VL_Texto = VL_ret
        Resume Next
        Return VL_Texto
    End Function

#End Region

    ''' <summary>
    ''' Wraps each of the four characters *, %, [ and ] in brackets so it matches literally in a
    ''' LIKE pattern. For example, "50%" becomes "50[%]", and every other character is copied
    ''' unchanged.
    ''' </summary>
    Friend Function escapaLike(ByVal s As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In s
            Select Case c
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(c).Append("]")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function
End Module
End Namespace
