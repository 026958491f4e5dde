' Sends one plain-text email with a single file attachment, using SMTP settings read from the
' recebimentos section through Fu_le_Meuini. The outcome is reported through the shared ws_erro
' flag (0 sent, 1 failed), and each successful send increments the shared contador.
Imports System.Net.Mail
Imports System.Drawing.Imaging
Public Class Email
    Public ws_anexoEmail As Attachment
    Public Mailmsg As New MailMessage

    Function EnviaEmail(Destino$, Assunto$, Mensagem$, Anexo$, Docto$)
        ws_erro = 0
        Dim x As Integer = 0
        Dim ws_SMTP$ = Fu_le_Meuini("recebimentos", "smtp", 100)
        Dim ws_Email$ = Fu_le_Meuini("recebimentos", "email", 100)
        ' A missing SMTP server or subject stops the function before any message is built, with
        ' ws_erro left at 0.
        If ws_SMTP = "" Then
            MsgBox("Informe o nome do servidor SMTP no Estoque,ini.", MsgBoxStyle.Information, "Envia Email") : Exit Function
        ElseIf Assunto = "" Then
            MsgBox("Informe o assunto do email ...!!!", MsgBoxStyle.Information, "Envia Email") : Exit Function
        Else
            Dim mailMessage As New MailMessage
            mailMessage.IsBodyHtml = False
            Dim Dest() As String
            Dest = Split(Destino, ";")
            For x = 0 To Dest.Count() - 1
                mailMessage.To.Add(Dest(x))
            Next
            mailMessage.Subject = Assunto
            mailMessage.Attachments.Add(New Attachment(Anexo))
            mailMessage.Body = Mensagem
            Try
                ' MailAddress throws on a blank or malformed sender; the Catch below reports it.
                mailMessage.From = New MailAddress(ws_Email)
                Dim client As New SmtpClient(ws_SMTP)
                ' autenticar=N (the settings' box unchecked) sends no login.
                If Fu_le_Meuini("recebimentos", "autenticar", 3).Trim.ToUpper <> "N" Then client.Credentials = New Net.NetworkCredential(Fu_le_Meuini("recebimentos", "usuario", 100), Fu_le_Meuini("recebimentos", "senha", 100))
                ' SSL is enabled only when the setting is S; any other value, including a blank
                ' one, sends without it.
                If Fu_le_Meuini("recebimentos", "SSL", 3).Trim.ToUpper = "S" Then
                    client.EnableSsl = True
                Else
                    client.EnableSsl = False
                End If
                ' A port of 0 or a value that is not a number keeps SmtpClient's default port.
                If Val(Fu_le_Meuini("recebimentos", "porta", 100)) > 0 Then client.Port = Val(Fu_le_Meuini("recebimentos", "porta", 100))
                If Val(Fu_le_Meuini("recebimentos", "timeout", 10)) > 0 Then
                    client.Timeout = Val(Fu_le_Meuini("recebimentos", "timeout", 100))
                Else
                    ' Without a configured timeout, a send waits up to 100000 ms, that is 100
                    ' seconds.
                    client.Timeout = 100000
                End If

                ' Each send is preceded by a three-second pause.
                System.Threading.Thread.Sleep(3000)
                client.Send(mailMessage)
                ws_erro = 0
                contador = contador + 1
            Catch ex As Exception
                MsgBox("Erro Durante Envio de Email. " & Err.Description, MsgBoxStyle.Critical)
                ws_erro = 1
            End Try
            ' Disposing the message also disposes its attachment, which releases the attached
            ' file.
            mailMessage.Dispose()
        End If
    End Function
End Class
