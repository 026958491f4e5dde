' Stand-in for ACBrMonitor, the Windows program through which the parts issue NF-e/NFC-e, SAT coupons, GNRE guides,
' slips and labels: it watches its folder for the command file ENT.TXT (any case), answers the commands in the reply
' file SAI.TXT (named in the command file's case: ENT.txt gives SAI.txt, ent.txt gives sai.txt) in the layout the parts
' read (an OK:/ERRO: line, [section] key=value lines), logs each command in LOG.TXT and keeps its ACBrMonitor.ini.
' It signs and transmits nothing: its answers are homologation-style results computed from the commands and the files
' it is given. Start: mono ACBrMonitor.exe [folder] (default: its own folder); one instance a folder.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Public Module Monitor
    Public Pasta As String
    Public Config As Ini
    Public Encerrar As Boolean
    Private ReadOnly Utf8 As New UTF8Encoding(False)

    Sub Main(ByVal args() As String)
        Dim exe As String = Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, "/"c)
        Pasta = Path.GetFullPath(If(args.Length > 0, Local(args(0)), Path.GetDirectoryName(exe))).TrimEnd("/"c)
        Directory.CreateDirectory(Pasta)
        Dim pid As String = Path.Combine(Pasta, "ACBrMonitor.pid")
        If File.Exists(pid) Then
            Dim outro As String = "/proc/" & File.ReadAllText(pid).Trim & "/cmdline"
            If File.Exists(outro) AndAlso File.ReadAllText(outro).Contains("ACBrMonitor") Then Return
        End If
        File.WriteAllText(pid, CStr(Process.GetCurrentProcess().Id))
        CarregarConfig()
        Do
            For Each arq As String In Directory.GetFiles(Pasta)
                If String.Equals(Path.GetFileName(arq), "ent.txt", StringComparison.OrdinalIgnoreCase) Then Atender(arq)
            Next
            If Encerrar Then Exit Do
            Threading.Thread.Sleep(150)
        Loop
        File.Delete(pid)
    End Sub

    ''' <summary>Reads the command file once it is whole, removes it, answers its commands and writes the reply.</summary>
    Private Sub Atender(ByVal arq As String)
        Dim texto As String = ""
        Try
            Dim tamanho As Long = -1
            For tentativa As Integer = 1 To 30
                texto = File.ReadAllText(arq, Utf8)
                If texto.Length > 0 AndAlso texto.EndsWith(vbLf) AndAlso New FileInfo(arq).Length = tamanho Then Exit For
                tamanho = New FileInfo(arq).Length
                Threading.Thread.Sleep(100)
            Next
            File.Delete(arq)
        Catch ex As IOException
            Return
        End Try
        CarregarConfig()
        Dim respostas As New List(Of String)
        For Each cmd As String() In Separar(texto)
            Dim resposta As String
            Try
                resposta = Comandos.Responder(cmd(0), Argumentos(cmd(1)))
            Catch ex As Exception
                resposta = "ERRO: " & ex.Message
            End Try
            respostas.Add(resposta)
            Registrar(cmd(0) & "(" & cmd(1) & ")", resposta)
        Next
        Dim nome As String = Path.GetFileName(arq)
        Dim sai As String = ""
        For i As Integer = 0 To 2
            sai &= If(Char.IsUpper(nome(i)), "SAI"(i), "sai"(i))
        Next
        Dim tmp As String = Path.Combine(Pasta, ".sai.tmp")
        File.WriteAllText(tmp, String.Join(vbCrLf, respostas) & vbCrLf, Utf8)
        Dim destino As String = Path.Combine(Pasta, sai & nome.Substring(3))
        If File.Exists(destino) Then File.Delete(destino)
        File.Move(tmp, destino)
    End Sub

    ''' <summary>
    ''' Splits the file into commands (NAME.Method or NAME.Method(args)); arguments may span lines (an INI text), up
    ''' to the matching parenthesis or to a line that starts another command.
    ''' </summary>
    Private Function Separar(ByVal texto As String) As List(Of String())
        Dim lista As New List(Of String())
        Dim novo As New Regex("^[ \t]*[A-Za-z]+\.[A-Za-z]+[ \t]*(\(|\r?$)", RegexOptions.Multiline)
        Dim i As Integer = 0
        While i < texto.Length
            If Char.IsWhiteSpace(texto(i)) Then i += 1 : Continue While
            Dim inicio As Integer = i
            While i < texto.Length AndAlso texto(i) <> "("c AndAlso texto(i) <> vbCr AndAlso texto(i) <> vbLf
                i += 1
            End While
            Dim nome As String = texto.Substring(inicio, i - inicio).Trim
            Dim args As String = ""
            If i < texto.Length AndAlso texto(i) = "("c Then
                Dim nivel As Integer = 1, j As Integer = i + 1
                While j < texto.Length AndAlso nivel > 0
                    If texto(j) = "("c Then nivel += 1
                    If texto(j) = ")"c Then nivel -= 1
                    If texto(j) = vbLf Then
                        Dim m As Match = novo.Match(texto, j + 1)
                        If m.Success AndAlso m.Index = j + 1 Then Exit While
                    End If
                    j += 1
                End While
                args = texto.Substring(i + 1, If(nivel = 0, j - 1, j) - i - 1).Trim
                i = j
            End If
            lista.Add({nome, args})
        End While
        Return lista
    End Function

    ''' <summary>An INI text is one argument; otherwise the arguments are separated by commas.</summary>
    Private Function Argumentos(ByVal args As String) As String()
        If args.StartsWith("[") Then Return {args}
        Return args.Split(","c).Select(Function(a) a.Trim).ToArray
    End Function

    Private Sub Registrar(ByVal comando As String, ByVal resposta As String)
        Dim log As String = Path.Combine(Pasta, Config.Valor("ACBrMonitor", "Arquivo_Log"))
        File.AppendAllText(log, Now.ToString("dd/MM/yyyy HH:mm:ss") & " - " & comando & vbCrLf & resposta & vbCrLf, Utf8)
    End Sub

    ''' <summary>Loads ACBrMonitor.ini, adding the keys the parts read (folders under this one) where it lacks them.</summary>
    Private Sub CarregarConfig()
        Dim arq As String = Path.Combine(Pasta, "ACBrMonitor.ini")
        Config = Ini.Ler(If(File.Exists(arq), File.ReadAllText(arq, Utf8), ""))
        Dim padrao As String = "ACBrMonitor|TXT_Entrada|ENT.TXT;ACBrMonitor|TXT_Saida|SAI.TXT;ACBrMonitor|Arquivo_Log|LOG.TXT;" &
            "Geral|PathSalvar|@Logs;Arquivos|PathNFe|@NFE;Arquivos|PathEvento|@Eventos;DANFE|PathPDF|@PDF;" &
            "WebService|Ambiente|1;WebService|UF|SP;SAT|PathCFe|@SAT;SATSwH|CNPJ|16716114000172;" &
            "SATSwH|Assinatura|SGR-SAT SISTEMA DE GESTAO E RETAGUARDA DO SAT;BOLETO|DirArquivoRemessa|@Remessa;" &
            "BOLETO|DirArquivoRetorno|@Retorno"
        Dim mudou As Boolean = False
        For Each item As String In padrao.Split(";"c)
            Dim p() As String = item.Split("|"c)
            If Config.Valor(p(0), p(1)) = "" Then
                Config.Secao(p(0))(p(1)) = p(2).Replace("@", Pasta & "/")
                mudou = True
            End If
        Next
        If mudou Then GravarConfig()
    End Sub

    Public Sub GravarConfig()
        File.WriteAllText(Path.Combine(Pasta, "ACBrMonitor.ini"), Config.ToString, Utf8)
    End Sub

    ''' <summary>A folder named in ACBrMonitor.ini, made if missing.</summary>
    Public Function PastaDe(ByVal secao As String, ByVal chave As String) As String
        Dim p As String = Local(Config.Valor(secao, chave))
        Directory.CreateDirectory(p)
        Return p
    End Function

    ''' <summary>A Windows path as a path here: drive letter dropped, backslashes, each existing name found without case.</summary>
    Public Function Local(ByVal caminho As String) As String
        Dim p As String = caminho.Trim.Replace("\"c, "/"c)
        If p.Length >= 2 AndAlso p(1) = ":"c Then p = p.Substring(2)
        While p.Contains("//")
            p = p.Replace("//", "/")
        End While
        Dim feito As String = If(p.StartsWith("/"), "/", "")
        For Each parte As String In p.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim alvo As String = If(feito = "", parte, Path.Combine(feito, parte))
            If Not File.Exists(alvo) AndAlso Not Directory.Exists(alvo) AndAlso Directory.Exists(If(feito = "", ".", feito)) Then
                For Each e As String In Directory.GetFileSystemEntries(If(feito = "", ".", feito))
                    If String.Equals(Path.GetFileName(e), parte, StringComparison.OrdinalIgnoreCase) Then alvo = If(feito = "", Path.GetFileName(e), e)
                Next
            End If
            feito = alvo
        Next
        Return feito
    End Function

    ''' <summary>A minimal one-page PDF (Helvetica) holding the given lines.</summary>
    Public Sub GravarPdf(ByVal arquivo As String, ByVal linhas As IEnumerable(Of String))
        Dim latin As Encoding = Encoding.GetEncoding("iso-8859-1")
        Dim texto As New StringBuilder("BT /F1 10 Tf 40 810 Td 14 TL")
        For Each l As String In linhas
            texto.Append(" (").Append(l.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")).Append(") '")
        Next
        texto.Append(" ET")
        Dim objetos() As String = {"<< /Type /Catalog /Pages 2 0 R >>", "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>",
            "<< /Length " & latin.GetByteCount(texto.ToString) & " >>" & vbLf & "stream" & vbLf & texto.ToString & vbLf & "endstream"}
        Dim pdf As New StringBuilder("%PDF-1.4" & vbLf)
        Dim posicoes As New List(Of Integer)
        For i As Integer = 0 To objetos.Length - 1
            posicoes.Add(latin.GetByteCount(pdf.ToString))
            pdf.Append(i + 1).Append(" 0 obj" & vbLf).Append(objetos(i)).Append(vbLf & "endobj" & vbLf)
        Next
        Dim xref As Integer = latin.GetByteCount(pdf.ToString)
        pdf.Append("xref" & vbLf & "0 " & objetos.Length + 1 & vbLf & "0000000000 65535 f " & vbLf)
        For Each p As Integer In posicoes
            pdf.Append(p.ToString("0000000000") & " 00000 n " & vbLf)
        Next
        pdf.Append("trailer" & vbLf & "<< /Size " & objetos.Length + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        Directory.CreateDirectory(Path.GetDirectoryName(arquivo))
        File.WriteAllBytes(arquivo, latin.GetBytes(pdf.ToString))
    End Sub

End Module

''' <summary>An INI text: sections and keys without case, spaces around keys and values trimmed.</summary>
Public Class Ini
    Public ReadOnly Secoes As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

    Public Shared Function Ler(ByVal texto As String) As Ini
        Dim r As New Ini
        Dim atual As Dictionary(Of String, String) = Nothing
        For Each bruta As String In texto.Split({vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
            Dim l As String = bruta.Trim
            If l.StartsWith("[") AndAlso l.EndsWith("]") Then
                atual = r.Secao(l.Substring(1, l.Length - 2).Trim)
            ElseIf atual IsNot Nothing AndAlso l.Contains("=") Then
                atual(l.Substring(0, l.IndexOf("="c)).Trim) = l.Substring(l.IndexOf("="c) + 1).Trim
            End If
        Next
        Return r
    End Function

    Public Function Secao(ByVal nome As String) As Dictionary(Of String, String)
        If Not Secoes.ContainsKey(nome) Then Secoes(nome) = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Return Secoes(nome)
    End Function

    Public Function Valor(ByVal secao As String, ByVal chave As String) As String
        If Secoes.ContainsKey(secao) AndAlso Secoes(secao).ContainsKey(chave) Then Return Secoes(secao)(chave)
        Return ""
    End Function

    Public Overrides Function ToString() As String
        Dim sb As New StringBuilder
        For Each s In Secoes
            sb.Append("[" & s.Key & "]" & vbCrLf)
            For Each k In s.Value
                sb.Append(k.Key & "=" & k.Value & vbCrLf)
            Next
        Next
        Return sb.ToString
    End Function
End Class
