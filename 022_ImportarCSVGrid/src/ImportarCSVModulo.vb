' Module-wide connection, command and reader state shared by the CSV import forms, plus App_Path
' and the CripSenha transform.
Imports System.Data.OleDb

Module ImportarCSVModulo

    Public CódigoDaEmpresa As String
    Public CodigoDoUsuario As String
    Public PathSistema As String
    Public Pathempresa As String
    Public TipoBcoDados As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public conexao As OleDbConnection
    Public ConexaoEmpresa As OleDbConnection
    Public cmd As OleDbCommand
    Public mysql As String
    Public mydr As OleDbDataReader
    Public connectionstring As String
    ''' <summary>
    ''' No separator is added before empresa.mdb, so this relies on BaseDirectory ending in one.
    ''' </summary>
    Public ConnectionStringempresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb;User Id=admin;Password=;"

    Function App_Path() As String

        Return AppDomain.CurrentDomain.BaseDirectory

    End Function

    ''' <summary>
    ''' XORs each character with 2 × its 1-based position: "ab" becomes "cf"; applying it twice
    ''' restores the input, and empty input returns Nothing.
    ''' </summary>
    Function CripSenha(ByVal strSenha As String) As String

        Dim strAux As String
        Dim strAux2 As String
        Dim I As Integer

        strSenha = Trim(strSenha)

        For I = 1 To Len(strSenha)

            strAux2 = Asc(Mid(strSenha, I, 1))

            strAux2 = Chr(Trim(Str(Val(strAux2) Xor (I * 2))))

            strAux = strAux & strAux2

        Next

        CripSenha = strAux

    End Function

End Module
