Imports System.Net
Imports System.Net.Mail
Imports Orçamento.OrcamentoModulo

Public Class Email

    Public Mailmsg As MailMessage
    Public ws_anexoEmail As Attachment
    Dim ws_erro As Integer

    Public Sub New()
        Mailmsg = New MailMessage
    End Sub

    ''' <summary>
    ''' The outcome is reported only through message boxes.
    ''' </summary>
    Public Function EnviaEmail(ByVal Destino As String, _
    ByVal Assunto As String, _
    ByVal Mensagem As String, _
    ByVal Anexo As String, _
    ByVal Docto As String)

        Dim i As Integer
        Dim msg As String

        ws_erro = 0
        i = 0

        Dim SMTP_Servidor As String = Fu_le_Meuini("orcamento", "smtp", 100).Trim
        Dim SMTP_Porta As String = Fu_le_Meuini("orcamento", "email", 100).Trim

        ' Both checks run before Mailmsg is touched, so a rejected call adds no recipient or
        ' attachment.
        If SMTP_Servidor = "" Then
            MsgBox("Informe o nome do servidor SMTP no Estoque,ini.", MsgBoxStyle.Information, "Envia Email")
            Exit Function
        End If

        If Assunto = "" Then
            MsgBox("Informe o assunto do email ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Function
        End If

        'Simples modificaçao para alem de enviar o email para o cliente ja enviar uma copia
        'para o departamento comercial

        Dim smtpGMail As SmtpClient = Nothing

        Try
            ' Adiciona destinatário (Email de Nome do Funcionario).
            Mailmsg.To.Add(New MailAddress(Destino))

            ' A blank copy address skips the hidden copy.
            If Fu_le_Meuini("orcamento", "emailcopia", 200).Trim <> "" Then
                ' Adiciona destinatário (Email de Cópia Cadastro de Funcionario).
                Mailmsg.Bcc.Add(New MailAddress(Fu_le_Meuini("orcamento", "emailcopia", 200).Trim)) ' Email de Cópia Cadastro de tec
            End If

            ' Adiciona remetente (Email e nome do Tec Seg).
            Mailmsg.From = New MailAddress(SMTP_Porta) 'Meu Email Tec Seg

            ' Formata o email como HTML.
            Mailmsg.IsBodyHtml = True

            Mailmsg.Subject = Assunto

            ' Adiciona um anexo
            Mailmsg.Attachments.Add(New Attachment(Anexo))

            ' Adiciona o texto do corpo do email
            Mailmsg.Body = Mensagem

            ' Envia o e-mail
            smtpGMail = New SmtpClient(SMTP_Servidor)


            ' Autenticar=N (the settings' box unchecked) sends no login.
            If UCase(Trim(Fu_le_Meuini("Orcamento", "Autenticar", 3))) <> "N" Then smtpGMail.Credentials = New System.Net.NetworkCredential(Fu_le_Meuini("Orcamento", "usuario", 100), CripSenha(Fu_le_Meuini("Orcamento", "senha", 100).Trim)) 'Novo o mesmo ja existente
            smtpGMail.Host = Fu_le_Meuini("orcamento", "smtp", 100).Trim ' server
            ' Only an uppercase "S" turns SSL on.
            If Trim(Fu_le_Meuini("Orcamento", "SSL", 3)) = "S" Then

                smtpGMail.EnableSsl = True

            Else

                smtpGMail.EnableSsl = False


            End If
            ' A blank or non-numeric port gives 0, which leaves the default port.
            If Val(Fu_le_Meuini("Orcamento", "porta", 10)) > 0 Then smtpGMail.Port = Val(Fu_le_Meuini("Orcamento", "porta", 10))

            ' The value is in milliseconds. A non-numeric value throws inside Try and is reported
            ' as a send failure.
            smtpGMail.Timeout = Fu_le_Meuini("orcamento", "timeout", 10)

            smtpGMail.Send(Mailmsg)

        Catch ex As Exception

            MsgBox("Erro Durante Envio de Email. " & Err.Description, MsgBoxStyle.Critical)
            ws_erro = 1
            Exit Function
        Finally

        If smtpGMail IsNot Nothing Then
            smtpGMail.Dispose()
        End If

        ' Finally also runs after Exit Function. ws_erro keeps the success box from showing after
        ' an error.
        If ws_erro = 0 Then

            MsgBox("E-mail Enviado Com Sucesso", MsgBoxStyle.Information)

        End If
        For Each ws_anexo As Attachment In Mailmsg.Attachments
            ws_anexo.Dispose()
        Next
        Mailmsg.Attachments.Clear()

        End Try

    End Function

End Class
