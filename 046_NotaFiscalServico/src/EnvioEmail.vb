' The form opens with a subject and an HTML body filled from the caller's values, and the user can
' edit them. On Enviar it checks the fields, the SMTP setting and the PDF before building and
' sending one message. Server, port, SSL, sender and credentials are read from the INI at send
' time, so changes to the file apply without reopening the form. After any send attempt,
' successful or not, the form closes.
Imports System.Net.Mail
Imports System.IO

''' <summary>
''' Sends the NFS-e PDF (App_Path\NFSe-&lt;number&gt;.pdf, made by cImpressaoNFSe) to the customer through the SMTP server
''' of the INI's [NotaFiscalServico] section. frmNFSe_Home fills TxtNúmeroOrçamento, txtemail and TxtContato before
''' showing it.
''' </summary>
Public Class EnvioEmail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These three boxes are never added to Controls; they only carry the caller's values into the
    ''' Load handler.
    ''' </summary>
    Friend TxtNúmeroOrçamento As New TextBox
    Friend txtemail As New TextBox
    Friend TxtContato As New TextBox
    Friend WithEvents txtDestino As New TextBox With {.Location = New Point(80, 12), .Width = 440}
    Friend WithEvents txtAssunto As New TextBox With {.Location = New Point(80, 40), .Width = 440}
    Friend WithEvents TxtMensagem As New TextBox With {.Location = New Point(80, 68), .Size = New Size(440, 150), .Multiline = True}
    Friend WithEvents btnEnvia As New Button With {.Text = "Enviar", .Location = New Point(364, 228)}
    Friend WithEvents btSair As New Button With {.Text = "Sair", .Location = New Point(445, 228)}

    Public Sub New()
        Me.Text = "Envio de E-mail"
        Me.ClientSize = New Size(534, 262)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Controls.AddRange(New Control() {
            New Label With {.Text = "Para", .Location = New Point(12, 15), .AutoSize = True}, txtDestino,
            New Label With {.Text = "Assunto", .Location = New Point(12, 43), .AutoSize = True}, txtAssunto,
            New Label With {.Text = "Mensagem", .Location = New Point(12, 71), .AutoSize = True}, TxtMensagem,
            btnEnvia, btSair})
    End Sub

    Private Sub EnvioEmail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtDestino.Text = txtemail.Text
        txtAssunto.Text = "NFS-e Nº " & TxtNúmeroOrçamento.Text & " - " & TxtContato.Text
        ' Line breaks use <br/> because the message goes out with IsBodyHtml set; vbNewLine only
        ' keeps the text readable in the multiline box. The contact name closes the body as the
        ' signature.
        TxtMensagem.Text = "Prezado cliente, <br/>" & vbNewLine & " <br/>" & vbNewLine
        TxtMensagem.Text &= "Segue Anexo, Nota Fiscal de Serviços Eletrônica Nº " & TxtNúmeroOrçamento.Text & "<br/>" & vbNewLine
        TxtMensagem.Text &= " <br/>" & vbNewLine & "Atenciosamente<br/>" & vbNewLine & TxtContato.Text & "<br/>" & vbNewLine
    End Sub

    Private Sub btnEnvia_Click(sender As Object, e As EventArgs) Handles btnEnvia.Click
        ' Built from the same number shown in the subject, so number 15 looks for App_Path() &
        ' "\NFSe-15.pdf".
        Dim anexo As String = App_Path() & "\NFSe-" & TxtNúmeroOrçamento.Text & ".pdf"

        ' Every check runs before the cursor changes, so each early Exit leaves the form open for
        ' correction.
        If Trim(txtDestino.Text) = "" Or Trim(txtAssunto.Text) = "" Or Trim(TxtMensagem.Text) = "" Then
            MsgBox("Favor Preencher Todos os Campos.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Trim(Fu_le_Meuini("NotaFiscalServico", "SMTP", 100)) = "" Then
            MsgBox("Informe o nome do servidor SMTP ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If
        If Not File.Exists(anexo) Then
            MsgBox("Arquivo Não Localizado.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Try
            ' Using disposes the message, which also releases the attachment's file, before the
            ' success message and log entry.
            Using Mailmsg As New MailMessage()
                Mailmsg.To.Add(New MailAddress(Trim(txtDestino.Text)))
                Mailmsg.From = New MailAddress(Trim(Fu_le_Meuini("NotaFiscalServico", "email", 100)))
                Mailmsg.IsBodyHtml = True
                Mailmsg.Subject = txtAssunto.Text
                Mailmsg.Body = TxtMensagem.Text
                Mailmsg.Attachments.Add(New Attachment(anexo))

                Dim smtp As New SmtpClient(Trim(Fu_le_Meuini("NotaFiscalServico", "SMTP", 100)))
                ' A port of 0 or a non-numeric value keeps SmtpClient's default port. SSL and
                ' authentication are turned on only when the INI holds exactly "S".
                If Val(Fu_le_Meuini("NotaFiscalServico", "porta", 10)) > 0 Then smtp.Port = Val(Fu_le_Meuini("NotaFiscalServico", "porta", 10))
                smtp.EnableSsl = (Fu_le_Meuini("NotaFiscalServico", "SSL", 2) = "S")
                If Fu_le_Meuini("NotaFiscalServico", "Autenticar", 2) = "S" Then
                    smtp.UseDefaultCredentials = False
                    smtp.Credentials = New System.Net.NetworkCredential(Trim(Fu_le_Meuini("NotaFiscalServico", "Usuario", 100)), Trim(Fu_le_Meuini("NotaFiscalServico", "senha", 20)))
                End If
                smtp.Send(Mailmsg)
            End Using
            Me.Cursor = Cursors.Default
            MsgBox("E-mail Enviado Com Sucesso", MsgBoxStyle.Information)
            Dim log As New cLog
            log.LogNFSeEmail()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox("Erro Durante Envio de Email. " & ex.Message, MsgBoxStyle.Critical)
        End Try
        Me.Close()
    End Sub

    Private Sub btSair_Click(sender As Object, e As EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

End Class
