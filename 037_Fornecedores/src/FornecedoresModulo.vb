Imports System.Data.OleDb

''' <summary>
''' The program's shared state: company and database settings, and the connections, commands, readers and data set the
''' form's history grids share.
''' </summary>
Module FornecedoresModulo
    Public PathSistema As String
    Public Pathempresa As String
    Public CódigoDaEmpresa As String
    Public CodigoDoUsuario As String
    Public TipoBcoDados As String
    Public TipoDataSql As String
    Public BancoDeDados As String
    Public ConnectionString As String

    Public Conexao, ConexaoPagamentos, ConexaoNotaFiscal As OleDbConnection
    Public cmd As OleDbCommand
    Public Sql, MySql, MySqlFicha, MySqlValorFicha As String
    Public MyDR As OleDbDataReader
    Public da As OleDbDataAdapter
    Public Ds As DataSet

    Function App_Path() As String
        'Path Sistema com \
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    Function CripSenha(ByVal strSenha As String) As String
        Dim strLetra, strCriptografada As String
        Dim intCont As Integer
        strSenha = Trim(strSenha)
        For intCont = 1 To Len(strSenha)
            strLetra = Asc(Mid(strSenha, intCont, 1))
            strLetra = Chr(CInt(Trim(Str(CLng(Val(strLetra)) Xor (intCont * 2)))))
            strCriptografada = strCriptografada & strLetra
        Next
        Return (strCriptografada)
    End Function

    ''' <summary>
    ''' Returns 0 to reject the key, otherwise the key code itself: digits, dot, slash and hyphen, plus backspace,
    ''' enter and space.
    ''' </summary>
    Public Function SoNumeros(ByVal Keyascii As Short) As Short
        If InStr("1234567890./-", Chr(Keyascii)) = 0 Then
            SoNumeros = 0
        Else
            SoNumeros = Keyascii
        End If
        Select Case Keyascii
            Case 8, 13, 32
                SoNumeros = Keyascii
        End Select
    End Function
End Module
