' Sends one HTML e-mail with an optional PDF attachment through an SMTP server over SSL on port
' 587, and reports the outcome in a message box. The MailMessage is a public field reused between
' calls, so EnviaEmail clears its recipients and attachments in Finally after each send.
Imports System.Net.Mail
Public Class EnviarEmail

    Public Mailmsg As New System.Net.Mail.MailMessage()
    Public ws_anexoEmail As System.Net.Mail.Attachment
    Private ws_erro As Integer

    Public Sub New()

    End Sub

    Public Function EnviaEmail(ByVal Destino As String, ByVal Assunto As String, ByVal Mensagem As String, Anexo As String, AnexoPDF As String, ByVal Docto As String)
        ws_erro = 0
        Dim SmtpHost As String = "smtplw.com.br"
        Dim remetente As String = "sistema@empresa.example"
        '----------------------------------------------------------------------------------
        If Assunto = "" Then
            MsgBox("Informe o assunto do email ...!!!", vbInformation + vbOKOnly, "Envia Email")
            Exit Function
        End If
        Mailmsg.To.Add(New System.Net.Mail.MailAddress(Destino))
        Mailmsg.Bcc.Add(New System.Net.Mail.MailAddress("sistema@empresa.example"))
        Mailmsg.From = New System.Net.Mail.MailAddress(remetente)
        Mailmsg.IsBodyHtml = True
        Mailmsg.Subject = Assunto

        ' An empty path means no attachment; any other value must name a readable file.
        If AnexoPDF.Length > 0 Then
            Mailmsg.Attachments.Add(New System.Net.Mail.Attachment(AnexoPDF))
        End If
        Mailmsg.Body = Mensagem
        Dim Smtp_Server As New System.Net.Mail.SmtpClient

        ''setando propriedades e enviando o e-mail
        Try
            Smtp_Server.Host = SmtpHost
            Smtp_Server.Credentials = New System.Net.NetworkCredential("SMTP_USER", "SMTP_PASSWORD")
            Smtp_Server.EnableSsl = True
            Smtp_Server.Port = "587"
            ' The timeout is in milliseconds, so 600000 allows ten minutes for the send.
            Smtp_Server.Timeout = 600000
            Smtp_Server.Send(Mailmsg)
        Catch ex As Exception
            MsgBox("Erro Durante Envio de Email. " & Err.Description, MsgBoxStyle.Critical)
            ws_erro = 1
        Finally
            If ws_erro = 0 Then
                MsgBox("E-mail Enviado Com Sucesso", MsgBoxStyle.Information)
            End If
            ' Disposing the attachments releases the PDF file handle. Subject, Body and From are
            ' left in place because the next call overwrites them.
            For Each ws_anexo As System.Net.Mail.Attachment In Mailmsg.Attachments
                ws_anexo.Dispose()
            Next
            Mailmsg.Attachments.Clear()
            Mailmsg.To.Clear()
            Mailmsg.Bcc.Clear()
            Smtp_Server.Dispose()
        End Try
    End Function
End Class
