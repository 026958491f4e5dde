' Holds the program's shared data-access state: connections to the company database and the data
' database, and one Sql, Cmd and Mydr set that the DAO classes reuse, so only one query can use
' them at a time. It also wraps the Win32 INI functions. IniciaEmpresa must run before
' Select_Empresa uses ConexaoEmpresa. IniciaEmp01, usually given the Empresa record that the
' select fills, must run before produtosDAO builds connections from ConnectionString.
Imports System.Data
Imports System
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Module Model
    Public ConnectionString As String
    Public ConnectionStringEmpresa As String
    Public Conexao As System.Data.OleDb.OleDbConnection
    Public ConexaoEmpresa As System.Data.OleDb.OleDbConnection
    Public Sql As String
    Public Cmd As OleDbCommand
    Public Mydr As OleDbDataReader
    Public dt As DataTable
    Public da As OleDbDataAdapter
    ''' <summary>
    ''' ListaEmpresa overwrites and returns this same instance, so every holder sees the latest
    ''' company loaded.
    ''' </summary>
    Public Empresa As New EmpresaModel
    Public carregaBancosControll As New carregaBancosControl
    Public complemento As String
    Public linha_1 As String
    Public setor As String
    Public marca As String
    Public Ordenar As String
    Public linha As String
    ''' <summary>
    ''' Fu_le_Meuini reads from this path, while EscreveIni ignores it and writes to estoque.ini in
    ''' the application folder.
    ''' </summary>
    Public ArquivoIni As String
    '-------------------------------------------------------
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" Alias _
    "GetPrivateProfileString" (ByVal lpAppName As String, ByVal _
    lpKeyName As String, ByVal lpDefault As String, ByVal _
    lpReturnedString As String, ByVal nSize As Integer, ByVal _
    lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" Alias _
    "WritePrivateProfileString" (ByVal lpAppName As String, ByVal _
    lpKeyName As String, ByVal lpString As String, ByVal _
    lpFileName As String) As Integer
    '-----------------------------------------------------------
    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function
    '-------------------------------------------------------------------------------
    Public Sub IniciaEmpresa()
        ' This only builds the connection; Select_Empresa opens it later.
        ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + App_Path() + "\empresa.mdb"
        ConexaoEmpresa = New OleDb.OleDbConnection(ConnectionStringEmpresa)
    End Sub '              *********************** fim iniciaEmpresa *************************
    '------------------------------------------------------------------------------
    Public Sub IniciaEmp01(ByVal bd As EmpresaModel)
        ' Whatever BancoDeDados holds becomes the Data Source, including the single space that
        ' ListaEmpresa stores for a null.
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + bd.BancoDeDados
        Conexao = New OleDb.OleDbConnection(ConnectionString)
    End Sub '              *********************** fim inicia Banco de Dados *************************
    '-------------------------------------------------------------------------------
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        ' ****************************************************************************
        ' Parametros de entrada
        ' ** VL_Sec=secao dentro do arquivo de configuracao
        ' ** VL_Key=chave dentro da secao de configuracao
        ' ****************************************************************************
        On Error GoTo L0
        Dim Var_Ret, Var_result, buffertemp As String
        Dim lTemp, lsize As Integer
        Dim vl_default As String = ""
        '
        buffertemp = Space(VL_Size)
        lsize = Len(buffertemp)
        Var_result = GetPrivateProfileString(VL_Sec, VL_Key, vl_default, buffertemp, lsize, ArquivoIni)
        Var_Ret = Left$(buffertemp, Var_result)
        Return (Var_Ret)
        Exit Function
' On error, the default is assigned and execution resumes after the statement that failed.
L0:
        Var_Ret = vl_default
        Resume Next
    End Function

    '----------------------------------------------------------------------------------------
    Public Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        Dim x As String
        Dim TextoIni As String
        TextoIni = App_Path() + "\estoque.ini"
        ' The Integer result is converted to a string; under Win32, a nonzero value means the
        ' write succeeded.
        x = WritePrivateProfileString(seção, chave, Valor, TextoIni)
        Return (x)
    End Function
    '----------------------------------------------------------------------------------------

End Module
