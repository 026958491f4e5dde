' Checks the e-mail settings form and the SAT e-mail sender against estoque.ini in the test
' folder. The constructor rebuilds the data and resets Caixas before every test, because xUnit
' creates a new instance for each one. The sending tests start a local SMTP stub through a bash
' script on their own port and wait until it accepts connections. They then send through EmailSAT
' and read the message files the stub writes into a folder, and the stub process is killed in
' Finally.
Imports System.IO
Imports TestSupport
Imports Xunit
Imports C = CompactarPasta

<Collection("Serial")>
Public Class CompactarPastaTests
    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Public Sub New()
        Dados.Criar()
        Caixas.Responder()
    End Sub

    <Fact>
    Public Sub InícioMostraAsConfiguraçõesESairFecha()
        ' The [email] section seeds the form, and autenticar=1 must show up as a checked SSL box.
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[email]" & vbCrLf & "smtp=smtp.loja.com" & vbCrLf & "usuario=loja" & vbCrLf & "senha=x1" & vbCrLf & "email=loja@x.com" & vbCrLf & "porta=587" & vbCrLf & "autenticar=1" & vbCrLf)
        Dim lidas As String = ""
        Caixas.AoAbrir = Sub(f)
                             Dim t = CType(f, C.EmailConfiguração)
                             lidas = String.Join("|", t.TxtServidorSMTP.Text, t.TxtUsuário.Text, t.TxtSenha.Text, t.TxtEmailOrigem.Text, t.TxtPorta.Text, t.ChkSSL.Checked)
                             ' Button2 has to close the form so that Main returns.
                             t.Button2.PerformClick()
                         End Sub
        C.Module1.Main()
        Assert.Equal("smtp.loja.com|loja|x1|loja@x.com|587|True", lidas)
    End Sub

    <Fact>
    Public Sub ConfiguraçõesGravadasNoIni()
        Dim f As New C.EmailConfiguração
        f.Show()
        ' With no stored setting the box starts unchecked, and that is saved as autenticar=0.
        Assert.False(f.ChkSSL.Checked)
        f.TxtServidorSMTP.Text = "127.0.0.1"
        f.TxtUsuário.Text = "u"
        f.TxtSenha.Text = "s"
        f.TxtEmailOrigem.Text = "de@x.com"
        f.TxtPorta.Text = "25"
        f.BTGravar.PerformClick()
        ' Saving also closes and disposes the form.
        Assert.True(f.IsDisposed)
        Dim ini = File.ReadAllText(Dados.Pasta & "estoque.ini")
        For Each linha In {"smtp=127.0.0.1", "usuario=u", "senha=s", "email=de@x.com", "porta=25", "autenticar=0"}
            Assert.Contains(linha, ini)
        Next
    End Sub

    <Fact>
    Public Sub EmailComAnexoEnviadoPeloServidorDoIni()
        Dim pasta = Dados.Pasta & "mensagens/"
        ' The message folder is emptied so that Single below sees only this test's message.
        If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
        ' The sender reads the [sat] section, and SSL=N turns SSL off for the local stub.
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[sat]" & vbCrLf & "smtp=127.0.0.1" & vbCrLf & "porta=2527" & vbCrLf & "email=loja@x.com" & vbCrLf & "SSL=N" & vbCrLf)
        File.WriteAllText(Dados.Pasta & "cfe.zip", "PK")
        Dim smtp = Process.Start("bash", """" & Path.GetFullPath(Dados.Pasta & "../../../stubs/smtp/start.sh") & """ 2527 """ & pasta & """")
        Try
            ' The loop makes up to 50 tries, 100 ms apart, about 5 s in all, for the stub to start
            ' listening. If it never does, the loop just ends and the send goes ahead anyway.
            For i = 1 To 50
                Try
                    Using c As New Net.Sockets.TcpClient("127.0.0.1", 2527)
                    End Using
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            Call New C.EmailSAT().EnviaEmail("contador@x.com", "CF-e", "<b>Segue</b>", Dados.Pasta & "cfe.zip", "")
            ' The short wait lets the success message reach Caixas.Textos.
            Caixas.Esperar(300)
            Assert.Contains("E-mail Enviado Com Sucesso", Caixas.Textos)
            Dim eml = File.ReadAllText(Directory.GetFiles(pasta).Single())
            Assert.Contains("contador@x.com", eml)
            Assert.Contains("cfe.zip", eml)
        Finally
            smtp.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub SegundoEmailVaiSóAoSeuDestinoComSeuAnexo()
        Dim pasta = Dados.Pasta & "mensagens2/"
        If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[sat]" & vbCrLf & "smtp=127.0.0.1" & vbCrLf & "porta=2528" & vbCrLf & "email=loja@x.com" & vbCrLf & "SSL=N" & vbCrLf)
        File.WriteAllText(Dados.Pasta & "cfe1.zip", "PK")
        File.WriteAllText(Dados.Pasta & "cfe2.zip", "PK")
        Dim smtp = Process.Start("bash", """" & Path.GetFullPath(Dados.Pasta & "../../../stubs/smtp/start.sh") & """ 2528 """ & pasta & """")
        Try
            For i = 1 To 50
                Try
                    Using c As New Net.Sockets.TcpClient("127.0.0.1", 2528)
                    End Using
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            ' One sender instance sends both messages, so the first message's recipient and
            ' attachment must not carry over into the second.
            Dim email As New C.EmailSAT()
            email.EnviaEmail("contador@x.com", "CF-e", "", Dados.Pasta & "cfe1.zip", "")
            email.EnviaEmail("fiscal@x.com", "CF-e", "", Dados.Pasta & "cfe2.zip", "")
            Caixas.Esperar(300)
            ' The file names are sorted and the last one is taken as the second message.
            Dim segundo = File.ReadAllText(Directory.GetFiles(pasta).OrderBy(Function(n) n).Last())
            Assert.Contains("fiscal@x.com", segundo)
            Assert.DoesNotContain("contador@x.com", segundo)
            Assert.Contains("cfe2.zip", segundo)
            Assert.DoesNotContain("cfe1.zip", segundo)
        Finally
            smtp.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub SemServidorNoIniNãoEnvia()
        ' This test writes no ini with an SMTP server, and the sender is expected to answer with
        ' the message checked below.
        Call New C.EmailSAT().EnviaEmail("contador@x.com", "CF-e", "", Dados.Pasta & "cfe.zip", "")
        Caixas.Esperar(300)
        Assert.Contains("Informe o nome do servidor SMTP no Estoque,ini.", Caixas.Textos)
    End Sub
End Class
