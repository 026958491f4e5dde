' The data set-up: creates, in the data folder (the program's folder unless a folder is given), each database file of
' db/*.sql that is missing, never touching one that exists; company 1 pointing at that folder's emp01.mdb, a master
' user, and the registry values the parts read. The licence column stays empty.
Imports System.Data.OleDb
Imports System.IO

Public Module Setup

    Public Const UsuárioMestre As String = "1"

    Public Sub Main(args As String())
        Criar(If(args.Length > 0, args(0), AppDomain.CurrentDomain.BaseDirectory))
    End Sub

    Public Sub Criar(pasta As String)
        Dim pastaSql As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "db")
        For Each arquivoSql As String In Directory.GetFiles(pastaSql, "*.sql")
            Dim arquivo As String = Path.Combine(pasta, Path.GetFileNameWithoutExtension(arquivoSql) & ".mdb")
            If File.Exists(arquivo) Then Continue For
            File.WriteAllBytes(arquivo, New Byte() {})
            Executar(arquivo, Comandos(File.ReadAllText(arquivoSql)))
        Next

        Dim bancoDeDados As String = Path.Combine(Path.GetFullPath(pasta), "emp01.mdb").Replace("/", "\")
        Executar(Path.Combine(pasta, "empresa.mdb"), New String() {}, Sub(con)
            Dim cmd As New OleDbCommand("select count(*) from empresa where código='1'", con)
            If CInt(cmd.ExecuteScalar()) = 0 Then
                cmd = New OleDbCommand("insert into empresa (código, Empresa, fantasia, Estado, Cidade, BancoDeDados, NomeDoBanco, Regime, ativo) values (?,?,?,?,?,?,?,?,?)", con)
                For Each valor As String In New String() {"1", "EMPRESA DEMONSTRAÇÃO LTDA", "DEMONSTRAÇÃO", "SP", "SÃO PAULO", bancoDeDados, "emp01", "1", "S"}
                    cmd.Parameters.AddWithValue("?", valor)
                Next
                cmd.ExecuteNonQuery()
            End If
        End Sub)
        Executar(Path.Combine(pasta, "emp01.mdb"), New String() {}, Sub(con)
            Dim cmd As New OleDbCommand("select count(*) from usuario where idusuario=?", con)
            cmd.Parameters.AddWithValue("?", CInt(UsuárioMestre))
            If CInt(cmd.ExecuteScalar()) = 0 Then
                cmd = New OleDbCommand("insert into usuario (idusuario, usuario, senha) values (?,?,?)", con)
                cmd.Parameters.AddWithValue("?", CInt(UsuárioMestre))
                cmd.Parameters.AddWithValue("?", "MASTER")
                cmd.Parameters.AddWithValue("?", "")
                cmd.ExecuteNonQuery()
                ' The master user may do everything: every function of the parts' permission checks.
                For funcao As Integer = 1 To 100
                    cmd = New OleDbCommand("insert into permissao (idusuario, idfuncao, consulta, inclusao, alteracao, alteração, exclusao) values (?,?,True,True,True,True,True)", con)
                    cmd.Parameters.AddWithValue("?", CInt(UsuárioMestre))
                    cmd.Parameters.AddWithValue("?", funcao)
                    cmd.ExecuteNonQuery()
                Next
            End If
        End Sub)

        SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "1")
        SaveSetting("Garmevio", "Empresa", "Path", Path.GetFullPath(pasta).TrimEnd("/"c) & "/")
        SaveSetting("Garmevio", "Usuário", "CódigoDoUsuário", UsuárioMestre)
    End Sub

    ''' <summary>The statements of a schema file: split at each ';' that ends a line, "--" comments dropped.</summary>
    Public Function Comandos(texto As String) As String()
        Dim linhas = texto.Replace(vbCr, "").Split(CChar(vbLf)).Where(Function(l) Not l.TrimStart().StartsWith("--"))
        Return String.Join(vbLf, linhas).Split(New String() {";" & vbLf}, StringSplitOptions.None).
            Select(Function(c) c.Trim().TrimEnd(";"c)).Where(Function(c) c <> "").ToArray()
    End Function

    Private Sub Executar(arquivo As String, comandos As String(), Optional depois As Action(Of OleDbConnection) = Nothing)
        Using con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & arquivo)
            con.Open()
            For Each comando As String In comandos
                Call New OleDbCommand(comando, con).ExecuteNonQuery()
            Next
            If depois IsNot Nothing Then depois(con)
        End Using
    End Sub

End Module
