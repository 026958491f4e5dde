' Holds the fields that this part's forms share: company and user codes, paths, one connection,
' command, reader and adapter of each kind, report state and both connection strings. It also
' gives the program folder and a password scrambler.
Imports System.Data.OleDb

Module UnidadesModulo

    Public CódigoDaEmpresa As String
    Public CódigoDoUsuário As String
    Public PathSistema As String
    Public Pathempresa As String
    Public TipoBcoDados As String
    Public Conexao As OleDbConnection
    Public ConexaoEmpresa As OleDbConnection
    Public cmd As OleDbCommand
    Public cmd2 As OleDbCommand
    Public Sql, MySql, Mysql2 As String
    Public MyDR As OleDbDataReader
    Public MyDR2 As OleDbDataReader
    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public EmpresaRPT As String
    Public CodEmpresa As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public RelatorioTitulo As String
    Public paginaAtual As Integer = 1
    Public ComparaUnidade As String
    Public ConnectionString As String
    ''' <summary>
    ''' Set once, when the module is first used: empresa.mdb is looked for in App_Path, the
    ''' program's base folder, with user admin and an empty password.
    ''' </summary>
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;" ' string de conexão com a empresa

    Function App_Path() As String

        Return AppDomain.CurrentDomain.BaseDirectory

    End Function

    ''' <summary>
    ''' Each character's code is XORed with twice its 1-based position, so "AB" gives 65 xor 2 = 67
    ''' and 66 xor 4 = 70, which is "CF". Running the result through again gives back the trimmed
    ''' input, because the XOR cancels out.
    ''' </summary>
    Function CripSenha(ByVal strSenha As String) As String

        Dim strAux As String
        Dim strAux2 As String
        Dim I As Integer

        strSenha = Trim(strSenha)

        For I = 1 To Len(strSenha)

            strAux2 = Asc(Mid(strSenha, I, 1))

            ' Str puts a leading space before a positive number and Trim removes it. Chr then
            ' takes the text back as a character code.
            strAux2 = Chr(Trim(Str(Val(strAux2) Xor (I * 2))))

            strAux = strAux & strAux2

        Next

        CripSenha = strAux

    End Function

End Module
