' Holds the application's shared state as public module fields: connection strings, one shared
' OleDb connection, command, reader, adapter and dataset, and company, user and report values that
' forms read and overwrite freely. App_Path supplies the executable folder used for the paths of
' empresa.mdb and estoque.ini. Fu_le_Meuini reads settings from that INI file through the Win32
' profile API. Because every field is global, whichever form assigns one last decides what the
' next reader sees.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Threading.Thread
Imports Microsoft.VisualBasic
Module Module1
    Public ConnectionStringempresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
    Public Servidor As String
    Public ArquivoIni As String = App_Path() & "estoque.ini"
    Public NomeDoBanco, UsuarioSql, senhaSQL, TipoDataSql, TipoBcoDados As String
    ''' <summary>
    ''' Connection string for the data-loading code; ProcuraCliente replaces it with the database
    ''' path stored in empresa.mdb.
    ''' </summary>
    Public ConnectionString As String
#Region " Declaração de variaveis globais "
#Region " Variaveis do banco de dados "
    Public Conexao, Conexaoempresa As OleDb.OleDbConnection
    Public cmd, cmd2 As OleDbCommand
    Public Sql As String
#End Region
#Region " Variáveis do Bco....Dados da Empresa "
    Public CodEmpresa As String
    Public MySql As String
    Public MyDR, MyDR2 As OleDbDataReader
    Public MySql2 As String
#End Region
#Region " Variáveis do Bco...dados do Usuário "
    Public Código As String
    Public NomeDoUsuário As String
    Public CódigoDoUsuário As String
#End Region
    Public PathSistema As String
    Public Pathempresa As String
    Public NomedaEmpresa As String
    Public Empresa As String
    Public NomeEmpresa As String
    Public CódigoDaEmpresa As String
    Public NomeDoBancoDados As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public ws_CodPro As String
    Public Tela As String
    Public da As OleDb.OleDbDataAdapter
    Public ds As DataSet
    Public dv As DataView
    Public Ws_Filtro As String
    Public RelatorioTitulo As String
    Public paginaatual As String
    Public OrdemRPT As String
    Public CodigoClienteRPT As String
    Public RazaoSocialRPT As String
    Public FiltrosRelatorio1 As String
    Public cbTipoRelatorio As String
    Public ProdutoRPT As String
    Public ProdutosRPT As String
    Public CodOriginalRPT As String
    Public descriçãoRPT As String
    Public codigoprodutoRPT As String
    Public OrdemRazaoSocialRPT As String
#End Region

#Region " Declare dos arquivos ini "
    ''' <summary>
    ''' lpReturnedString is a preallocated buffer that the API fills in place.
    ''' </summary>
    Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
#End Region
#Region " Declare para mostrar Diretórios de Instalação do Windows "
    Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Int32) As Int32
    Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Int32) As Int32
#End Region
    Public Function App_Path() As String
        App_Path = System.AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' Reads key VL_Key of section VL_Sec into a buffer of VL_Size spaces; the API returns the
    ''' count of characters copied, so Left keeps only those. With VL_Size 50 and a stored value
    ''' SQL, Est is 3 and the result is SQL; a missing key copies the empty default and yields an
    ''' empty string.
    ''' </summary>
    Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        ' Any runtime error jumps to L0, which returns the empty default and resumes after the
        ' failing statement.
        On Error GoTo L0
        Dim VL_Default, VL_Strbuff As String, ESTA_Size, Est As Integer
        VL_Default = ""
        VL_Strbuff = Space(VL_Size)
        ESTA_Size = Len(VL_Strbuff)
        Est = GetPrivateProfileString(VL_Sec, VL_Key, VL_Default, VL_Strbuff, ESTA_Size, ArquivoIni)
        Fu_le_Meuini = Left(VL_Strbuff, Est)
        Exit Function
L0:
        Fu_le_Meuini = VL_Default
        Resume Next
    End Function


End Module
