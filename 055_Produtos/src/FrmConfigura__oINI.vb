' Loads, saves and tests the e-mail settings stored in the "compras" section of an INI file.
' Opening the form reads each key into its control, and the save button trims and writes them
' back, with check boxes stored as "S" or "N". The test button sends a message using the values
' currently on screen rather than the saved ones. A message box tells the user that changes apply
' only after a restart.
Imports System.Net.Mail
Imports System

Public Class FrmConfiguraçãoINI

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        EscreveIni("compras", "email", Trim(TxtEmail.Text))
        EscreveIni("compras", "porta", Trim(TxtPorta.Text))
        EscreveIni("compras", "SMTP", Trim(txtSMTP.Text))
        ' Only the password goes through CripSenha before storage; the other fields are written as
        ' trimmed text.
        EscreveIni("compras", "senha", CripSenha(Trim(TxtSenha.Text)))
        EscreveIni("compras", "Usuario", Trim(TxtUsuário.Text))
        EscreveIni("compras", "emailcopia", Trim(txtEmailCopia.Text))
        EscreveIni("compras", "timeout", Trim(txtTimeOut.Text))

        If CheckSSL.Checked = True Then
            EscreveIni("compras", "SSL", "S")
        Else
            EscreveIni("compras", "SSL", "N")
        End If

        ' The same "S"/"N" convention as the SSL flag, read back by the Load handler.
        If CheckAutenticar.Checked = True Then
            EscreveIni("compras", "Autenticar", "S")
        Else
            EscreveIni("compras", "Autenticar", "N")
        End If

        MsgBox("Alterações serão atualizadas apenas ao reiniciar o sistema", MsgBoxStyle.Information, "Garmevio")

    End Sub

    Private Sub Configuração_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'CONFIGURAÇÃO DO EMAIL
        Me.TxtEmail.Text = Fu_le_Meuini("compras", "email", 200)
        Me.TxtPorta.Text = Fu_le_Meuini("compras", "porta", 10)
        Me.txtSMTP.Text = Fu_le_Meuini("compras", "SMTP", 100)
        ' The password read from the INI is passed through CripSenha again before it is placed in
        ' the text box.
        Me.TxtSenha.Text = CripSenha(Fu_le_Meuini("compras", "senha", 100))
        Me.TxtUsuário.Text = Fu_le_Meuini("compras", "Usuario", 100)
        Me.txtEmailCopia.Text = Fu_le_Meuini("compras", "emailcopia", 100)
        Me.txtTimeOut.Text = Fu_le_Meuini("compras", "timeout", 10)

        ' Comparison is against an uppercased "S"; a missing key or any other text results in an
        ' unchecked box.
        If UCase(Fu_le_Meuini("compras", "SSL", 3)) = "S" Then
            Me.CheckSSL.Checked = True
        Else
            Me.CheckSSL.Checked = False
        End If

        If UCase(Fu_le_Meuini("compras", "Autenticar", 3)) = "S" Then
            Me.CheckAutenticar.Checked = True
        Else
            Me.CheckAutenticar.Checked = False
        End If


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Cursor = Cursors.WaitCursor
        Dim sSmtpServer As String = txtSMTP.Text
        Dim sFromEmail As String = TxtEmail.Text
        Dim mail As New System.Net.Mail.MailMessage

        Try
            ' MailAddress throws on a blank or malformed sender; the Catch below reports it.
            mail.From = New System.Net.Mail.MailAddress(TxtEmail.Text)
            mail.Subject = "Email teste garmevio"
            mail.Body = "Email teste garmevio"
            ' Sender and recipient are the same TxtEmail address.
            mail.To.Add(TxtEmail.Text)

            Dim smtp As New SmtpClient(sSmtpServer)

            ' Credentials are attached only when authentication is ticked; the password field is
            ' not trimmed, unlike the user name.
            If CheckAutenticar.Checked = True Then
                smtp.Credentials = New System.Net.NetworkCredential(TxtUsuário.Text.Trim, TxtSenha.Text)
                smtp.Host = sSmtpServer
            End If


            If CheckSSL.Checked = True Then
                smtp.EnableSsl = True
            Else
                smtp.EnableSsl = False
            End If

            ' Non-numeric port or timeout text makes CInt throw before any send; a timeout of
            ' "10000" means ten seconds.
            smtp.Port = CInt(TxtPorta.Text.Trim)
            smtp.Timeout = CInt(txtTimeOut.Text.Trim)

            ' Pauses the UI thread for three seconds with the wait cursor shown.
            System.Threading.Thread.Sleep(3000)

            smtp.Send(mail)
            MsgBox("Email enviado com sucesso!", MsgBoxStyle.Information)
        Catch ex As Exception
            ' Err.Description holds the message of the exception caught here.
            MsgBox("Erro ao enviar e-mail : " & Err.Description)
        End Try

        ' Runs whether the send succeeded or failed, so the message is disposed and the cursor
        ' restored after either outcome.
        mail.Dispose()
        mail = Nothing
        Me.Cursor = Cursors.Default
    End Sub
End Class
