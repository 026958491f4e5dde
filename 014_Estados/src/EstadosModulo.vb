Imports System.Data.OleDb

''' <summary>
''' The program's shared state: company and database settings, the connection, command and readers the forms share,
''' the print globals, and the values of the state being saved or printed.
''' </summary>
Module EstadosModulo
    Public PathSistema As String
    Public Pathempresa As String
    Public CódigoDaEmpresa As String
    Public CodigoDoUsuario As String
    Public TipoBcoDados As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public NomeEmpresa As String
    Public ConnectionString As String

    Public Conexao As OleDbConnection
    Public cmd As OleDbCommand
    Public Sql As String
    Public MySql As String
    Public MyDR As OleDbDataReader
    Public MyDR2 As OleDbDataReader
    Public da As OleDbDataAdapter
    Public ds As DataSet

    Public RelatorioTitulo As String
    Public paginaAtual As Integer = 1

    ' "Novo" or "Editar": whether CadEstados inserts or updates.
    Public Tela As String
    Public GravaSitTributaria As String
    Public CodTransp As Integer
    Public Sigla As String
    Public Estado As String
    Public Icms As Decimal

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
