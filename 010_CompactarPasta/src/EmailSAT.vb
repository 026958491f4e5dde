' Sends one HTML email with one file attached, using SMTP server, sender, credentials, SSL flag
' and port fetched through Fu_le_Meuini from the sat group. EnviaEmail checks the server and
' subject, refills the shared Mailmsg, sends it, and reports the outcome with message boxes.
' ws_erro records whether the send failed, so the Finally block can tell success from failure.
Imports System.Net.Mail

Public Class EmailSAT
    Public ws_anexoEmail As Net.Mail.Attachment
    ''' <summary>
    ''' This message is kept across calls; the recipients and attachments of the previous call
    ''' are removed before each new call adds its own.
    ''' </summary>
    Public Mailmsg As New System.Net.Mail.MailMessage()
    Private ws_erro As Integer
    ''' <summary>
    ''' An empty server or subject stops the call before Mailmsg is touched, so it keeps whatever
    ''' the previous call left.
    ''' </summary>
    Public Function EnviaEmail(ByVal Destino As String, ByVal Assunto As String, ByVal Mensagem As String, ByVal Anexo As String, ByVal Docto As String)
        ws_erro = 0
        Dim nfe = 0
        Dim servidor = Fu_le_Meuini("sat", "smtp", 100)
        Dim ws_de_email = Fu_le_Meuini("sat", "email", 100)

        If servidor = "" Then
            MsgBox("Informe o nome do servidor SMTP no Estoque,ini.", MsgBoxStyle.Information, "Envia Email")
            Exit Function
        End If
        If Assunto = "" Then
            MsgBox("Informe o assunto do email ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Function
        End If

        Mailmsg.To.Clear()
        Mailmsg.Attachments.Clear()

        ' These constructors run before the Try, so an unusable address or attachment path raises
        ' to the caller instead of showing the error box.
        Mailmsg.To.Add(New System.Net.Mail.MailAddress(Destino))
        Mailmsg.From = New System.Net.Mail.MailAddress(ws_de_email)
        Mailmsg.IsBodyHtml = True
        Mailmsg.Subject = Assunto
        Mailmsg.Attachments.Add(New System.Net.Mail.Attachment(Anexo))

        Mailmsg.Body = Mensagem
        Try
            Using smtp As New System.Net.Mail.SmtpClient(servidor)
                smtp.Credentials = New System.Net.NetworkCredential(Fu_le_Meuini("sat", "usuario", 100), Fu_le_Meuini("sat", "senha", 100))
                ' SSL is switched on only when the trimmed setting is exactly an uppercase "S".
                If Trim(Fu_le_Meuini("sat", "SSL", 3)) = "S" Then
                    smtp.EnableSsl = True
                Else : smtp.EnableSsl = False
                End If
                ' Val gives 0 for a missing or non-numeric port, which SmtpClient rejects, so the
                ' default port is kept then.
                If Val(Fu_le_Meuini("sat", "porta", 10)) > 0 Then smtp.Port = Val(Fu_le_Meuini("sat", "porta", 10))
                ' SmtpClient.Timeout is in milliseconds, so 100000 allows the send 100 seconds.
                smtp.Timeout = 100000
                smtp.Send(Mailmsg)
            End Using
        Catch excecao As Exception
            MsgBox("Erro Durante Envio de Email. " & Err.Description, MsgBoxStyle.Critical)
            ws_erro = 1
        Finally
            ' The success box appears only when the Catch did not set ws_erro to 1.
            If ws_erro = 0 Then MsgBox("E-mail Enviado Com Sucesso", MsgBoxStyle.Information)
            ' Disposing each attachment releases the file that Attachment(Anexo) opened, so that
            ' file can be used again once the call ends.
            For Each anexoEnviado As System.Net.Mail.Attachment In Mailmsg.Attachments
                anexoEnviado.Dispose()
            Next
            Mailmsg.Attachments.Clear()
        End Try

    End Function

    Public Sub New()
    End Sub
End Class
