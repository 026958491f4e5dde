' Sends an HTML email with two file attachments over SMTP. The server, sender, credentials, blind
' copy, SSL setting and port come from the SAT section read through Fu_le_Meuini. Outcomes are
' reported in message boxes, not through a return value. ws_erro marks a failed send, so the
' Finally block shows the success message only after a clean send. Mailmsg is a public field that
' lives across calls, and its attachments are disposed and cleared after each attempt inside the
' Try.
Imports System
Imports System.Data.OleDb
Imports System.Environment
Imports System.Net
Imports System.Net.Mail

Public Class Email
    Public ws_anexoEmail As System.Net.Mail.Attachment
    Public Mailmsg As MailMessage = New MailMessage()
    Dim ws_erro As Integer


    Public Function EnviaEmail(ByVal Destino As String, ByVal Assunto As String, ByVal Mensagem As String, ByVal Anexo As String, ByVal AnexoPDF As String, Docto As String)
        ws_erro = 0
        Dim ws_smtp As String = Fu_le_Meuini("SAT", "smtp", 100)
        Dim ws_enviarDe As String = Fu_le_Meuini("SAT", "email", 100)
 
        ' A missing server or subject ends the call before anything is added to Mailmsg, so there
        ' is nothing to clean up.
        If ws_smtp = "" Then
            MsgBox("Informe o nome do servidor SMTP no Estoque,ini/SAT.", vbInformation, "Envia Email")
            Exit Function
        End If
        If Assunto = "" Then
            MsgBox("Informe o assunto do email ...!!!", vbInformation, "Envia Email")
            Exit Function
        End If

        Try
            Mailmsg.To.Add(New MailAddress(Destino))
            ' The copy address is optional and is added as Bcc only when the setting is not blank.
            If Fu_le_Meuini("SAT", "emailcopia", 200).Trim <> "" Then Mailmsg.Bcc.Add(New MailAddress(Fu_le_Meuini("SAT", "emailcopia", 200).Trim))
            Mailmsg.From = New MailAddress(ws_enviarDe)
            Mailmsg.IsBodyHtml = True
            Mailmsg.Subject = Assunto
            ' Anexo and AnexoPDF must both be file paths. If a file cannot be opened, an exception
            ' is raised and the error path is taken.
            Mailmsg.Attachments.Add(New Attachment(Anexo))
            Mailmsg.Attachments.Add(New Attachment(AnexoPDF))

            Mailmsg.Body = Mensagem
            Dim smtpClient As SmtpClient = New SmtpClient(ws_smtp)
            smtpClient.Credentials = New System.Net.NetworkCredential(Fu_le_Meuini("SAT", "usuario", 100), CripSenha(Fu_le_Meuini("SAT", "senha", 100).Trim()))
            ' [SAT]SSL "S" enables SSL.
            If Fu_le_Meuini("sat", "SSL", 3).Trim.ToUpper <> "S" Then
                smtpClient.EnableSsl = False
            Else
                smtpClient.EnableSsl = True
            End If
            ' A port of zero or a non-numeric value leaves the SmtpClient default port in place.
            If Val(Fu_le_Meuini("sat", "porta", 10)) > 0 Then smtpClient.Port = Val(Fu_le_Meuini("sat", "porta", 10))
            ' Timeout is in milliseconds, so 100000 means 100 seconds.
            smtpClient.Timeout = 100000
            smtpClient.Send(Mailmsg)
        Catch EX As Exception
            MsgBox("Erro Durante Envio de Email. " + Err.Description, MsgBoxStyle.Critical)
            ws_erro = 1
        Finally
            If ws_erro = 0 Then
                MsgBox("E-mail Enviado Com Sucesso", vbInformation)
            End If
            ' Disposing the attachments releases their open files. Clearing them stops the next
            ' call on this instance from sending them again.
            For Each ws_anexo As Attachment In Mailmsg.Attachments
                ws_anexo.Dispose()
            Next
            Mailmsg.Attachments.Clear()
        End Try
    End Function
End Class
