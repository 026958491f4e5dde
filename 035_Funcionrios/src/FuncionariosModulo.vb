Imports System.Data.OleDb

''' <summary>
''' The program's shared state: company and database settings, the connection, command and reader the form shares,
''' and the phone-entry values.
''' </summary>
Module FuncionariosModulo
    Public PathSistema As String
    Public Pathempresa As String
    Public CódigoDaEmpresa As String
    Public CódigoDoUsuário As String
    Public TipoBcoDados As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public ConnectionString As String
    Public ConnectionStringempresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;"

    Public Conexao As OleDbConnection
    Public cmd As OleDbCommand
    Public Sql As String
    Public MySql As String
    Public MyDR As OleDbDataReader

    ' "Novo" or "Editar": whether FuncaoSalvar inserts or updates.
    Public Tela As String
    Public TipoTelefone As String
    Public TiraPontosBarras As String
    Public TirarEspacosTel1 As String

    Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    Public Function CripSenha(ByVal strSenha As String) As String
        Dim ws_ret As String
        Dim Posicao As Integer
        strSenha = Trim(strSenha)
        For Posicao = 1 To Len(strSenha)
            ws_ret = Asc(Mid$(strSenha, Posicao, 1))
            ws_ret = Chr(CInt(Trim(Str(Val(ws_ret) Xor Posicao * 2))))
            CripSenha = CripSenha & ws_ret
        Next
        Return CripSenha
    End Function
End Module
