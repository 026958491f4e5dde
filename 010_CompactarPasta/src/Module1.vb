' Builds the paths of an ini file and a Jet database beside the running executable, holds OleDb
' objects shared with other code, and starts the e-mail settings form. Ini values are read and
' written through the Kernel32 profile functions, always against that one ini path.
Imports System.Data.OleDb
''' <summary>
''' Shared globals and the estoque.ini helpers of the part. Its only screen is the e-mail settings.
''' </summary>
Module Module1
    Public ArquivoIni As String = App_Path() & "estoque.ini"
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "empresa.mdb;User Id=admin;Password=;"
    Public ConexaoEmpresa As OleDbConnection
    Public cmd As OleDbCommand
    Public MyDR As OleDbDataReader
    Public sql As String

    Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New EmailConfiguração)
    End Sub

    Public Function App_Path() As String
        App_Path = System.AppDomain.CurrentDomain.BaseDirectory
    End Function

    Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo L0
        Dim VL_Default, VL_Strbuff As String, ESTA_Size, Est As Integer
        VL_Default = ""
        ' The API copies the value into this space-filled buffer and returns the number of
        ' characters copied, so VL_Size caps the length of the value read.
        VL_Strbuff = Space(VL_Size)
        ESTA_Size = Len(VL_Strbuff)
        Est = GetPrivateProfileString(VL_Sec, VL_Key, VL_Default, VL_Strbuff, ESTA_Size, ArquivoIni)
        ' Keeps only the copied part, so a 5-character value read into a 255-space buffer comes
        ' back as 5 characters.
        Fu_le_Meuini = Left(VL_Strbuff, Est)
        Exit Function
L0:
        Fu_le_Meuini = VL_Default
        ' Resume Next continues after the failing statement, so later lines still run and can
        ' replace this result.
        Resume Next
    End Function

    Public Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        ' The API's Integer result becomes a String, where "0" means the write failed.
        EscreveIni = WritePrivateProfileString(seção, chave, Valor, ArquivoIni)
    End Function
End Module
