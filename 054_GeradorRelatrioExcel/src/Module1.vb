' Holds the application's shared state and helpers. It builds OLE DB connection strings to Access
' database files that sit in the executable's base directory. It also keeps global connection,
' command, SQL and reader slots that forms assign before they run queries, so each caller
' overwrites what the previous one left there. Fu_le_Meuini reads settings from estoque.ini
' through the Win32 profile API, and EliminaPontoseBarras strips every non-digit from a string.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports System.IO
Imports System.IO.FileStream
Imports Microsoft.VisualBasic.CallType
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO
Module Module1
    Public Conexao As OleDbConnection
    ''' <summary>
    ''' Each path is built once from App_Path when the module is first used, so moving the data
    ''' files afterwards has no effect until restart.
    ''' </summary>
    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\emp01.mdb"
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
    Public ConnectionStringEstoque As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\estoque01.mdb"
    Public ConnectionStringFenraNo As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\fenraNo.mdb"
    Public ConnectionStringSAT As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\SAT.mdb"
    Public ConexaoEstoque As OleDbConnection
    Public ConexaoEmpresa As OleDbConnection
    Public cmd As OleDbCommand
    Public mysql As String
    Public MyDR As OleDbDataReader
    Public MyDR2 As OleDbDataReader
    Public MyDRMOV As OleDbDataReader
    Public CodEmpresa As String
    Public NomeDoBancoDados As String
    Public PastaSistema As String
    Public BancoDeDados As String
    Public ArquivoIni As String
    Public CódigoDaEmpresa As String
    Public CódigoDoUsuário As String
    Public PathSistema As String
    Public Pathempresa As String
    Public CodStatus As String

    Public OEmpresas As New BLL.Empresa
    Public Empresa As New Model.Empresa
    ''' <summary>
    ''' Declared Auto, so the string arguments are marshalled to the Unicode or ANSI entry point to
    ''' match the platform.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Public Declare Function GetSystemDirectory% Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer$, ByVal nSize%)
    Public Declare Function GetWindowsDirectory% Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer$, ByVal nSize%)

    ''' <summary>
    ''' Trims the text, then keeps only the characters that IsNumeric accepts one at a time; for
    ''' example "12.345/67" gives "1234567", and empty input gives "". No return type is declared,
    ''' so the result comes back as Object.
    ''' </summary>
    Public Function EliminaPontoseBarras(ByVal texto As String)
        Dim Texto1 As String
        Dim iCont As Integer
        Dim Numero As Integer
        Numero = Len(Trim(texto))
        Texto1 = Trim(texto)
        texto = ""
        For iCont = 1 To Numero
            If IsNumeric(Mid(Texto1, iCont, 1)) Then
                texto = texto & Mid(Texto1, iCont, 1)
            End If
        Next
        Return texto
    End Function
    ''' <summary>
    ''' Looks up key VL_Key in section VL_Sec of estoque.ini in the application folder and returns
    ''' its value, or "" when the key is absent because Key is passed as the default.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        'Será preciso ter o caminho do Ini onde tambem estejam as seções de data Base
        Dim lFim, Valor, VSpace, Fim, escreve, Key As String
        Dim Fim2 As Integer
        Dim Path As String
        Path = App_Path()
        ArquivoIni = Path + "estoque.ini"
        On Error GoTo Sai

        'Capturando o load do ini
        Key = ""
        ' The API fills this space buffer and returns how many characters it copied, leaving room
        ' for a terminator; with VL_Size 3, at most 2 characters come back.
        VSpace = Space(VL_Size)
        Fim = Len(VSpace)
        escreve = ArquivoIni
        Fim2 = GetPrivateProfileString(VL_Sec, VL_Key, Key, VSpace, Fim, escreve)

        'Salvando o load
        lFim = Left(VSpace, Fim2)
        Return lFim
' On an error, lFim is set to "" and Resume Next carries on with the statement after the one that
' failed, so no exception reaches the caller.
Sai:
        lFim = Key
        Resume Next
    End Function
    ''' <summary>
    ''' Returns the folder of the executable; every database path and the ini path are built from
    ''' it.
    ''' </summary>
    Public Function App_Path() As String
        Return System.AppDomain.CurrentDomain.BaseDirectory()
    End Function
End Module
