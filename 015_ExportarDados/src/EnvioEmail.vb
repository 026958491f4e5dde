' A form for reviewing and emailing the file at caminho as an HTML attachment. On load it
' pre-fills the subject from company 1, the recipient from txtemail, and a fixed HTML body signed
' with TxtContato. The send button checks the three text fields, that the file exists, and that
' the SMTP host, port, user and password settings in the ExportarDados section are not blank. It
' then builds a MailMessage and an SmtpClient for that click only and sends. The form closes after
' any send attempt that gets past validation, whether it succeeds or fails.
Imports System.Windows.Forms
Imports System.Net.Mail
Imports System.IO
Imports ExportarDados.Sub_Geral

Public Class EnvioEmail


    ''' <summary>
    ''' Replaced on load by the result of the company lookup.
    ''' </summary>
    Dim Empresas As New Model.Empresa
    Dim OEmpresas As New BLL.Empresa


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

    Private Sub btLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimpar.Click
        txtDestino.Text = ""
        txtAssunto.Text = ""
        TxtMensagem.Text = ""
    End Sub

    Private Sub btnEnvia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnvia.Click
        ' Trim makes fields that hold only spaces count as empty.
        If Trim(txtDestino.Text) = "" Or _
           Trim(txtAssunto.Text) = "" Or _
           Trim(TxtMensagem.Text) = "" Then
            MsgBox("Favor Preencher Todos os Campos.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Checked before anything is built, because constructing the Attachment on a missing path
        ' would throw.
        If Not File.Exists(caminho) Then
            MsgBox("Arquivo Não Localizado.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' A new message for each click, separate from the Mailmsg field of the Email class; it is
        ' disposed after the attempt.
        Dim Mailmsg As New System.Net.Mail.MailMessage()


        If Fu_le_Meuini("ExportarDados", "smtp", 100).Trim = "" Then
            MsgBox("Informe o nome do servidor SMTP ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If
        ' Here the port is required, whereas Email.EnviaEmail keeps the default port when the
        ' setting is blank.
        If Fu_le_Meuini("ExportarDados", "porta", 100).Trim = "" Then
            MsgBox("Informe o número da porta SSL do servidor SMTP ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If
        If Fu_le_Meuini("ExportarDados", "usuario", 100).Trim = "" Then
            MsgBox("Informe o nome do Usuário ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If
        If Fu_le_Meuini("ExportarDados", "senha", 100).Trim = "" Then
            MsgBox("Informe a senha do e-mail...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If
        If txtDestino.Text = "" Then
            MsgBox("Informe o endereço de destino ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If
        If txtAssunto.Text = "" Then
            MsgBox("Informe o assunto do email ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If

        ' The cursor is reset on both the success and error paths, and again after the Try.
        Me.Cursor = Cursors.WaitCursor

        ' These lines run inside the Try, so an exception from an address or the attachment is
        ' handled by the Catch below.
        Try
            Mailmsg.To.Add(New MailAddress(txtDestino.Text))
            Mailmsg.From = New MailAddress(Fu_le_Meuini("ExportarDados", "email", 100).Trim)
            Mailmsg.IsBodyHtml = True
            Mailmsg.Subject = txtAssunto.Text
            Mailmsg.Attachments.Add(New System.Net.Mail.Attachment(caminho)) ' Adiciona Um Anexo.
            Mailmsg.Body = TxtMensagem.Text
            Dim smtp As New SmtpClient(Fu_le_Meuini("ExportarDados", "smtp", 100))
            smtp.UseDefaultCredentials = False
            smtp.Credentials = New System.Net.NetworkCredential(Fu_le_Meuini("ExportarDados", "usuario", 100).Trim, Fu_le_Meuini("ExportarDados", "senha", 100).Trim)
            If Fu_le_Meuini("ExportarDados", "SSL", 3).Trim = "S" Then
                smtp.EnableSsl = True
            Else
                smtp.EnableSsl = False
            End If
            ' The string is converted implicitly to Integer, so "587" gives 587; non-numeric text
            ' throws and is reported by the Catch.
            smtp.Port = Fu_le_Meuini("ExportarDados", "porta", 100)
            ' A blank TimeOut setting falls back to 100000 ms (100 s); otherwise the value is read
            ' as milliseconds, so "30000" gives 30 s.
            If Fu_le_Meuini("ExportarDados", "TimeOut", 10).Trim = "" Then
                smtp.Timeout = 100000
            Else
                smtp.Timeout = Fu_le_Meuini("ExportarDados", "TimeOut", 10)
            End If

            smtp.Send(Mailmsg)
            Me.Cursor = Cursors.Default
            MsgBox("E-mail Enviado Com Sucesso", MsgBoxStyle.Information)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox("Erro Durante Envio de Email. " + Err.Description, MsgBoxStyle.Critical)
        End Try
        ' Disposing the message also releases the attachment's hold on the file at caminho, on
        ' both outcomes.
        Mailmsg.Dispose()
        Me.Cursor = Cursors.Default
        ' The form closes whether or not the send succeeded.
        Me.Close()
    End Sub

    Private Sub EnvioEmail_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' The company code is fixed at 1; when the lookup returns Nothing, the fields stay empty
        ' and sending is blocked by the empty-field check.
        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(1)

        If Empresas Is Nothing Then
            MsgBox("Erro Verificando Empresas.")
            Exit Sub
        End If

        txtAssunto.Text = "Arquivo Produtos de " & Empresas.Razao
        txtDestino.Text = txtemail.Text
        ' The body is sent as HTML, so <br/> produces the line breaks in the email, while
        ' vbNewLine only breaks lines in the text box.
        TxtMensagem.Text = "Segue Anexo, arquivo XML <br/>" & vbNewLine
        TxtMensagem.Text = TxtMensagem.Text & " <br/>" & vbNewLine
        TxtMensagem.Text = TxtMensagem.Text & "Favor Confirmar Recebimento. <br/>" & vbNewLine
        TxtMensagem.Text = TxtMensagem.Text & " <br/>" & vbNewLine
        TxtMensagem.Text = TxtMensagem.Text & "Atenciosamente<br/>" & vbNewLine
        TxtMensagem.Text = TxtMensagem.Text & " <br/>" & vbNewLine
        TxtMensagem.Text = TxtMensagem.Text & TxtContato.Text & "<br/>" & vbNewLine

    End Sub
End Class
