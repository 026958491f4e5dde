' Sends one HTML email with a single file attachment through SmtpClient. The server, sender,
' blind-copy address, credentials, SSL, port and timeout all come from Fu_le_Meuini entries in the
' "compras" section. EnviaEmail checks the server and subject, builds the shared Mailmsg, then
' sends inside Try. ws_erro carries the outcome into Finally, which shows the success box and
' releases the attachments. The user learns the result only through message boxes, because the
' function returns no value.
Imports System.Net
Imports System.Net.Mail

Public Class Email
    Public ws_anexoEmail As Attachment
    Public Mailmsg As New Mail.MailMessage
    ''' <summary>
    ''' Reset to 0 on each call and set to 1 by the Catch block, so Finally can tell a failed send
    ''' from a successful one.
    ''' </summary>
    Dim ws_erro As Integer
    Function EnviaEmail(ByVal Destino As String, ByVal Assunto As String, ByVal Mensagem As String, _
                        ByVal Anexo As String, ByVal Docto As String)
        Dim SmtpEmpresa As String
        Dim EmailEmpresa As String

        ws_erro = 0
        SmtpEmpresa = Fu_le_Meuini("compras", "smtp", 100)
        EmailEmpresa = Fu_le_Meuini("compras", "email", 100)

        If SmtpEmpresa = "" Then
            MsgBox("Informe o nome do servidor SMTP no Estoque,ini.", _
                    MsgBoxStyle.Information + MsgBoxStyle.OkOnly, _
                    "Envia Email")
            Exit Function
        End If

        If Assunto = "" Then
            MsgBox("Informe o assunto do email ...!!!", _
                    MsgBoxStyle.Information + MsgBoxStyle.OkOnly, _
                    "Envia Email")
            Exit Function
        End If

        Mailmsg.To.Add(New Mail.MailAddress(Destino))
        If Fu_le_Meuini("Compras", "emailcopia", 200).Trim <> "" Then
            Mailmsg.Bcc.Add(New Mail.MailAddress(Fu_le_Meuini("compras", "emailcopia", 200).Trim))
        End If
        Mailmsg.From = New Mail.MailAddress(EmailEmpresa)
        Mailmsg.IsBodyHtml = True
        Mailmsg.Subject = Assunto
        ' The Attachment opens the file named by Anexo, and the file stays open until the Finally
        ' loop disposes it.
        Mailmsg.Attachments.Add(New Mail.Attachment(Anexo))

        Mailmsg.Body = Mensagem

        Try
            Dim mailClient As New Mail.SmtpClient(SmtpEmpresa)
            ' Credentials are set only when the entry is "S" after trimming and upper-casing, so
            ' "s" also counts. The password passes through CripSenha first.
            If Fu_le_Meuini("compras", "autenticar", 3).Trim.ToUpper = "S" Then
                mailClient.Host = SmtpEmpresa
                mailClient.Credentials = New Net.NetworkCredential(Fu_le_Meuini("compras", "usuario", 100), CripSenha(Fu_le_Meuini("compras", "senha", 100)))
            End If

            ' Unlike the authentication flag, this comparison is case-sensitive, so only an
            ' uppercase "S" enables SSL.
            If Trim(Fu_le_Meuini("compras", "SSL", 3)) = "S" Then
                mailClient.EnableSsl = True
            Else
                mailClient.EnableSsl = False
            End If

            ' Val yields 0 for a missing or non-numeric entry, which leaves the default port.
            If Val(Fu_le_Meuini("compras", "porta", 10)) > 0 Then mailClient.Port = Val(Fu_le_Meuini("compras", "porta", 10))

            ' SmtpClient.Timeout is in milliseconds, so an entry of 30000 allows 30 seconds.
            mailClient.Timeout = Val(Fu_le_Meuini("compras", "timeout", 10))

            mailClient.Send(Mailmsg)

        Catch ex As Exception
            MsgBox("Erro Durante Envio de Email. " & Err.Description, MsgBoxStyle.Critical, Nothing)
            ws_erro = 1
        Finally
            If ws_erro = 0 Then
                MsgBox("E-mail Enviado Com Sucesso", MsgBoxStyle.Information, Nothing)
            End If
            For Each ws_anexo As Mail.Attachment In Mailmsg.Attachments
                ws_anexo.Dispose()
            Next
            Mailmsg.Attachments.Clear()
        End Try
    End Function
End Class
