' Program-wide state shared by every form: connection strings, one shared connection, commands,
' readers and adapter, company and user identifiers, report settings, and TipoRegistro.
' ConnectionStringEmpresa is built when the module starts from empresa.mdb in the folder App_Path
' returns, while ConnectionString waits for code to assign it. CripSenha derives a string from its
' trimmed input, character by character.
Imports System.Data.OleDb

Module ContasModulo
    Public PathSistema As String
    Public Pathempresa As String
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;"

    'CONEXÕES COM BANCO DE DADOS
    Public ConnectionString As String
    Public Conexao As OleDbConnection
    Public ConexaoEmpresa As OleDbConnection
    Public cmd As OleDbCommand
    Public cmd2 As OleDbCommand
    Public Sql As String
    Public MySql As String
    Public MySql2 As String
    Public MyDR As OleDbDataReader
    Public MyDR2 As OleDbDataReader
    Public da As OleDbDataAdapter
    Public ds As DataSet

    Public CódigoDaEmpresa As String
    Public CodigoDoUsuario As String
    Public CodEmpresa As String
    Public TipoBcoDados As String

    'BANCO
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String

    'impressao de relatórios
    Public RelatorioTitulo As String
    Public EmpresaRPT As String
    ''' <summary>
    ''' Report page counter; it starts at 1 for the first page.
    ''' </summary>
    Public paginaAtual As Integer = 1

    Public ComparaAtividade As String
    'Incluir ou Alterar (AlterarConta)
    Public TipoRegistro As String

    'pega o diretório da aplicação
    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    Public Function CripSenha(ByVal strSenha As String) As String
        Dim ws_ret As String
        Dim Posicao As Integer
        strSenha = Trim(strSenha)
        ' For "ab", 97 Xor 2 = 99 and 98 Xor 4 = 102 give "cf", since the XOR mask doubles each
        ' position.
        For Posicao = 1 To Len(strSenha)
            ws_ret = Asc(Mid$(strSenha, Posicao, 1))
            ' Trim strips the sign space Str adds, so CInt receives only the digits.
            ws_ret = Chr(CInt(Trim(Str(Val(ws_ret) Xor Posicao * 2))))
            CripSenha = CripSenha & ws_ret
        Next
        Return CripSenha
    End Function
End Module
