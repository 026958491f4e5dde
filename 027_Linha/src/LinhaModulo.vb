' Holds the program's shared state as public module fields: Jet connection strings, OleDb
' connection, command and reader slots, and report layout values such as fonts, margins and page
' counters. Fu_le_Meuini reads settings from the INI file named by ArquivoIni through the Win32
' profile API. App_Path supplies the base directory that the connection-string and INI-path
' initializers are built from. CripSenha scrambles a password by XORing each character code with
' twice its position.
Imports System.Drawing.Printing

Module LinhaModulo

    Public CódigoDaEmpresa As Integer
    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public TipoBcoDados As String
    Public PathSistema As String
    Public Pathempresa As String
    Public CódigoDoUsuário As String
    Public Conexao As System.Data.OleDb.OleDbConnection
    Public ConexaoIbge As System.Data.OleDb.OleDbConnection
    Public cmd As System.Data.OleDb.OleDbCommand
    Public Sql, MySql As String
    Public MyDR As OleDb.OleDbDataReader
    Public cmd2 As System.Data.OleDb.OleDbCommand
    Public Mysql2 As String
    Public MyDR2 As OleDb.OleDbDataReader
    Public ConexaoEmpresa As System.Data.OleDb.OleDbConnection
    Public EmpresaRPT As String
    Public da As System.Data.OleDb.OleDbDataAdapter
    Public ds As System.Data.DataSet
    Public dv As System.Data.DataView
    Public CodEmpresa, NomeDaEmpresa As String
    Public NomeDoUsuário, CodigoDoUsuario As String
    ''' <summary>
    ''' Both Jet connection strings point at database files in the application base directory, with
    ''' the admin user and an empty password.
    ''' </summary>
    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\emp01.mdb;User Id=admin;Password=;"
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;" ' string de conexão com a empresa
    ''' <summary>
    ''' Read by Fu_le_Meuini on every call, so it must be set before any settings are read.
    ''' </summary>
    Public ArquivoIni As String = App_Path() & "estoque.ini"
    Public AtualizaPedido As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public LinhasPorPagina As Integer
    Public LinhaAtual As Integer
    Public PosicaoDaLinha As Integer
    ''' <summary>
    ''' Page counting starts at 1.
    ''' </summary>
    Public paginaAtual As Integer = 1
    Public fonteTitulo As Font
    Public fonteRodape As Font
    Public fonteNormal As Font
    Public margemEsq, margemSup, margemDir, margemInf As Single
    Public RelatorioTitulo As String
    Public ComparaLinha As String

    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" _
    (ByVal lpAppName As String, ByVal lpKeyName As String,
    ByVal lpDefault As String, ByVal lpReturnedString As String,
    ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (
    ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String,
    ByVal lpFileName As String) As Integer

    Public Declare Function GetSystemDirectory Lib "kernel32" Alias _
    "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias _
    "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    ''' <summary>
    ''' Fills a buffer of VL_Size spaces and lets GetPrivateProfileString write into it, relying on
    ''' Declare marshaling of the ByVal string. It then keeps only the first VL_RetLen characters
    ''' the API reports. For example, VL_Size 50 and a stored value of 7 characters returns just
    ''' those 7. Values longer than the buffer come back cut short. On a runtime error the result
    ''' falls back to VL_Default.
    ''' </summary>
    Function Fu_le_Meuini(VL_Sec As String, VL_Key As String, VL_Size As Integer) As String

        On Error GoTo Fim_de_sub
        Dim VL_Default, VL_IniString As String
        Dim VL_Len, VL_RetLen As Integer
        VL_Default = ""
        VL_IniString = Space(VL_Size)
        VL_Len = Len(VL_IniString)
        VL_RetLen = GetPrivateProfileString(VL_Sec, VL_Key, VL_Default,
        VL_IniString, VL_Len, ArquivoIni)
        Fu_le_Meuini = Left(VL_IniString, VL_RetLen)

        Exit Function
Fim_de_sub:
        Fu_le_Meuini = VL_Default
        Resume Next


    End Function



    Function App_Path() As String

        Return AppDomain.CurrentDomain.BaseDirectory

    End Function


    Function CripSenha(ByVal strSenha As String) As String

        Dim strAux As String
        Dim strAux2 As String
        Dim I As Integer

        strSenha = Trim(strSenha)

        For I = 1 To Len(strSenha)

            strAux2 = Asc(Mid(strSenha, I, 1))

            ' Str adds a leading space before positive numbers, and Trim removes it. Val and the
            ' implicit conversion to integer turn the text back into numbers for the Xor and for
            ' Chr.
            strAux2 = Chr(Trim(Str(Val(strAux2) Xor (I * 2))))

            strAux = strAux & strAux2

        Next

        CripSenha = strAux

    End Function


End Module
