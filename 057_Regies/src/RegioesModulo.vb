' Holds the application's shared state as module-level globals: database connection strings,
' connection, command and reader slots, report page layout values, and user and company
' identifiers. The connection strings and the INI file path are computed once, when the module
' initializes, from App_Path, which returns the application domain's base directory. Fu_le_Meuini
' reads a value from that INI file through the Win32 GetPrivateProfileString call declared here.
Imports System.Data.OleDb

Module RegioesModulo
    ''' <summary>
    ''' Evaluated once when the module initializes, so later assignments to PastaSistema or
    ''' NomeDoBancoDados do not change this string.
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
    Public ConexaoIbge As OleDbConnection
    Public CódigoDoUsuário As String
    Public cmd As OleDbCommand
    Public Sql As String
    Public MySql As String
    Public MyDR As OleDbDataReader
    Public Tela As String
    Public cmd2 As OleDbCommand
    Public Mysql2 As String
    Public MyDR2 As OleDbDataReader
    Public ConexaoEmpresa As OleDbConnection
    Public EmpresaRPT As String
    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public dv As DataView
    Public LinhasPorPagina As Integer
    Public LinhaAtual As Integer
    Public PosicaoDaLinha As Integer
    Public fonteTitulo As Font
    Public fonteRodape As Font
    Public fonteNormal As Font
    Public margemEsq As Single
    Public margemSup As Single
    Public margemDir As Single
    Public margemInf As Single
    Public RelatorioTitulo As String
    Public CodEmpresa As String
    Public NomeDaEmpresa As String
    Public NomeDoUsuário As String
    Public CodigoDoUsuario As String
    Public AtualizaPedido As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public ComparaRegiao As String
    Public paginaAtual As Integer = 1
    ''' <summary>
    ''' Path of the INI file that Fu_le_Meuini reads.
    ''' </summary>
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

    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" _
   (ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Returns the value of key VL_Key in section VL_Sec, or an empty string when the key is
    ''' missing or an error is raised.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo L0
        Dim VL_OutLoop As Integer
        Dim VL_Valor As String
        Dim tam_Char As Integer
        Dim VL_Arquivo As String
        Dim VL_Return As String
        ' Buffer of VL_Size spaces for the API to fill; a stored value longer than the buffer
        ' comes back truncated to fit.
        VL_Return = Space(VL_Size)
        tam_Char = Len(VL_Return)
        VL_Arquivo = ArquivoIni
        ' Returns the number of characters copied, not counting the terminating null; with VL_Size
        ' 10 and a stored value "abc" it returns 3.
        VL_OutLoop = GetPrivateProfileString(VL_Sec, VL_Key, "", VL_Return, tam_Char, VL_Arquivo)
        VL_Valor = VL_Return
        ' Cuts the buffer down to the copied characters and drops the space padding, so "abc"
        ' followed by seven spaces becomes "abc".
        VL_Valor = Left(VL_Valor, VL_OutLoop)
        Fu_le_Meuini = VL_Valor
        Exit Function
L0:
        ' Resume Next then continues at the statement after the one that failed.
        Fu_le_Meuini = ""
        Resume Next
    End Function
    '***************************************
    ' Fim Funçao Leitura de Arquivo INI.
    '***************************************
    '''''''''''''''''''''''''''''''''''''''''''
    ''Declarações para a API
    '''''''''''''''''''''''''''''''''''''''''''
    Public Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public Function App_Path() As String
        Return System.AppDomain.CurrentDomain.BaseDirectory
    End Function
End Module
