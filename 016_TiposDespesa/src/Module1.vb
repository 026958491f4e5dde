' Shared state and helpers used by the forms. It holds connection strings for the Jet database
' empresa.mdb in the application folder, and module-wide connection, command, SQL text, adapter
' and DataSet variables that each form overwrites before use. It also reads estoque.ini through
' the Win32 GetPrivateProfileString call and transforms password characters.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports TiposDespesa.Model
Imports System.Runtime.InteropServices

Module Module1
    Public Conexao As OleDbConnection
    Public Conexaoempresa As OleDbConnection
    ''' <summary>
    ''' Both strings point at the same empresa.mdb through the Jet 4.0 provider, with App_Path
    ''' evaluated when the module fields are initialized.
    ''' </summary>
    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\empresa.mdb" & ";User Id=admin;Password=;"
    Public ConnectionStringempresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\empresa.mdb" & ";User Id=admin;Password=;"
    Public CódigoDaEmpresa As Int32
    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public TipoBcoDados As String
    Public cmd As OleDbCommand
    Public Sql As String
    Public CodigoDoUsuario As String
    Public PathSistema As String
    Public Pathempresa As String
    Public codigo As String
    Public Mensagem As String
    Public BaseCálculoIpi As String
    Public BaseCálculoIcms As String
    Public CalcularIcms As String
    Public CalcularIpi As String
    Public MySql As String
    Public MyDR As OleDbDataReader
    Public EntrSaída As String
    Public Empresa As String
    Public CodEmpresa As String
    Public CaularIcms As String
    Public CódigoDoUsuário As String
    Public AtualizaPedido As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public IcmsSobreIpi As String
    Public Function App_Path() As String
        'retorna a pasta do aplicativo
        App_Path = AppDomain.CurrentDomain.BaseDirectory
    End Function
    ''' <summary>
    ''' Reads key VL_Key in section VL_Sec of ArquivoIni, giving at most VL_Size - 1 characters, or
    ''' "" when the key is missing.
    ''' </summary>
    Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String

        On Error GoTo L0

        Dim VL_Resultado As String
        Dim VL_Retorno As String
        Dim VL_RetLen As Integer
        Dim VL_Ret As Integer
        Dim VL_Default As String

        VL_Default = ""

        VL_Retorno = Space(VL_Size)
        VL_RetLen = Len(VL_Retorno)
        ' The API fills the space buffer and returns how many characters it copied, and Left keeps
        ' only those; a value abc in a 50-space buffer returns 3 and yields abc.
        VL_Ret = GetPrivateProfileString(VL_Sec, VL_Key, VL_Default, VL_Retorno, VL_RetLen, ArquivoIni)
        VL_Resultado = Left(VL_Retorno, VL_Ret)

        Return VL_Resultado

' On any error the result is set to the empty default, and execution resumes after the failing
' statement.
L0:
        Fu_le_Meuini = VL_Default
        Resume Next


    End Function


    ''' <summary>
    ''' BaseDirectory is used as is with estoque.ini appended, so no separator is inserted here.
    ''' </summary>
    Public ArquivoIni As String = App_Path() & "estoque.ini"
    Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer
    Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, _
        ByVal lpKeyName As String, _
        ByVal lpString As String, _
        ByVal lpFileName As String) As Integer

    Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public dv As DataView
    Public descrição As String


    ''' <summary>
    ''' Each character code is XORed with twice its position, since multiplication binds before Xor:
    ''' A at position 1 gives 65 Xor 2 = 67, C; A at position 2 gives 65 Xor 4 = 69, E.
    ''' </summary>
    Public Function CripSenha(ByVal strSenha As String) As String
        Dim intPos As Integer
        Dim strTmp1 As String
        Dim strTmp2 As String

        'Remove espaços para case senhas menores que 15
        strSenha = Trim(strSenha)

        'Primeiro loop é para pegar um por um os caracteres da senha
        For intPos = 1 To Len(strSenha)

            'Pega o caractere da vez
            strTmp2 = Asc(Mid(strSenha, intPos, 1))

            'Vai calcular seu novo valor:
            'dá um XOR com a sua posição multiplicada por 2
            strTmp2 = Chr(Trim(Str(Val(strTmp2) Xor intPos * 2)))
            ' An empty or all-space password skips the loop and leaves the result Nothing.
            strTmp1 = strTmp1 + strTmp2
        Next
        'Retorno da Funcção

        CripSenha = strTmp1
        CripSenha = strTmp1
    End Function
End Module
