' Holds application-wide state shared by the forms: one connection, command, adapter, DataSet and
' SQL strings that each form reuses, and connection strings pointing Jet OLE DB at empresa.mdb in
' the executable's base directory. It also declares Win32 calls for INI files and the system and
' Windows folders, with Fu_le_Meuini wrapping the INI read for the file in ArquivoIni. Because
' these fields are shared, a form that reassigns Conexao or ds replaces whatever another form set
' last.
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports System.Data.OleDb 

Module Module1

    Public Conexao As OleDbConnection
    Public ConexaoReceber01 As OleDbConnection ' quando o sistema e chamado através do menu principal
    Public Conexaoempresa As OleDbConnection
    Public CódigoDaEmpresa As Integer
    Public Servidor, NomeDoBanco, UsuarioSql, senhaSQL, TipoDataSql, TipoBcoDados As String
    Public cmd As OleDbCommand
    ''' <summary>
    ''' App_Path is called once when the module initializes, so both connection strings keep the
    ''' base directory found at startup.
    ''' </summary>
    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
    Public ConnectionStringempresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
    Public Sql, MySql As String
    Public MyDR As OleDbDataReader
    Public Cidade, Empresa, CodEmpresa, NomeDaEmpresa, NomeDoUsuário, CódigoDoUsuário, AtualizaPedido As String
    Public ArquivoIni As String = App_Path() & "estoque.ini"
    Public BancoDeDados, PastaSistema, NomeDoBancoDados As String

    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public dv As DataView

    Public Function App_Path() As String

        Return AppDomain.CurrentDomain.BaseDirectory

    End Function

    ''' <summary>
    ''' Auto lets the runtime choose the ANSI or Unicode entry point; the ByVal string is the buffer
    ''' the API writes the value into.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" Alias "GetPrivateProfileString" _
   (ByVal lpAppName As String, ByVal lpKeyName As String, _
    ByVal lpDefault As String, ByVal lpReturnedString As String, _
    ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" Alias "WritePrivateProfileString" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    ' Cria função para realizar a leitura no arquivo .ini

    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        ' On any error the function returns VL_Default, the empty string.
        On Error GoTo Fu_le_Erro
        Dim VL_Retorno As String
        Dim VL_Default As String = ""
        Dim VL_LineReturn As String
        Dim VL_SizeLine As Integer              '' Tamanho da linha lida
        Dim VL_FileName As String               '' Nome do arquivo .ini
        Dim VL_StrInt As Integer                '' Ã‚â€¡rmazena a leitura do arquivo .ini
        ' The buffer is pre-filled with VL_Size spaces to give the API room. It returns the count
        ' of characters copied, and Left cuts off the padding: with VL_Size 50 and a stored value
        ' of 8 characters, the result is those 8 characters.
        VL_LineReturn = Space(VL_Size)
        VL_SizeLine = Len(VL_LineReturn)        '' Lê o tamanho da linha
        VL_FileName = ArquivoIni            '' Retorna o nome do arquivo .ini
        VL_StrInt = GetPrivateProfileString(VL_Sec, VL_Key, VL_Default, VL_LineReturn, VL_SizeLine, VL_FileName)
        VL_Retorno = Left(VL_LineReturn, VL_StrInt)
        Fu_le_Meuini = VL_Retorno
        Exit Function
Fu_le_Erro:
        Fu_le_Meuini = VL_Default
        Resume Next

    End Function

    ''' <summary>
    ''' These declarations use the ANSI "A" entry points and fill the caller's pre-sized string
    ''' buffer.
    ''' </summary>
    Public Declare Function GetSystemDirectory Lib "kernel32" Alias _
    "GetSystemDirectoryA" (ByVal lpBuffer As String, _
    ByVal nSize As Integer) As Integer


    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias _
       "GetWindowsDirectoryA" (ByVal lpBuffer As String, _
       ByVal nSize As Integer) As Integer

End Module
