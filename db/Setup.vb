' The data set-up: creates, in the data folder (the program's folder unless a folder is given), each database file of
' db/*.sql that is missing, never touching one that exists; company 1 pointing at that folder's emp01.mdb, a master
' user, the registry values the parts read, and the folders an installed program has. The licence column stays empty.
Imports System.Data.OleDb
Imports System.IO

Public Module Setup

    Public Const UsuárioMestre As String = "1"

    ''' <summary>The folders of the data folder that the parts save into without making them.</summary>
    Private ReadOnly Pastas As String() = {"arquivos", "tmp", "Temp", "barras", "boletos", "logo", "SAT", "NFSe/Canceladas", "backup/nfe/xml",
        "NFE/XML/Autorizadas", "NFE/XML/Canceladas", "NFE/XML/Eventos", "NFE/XML/Correção", "NFE/XML/Enviadas", "NFE/XML/Não Enviadas",
        "NFE/PDF/Canceladas", "NFE/PDF/Eventos", "NFE/Boletos/Enviados", "NFE/Boletos/Não Enviados", "NFE/NFCe/xml/autorizadas"}

    ''' <summary>The other spellings the code uses of those folders (one folder on Windows): each a link to the folder.</summary>
    Private ReadOnly Grafias As String(,) = {{"Arquivos", "arquivos"}, {"BARRAS", "barras"}, {"Backup", "backup"}, {"backup/NFE", "nfe"},
        {"backup/nfe/Xml", "xml"}, {"nfe", "NFE"}, {"Nfe", "NFE"}, {"NFE/Xml", "XML"}, {"NFE/xml", "XML"}, {"NFE/Pdf", "PDF"},
        {"NFE/pdf", "PDF"}, {"NFE/boletos", "Boletos"}, {"NFE/Boletos/enviados", "Enviados"}}

    Private Declare Function symlink Lib "libc" (ByVal alvo As String, ByVal nome As String) As Integer

    Public Sub Main(args As String())
        Criar(If(args.Length > 0, args(0), AppDomain.CurrentDomain.BaseDirectory))
    End Sub

    Public Sub Criar(pasta As String)
        Dim pastaSql As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "db")
        Dim novos As New List(Of String)
        For Each arquivoSql As String In Directory.GetFiles(pastaSql, "*.sql")
            Dim arquivo As String = Path.Combine(pasta, Path.GetFileNameWithoutExtension(arquivoSql) & ".mdb")
            If File.Exists(arquivo) Then Continue For
            File.WriteAllBytes(arquivo, New Byte() {})
            Executar(arquivo, Comandos(File.ReadAllText(arquivoSql)))
            novos.Add(Path.GetFileName(arquivo))
        Next

        Dim bancoDeDados As String = Path.Combine(Path.GetFullPath(pasta), "emp01.mdb").Replace("/", "\")
        ' Nfe01-sefaz.mdb's list of invoices is the main database's, linked with the customer's name beside each.
        If novos.Contains("Nfe01-sefaz.mdb") Then
            Executar(Path.Combine(pasta, "Nfe01-sefaz.mdb"), New String() {}, Sub(con)
                Dim cmd As New OleDbCommand("insert into MSysObjects (Name, [Database], [SQL]) values (?,?,?)", con)
                cmd.Parameters.AddWithValue("?", "fatura")
                cmd.Parameters.AddWithValue("?", bancoDeDados)
                cmd.Parameters.AddWithValue("?", "SELECT f.*, c.RazaoSocial AS NomeCliente FROM emp01.fatura AS f LEFT JOIN emp01.clientes AS c ON c.CodigoCliente = f.cliente")
                cmd.ExecuteNonQuery()
            End Sub)
        End If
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

        For Each nome As String In Pastas
            Directory.CreateDirectory(Path.Combine(pasta, nome))
        Next
        For i As Integer = 0 To Grafias.GetUpperBound(0)
            symlink(Grafias(i, 1), Path.Combine(pasta, Grafias(i, 0)))
        Next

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
