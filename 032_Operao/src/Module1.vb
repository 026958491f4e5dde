' Holds program-wide state and helpers: Win32 declarations for reading and writing INI files, OLE
' DB connection strings for empresa.mdb in the application folder, and public fields for the
' connection, command, reader, adapter, DataSet and SQL text that forms reuse. Because these
' objects are module-wide, a routine that assigns a new command or connection replaces the one
' another routine last set, so each routine must finish with them before the next starts.
' Fu_le_Meuini reads a key from the INI file named by ArquivoIni.
Imports System
Imports System.Data
Imports System.Data.OleDb
Module Module1
#Region "Leitura E Gravação No Registro Computador"
    ''' <summary>
    ''' Auto lets the runtime pick the ANSI or Unicode entry point; the String passed as
    ''' lpReturnedString is the buffer the value is written into.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, _
         ByVal lpKeyName As String, _
         ByVal lpDefault As String, _
         ByVal lpReturnedString As String, _
         ByVal nSize As Int32, _
         ByVal lpFileName As String) As Int32
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFileName As String) As Int32
#End Region

#Region "Variável Global"
    Public Conexao As OleDbConnection
    ''' <summary>
    ''' Built when the module is first used, from App_Path, so the database is looked for beside the
    ''' executable.
    ''' </summary>
    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\empresa.mdb" & ";User Id=admin;Password=;"
    ''''''''''''''''''''''''''''''''''''''''''''''Mapear arquivo".ini
    Public ArquivoIni As String = App_Path() & "estoque.ini"
    Public ConnectionStringempresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\empresa.mdb" & ";User Id=admin;Password=;"
    Public ConexaoReceber01 As OleDbConnection
    Public Conexaoempresa As OleDbConnection
    Public cmd As OleDbCommand
    Public Sql, MySql, PathSistema, Pathempresa As String
    Public MyDR As OleDbDataReader
    ''''''''''''''''''''''''''''''''''''''''''''Código Da Empresa Cadastrado'''''''''''''''''''''
    Public CódigoDaEmpresa As Integer
    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public TipoBcoDados As String
    ''' <summary>
    ''' Carries the form mode between event handlers: "Novo" lets the code box fetch the next code,
    ''' "Atualizar" stops it.
    ''' </summary>
    Public Tela As String
    Public Estoque As String
    Public DescriçãoOperação As String
    Public Cidade As String
    Public Empresa As String
    Public CodEmpresa As String
    Public NomeDaEmpresa As String
    Public NomeDoUsuário As String
    Public CódigoOperação As String
    Public CódigoDoUsuário As String
    Public AtualizaPedido As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
#End Region
    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public dv As DataView
    ''' <summary>
    ''' Returns the value of key VL_Key in section VL_Sec, at most VL_Size minus one characters,
    ''' since the API counts the terminating null in the buffer size; a missing key gives the
    ''' default.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, _
                             ByVal VL_Key As String, _
                             ByVal VL_Size As Integer) _
                             As String
        On Error GoTo Trata_Erro
        Dim VL_Defaut As String = ""
        Dim VL_LeuAqui As String
        Dim VL_Tamanho As String, VL_Retorno As Integer, VL_Arquivo As String


        ' A string of VL_Size spaces is the buffer the API writes into, and its length is passed
        ' as the size.
        VL_Tamanho = Space(VL_Size)
        VL_Retorno = Len(VL_Tamanho)
        VL_Arquivo = ArquivoIni
        VL_Retorno = GetPrivateProfileString(VL_Sec, VL_Key, VL_Defaut, VL_Tamanho, VL_Retorno, VL_Arquivo)
        ' The API returns how many characters it copied, so Left trims the leftover padding: with
        ' VL_Size 20 and a stored value abc, 3 comes back and the result is abc.
        VL_LeuAqui = Left(VL_Tamanho, VL_Retorno)
        Return VL_LeuAqui

' Any error in the steps above returns the default value.
Trata_Erro:
        Return VL_Defaut
        Resume Next
    End Function


    Public Declare Function GetSystemDirectory Lib "kernel32" _
Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, _
ByVal nSize As Integer) As Integer

    Public Declare Function GetWindowsDirectory Lib "kernel32" _
Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, _
ByVal nSize As Integer) As Integer


    ''' <summary>
    ''' BaseDirectory is the folder the program was started from; the connection strings and INI
    ''' path are built on it.
    ''' </summary>
    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function


End Module
