' Sends one HTML email with a single file attachment, using the SMTP host, sender, credentials,
' SSL flag and port from the exportardados settings read by Fu_le_Meuini. EnviaEmail fills the
' shared Mailmsg field, configures an SmtpClient and sends. The result is reported only through
' message boxes and ws_erro. The function never assigns a return value.
Imports System.Net.Mail
Imports System.Windows.Forms
Imports ExportarDados.Sub_Geral

Public Class Email
    Public ws_anexoEmail As System.Net.Mail.Attachment
    ''' <summary>
    ''' Mailmsg is a field; its To and Attachments lists are emptied at the end of each call.
    ''' </summary>
    Public Mailmsg As New System.Net.Mail.MailMessage()
    Dim ws_erro As Integer

    Function EnviaEmail(Destino As String, Assunto As String, Mensagem As String, Anexo As String, Docto As String)
        Dim Servidor, myemail As String
        ws_erro = 0


        Servidor = Fu_le_Meuini("exportardados", "smtp", 100)
        myemail = Fu_le_Meuini("exportardados", "email", 100)

        ' These checks exit before the Try, so no message is built, and neither the success box
        ' nor the Finally cleanup runs.
        If Servidor = "" Then
            MsgBox("Informe o nome do servidor SMTP no Estoque,ini.", MsgBoxStyle.Information, "Envia Email")
            Exit Function
        End If
        If Assunto = "" Then
            MsgBox("Informe o assunto do email ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Function
        End If

        Try
            Mailmsg.To.Add(New MailAddress(Destino))
            Mailmsg.From = New MailAddress(myemail)
            Mailmsg.IsBodyHtml = True
            Mailmsg.Subject = Assunto
            Mailmsg.Attachments.Add(New System.Net.Mail.Attachment(Anexo)) ' Adiciona Um Anexo.
            Mailmsg.Body = Mensagem
            Dim smtp As New SmtpClient(Servidor)
            smtp.Credentials = New System.Net.NetworkCredential(Fu_le_Meuini("exportardados", "usuario", 100), Fu_le_Meuini("exportardados", "senha", 100))


            ' SSL is enabled only when the trimmed setting is exactly "S"; an empty value or any
            ' other text disables it.
            If Trim(Fu_le_Meuini("exportardados", "SSL", 3)) = "S" Then
                smtp.EnableSsl = True
            Else
                smtp.EnableSsl = False
            End If
            ' Val reads leading digits only, and returns 0 for empty or non-numeric text; the
            ' default port is kept then.
            If Val(Fu_le_Meuini("exportardados", "porta", 10)) > 0 Then smtp.Port = Val(Fu_le_Meuini("exportardados", "porta", 10))
            ' The timeout is in milliseconds: 100000 is 100 seconds.
            smtp.Timeout = 100000
            smtp.Send(Mailmsg)


        Catch ex As Exception
            MsgBox("Erro Durante Envio de Email. " + Err.Description, MsgBoxStyle.Critical)
            ws_erro = 1
        Finally
            ' ws_erro is reset to 0 at the start of each call, so the success box appears only
            ' when nothing in the Try threw.
            If ws_erro = 0 Then MsgBox("E-mail Enviado Com Sucesso", MsgBoxStyle.Information)
            ' Disposing each attachment releases its handle on the Anexo file before the next
            ' call.
            For Each anexoItem As System.Net.Mail.Attachment In Mailmsg.Attachments
                anexoItem.Dispose()
            Next
            Mailmsg.Attachments.Clear()
            Mailmsg.To.Clear()
        End Try

    End Function
End Class
