' Sends one HTML message with the typed subject and body to each client in a code range whose name
' also falls in an optional alphabetical range. After checking that subject, message and SMTP
' server are filled in, it loads the clients by code through BLL.Clientes. It builds one
' SmtpClient from the ini settings and reuses it for every message, filtering names in memory
' before each send. Any exception stops the remaining sends and shows the error instead of the
' count.
Imports System.Net.Mail

''' <summary>
''' E-mail to the clients of a code and name range (those with an e-mail), through the SMTP server
''' of estoque.ini [Clientes] smtp, porta, usuario, senha, email, SSL.
''' </summary>
Public Class EnvioEmail
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtCodigoInicial As New TextBox With {.Name = "txtCodigoInicial", .Location = New Point(110, 10), .Width = 80}
    Friend WithEvents txtCodigoFinal As New TextBox With {.Name = "txtCodigoFinal", .Location = New Point(110, 36), .Width = 80}
    Friend WithEvents txtClienteInicial As New TextBox With {.Name = "txtClienteInicial", .Location = New Point(200, 10), .Width = 310}
    Friend WithEvents txtClienteFinal As New TextBox With {.Name = "txtClienteFinal", .Location = New Point(200, 36), .Width = 310}
    Friend WithEvents txtAssunto As New TextBox With {.Name = "txtAssunto", .Location = New Point(110, 62), .Width = 400}
    Friend WithEvents TxtMensagem As New TextBox With {.Name = "TxtMensagem", .Location = New Point(110, 88), .Size = New Size(400, 180), .Multiline = True}
    Friend WithEvents btnEnvia As New Button With {.Name = "btnEnvia", .Text = "Enviar", .Location = New Point(350, 280)}
    Friend WithEvents btSair As New Button With {.Name = "btSair", .Text = "Sair", .Location = New Point(435, 280)}

    Public Sub New()
        Text = "Envio de E-mail a Clientes"
        ClientSize = New Size(520, 315)
        Controls.Add(New Label With {.Text = "De", .Location = New Point(10, 13), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Até", .Location = New Point(10, 39), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Assunto", .Location = New Point(10, 65), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Mensagem", .Location = New Point(10, 91), .AutoSize = True})
        Controls.AddRange(New Control() {txtCodigoInicial, txtCodigoFinal, txtClienteInicial, txtClienteFinal, txtAssunto, TxtMensagem, btnEnvia, btSair})
    End Sub

    Private Sub btnEnvia_Click(sender As Object, e As EventArgs) Handles btnEnvia.Click
        If Trim(txtAssunto.Text) = "" Or Trim(TxtMensagem.Text) = "" Then
            MsgBox("Favor Preencher Assunto e Mensagem.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The server name is checked before any client is loaded, so a missing setting costs no
        ' query.
        If Fu_le_Meuini("Clientes", "smtp", 100).Trim = "" Then
            MsgBox("Informe o nome do servidor SMTP no Estoque.ini.", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If

        ' Val turns a blank or non-numeric code box into 0 before it reaches the code range query.
        Dim Lista As List(Of Model.Clientes) = New BLL.Clientes().ConsultarListaDeClientesporfaixa(Val(txtCodigoInicial.Text), Val(txtCodigoFinal.Text), "")
        Dim Enviados As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim smtp As New SmtpClient(Fu_le_Meuini("Clientes", "smtp", 100).Trim, Val(Fu_le_Meuini("Clientes", "porta", 10)))
            smtp.Credentials = New System.Net.NetworkCredential(Fu_le_Meuini("Clientes", "usuario", 100).Trim, Fu_le_Meuini("Clientes", "senha", 100).Trim)
            ' SSL is enabled only when the trimmed setting is exactly "S"; "s" or "Sim" leave it
            ' off.
            smtp.EnableSsl = Fu_le_Meuini("Clientes", "SSL", 3).Trim = "S"
            ' A Nothing list is treated as empty, so the success message then reports 0 clients.
            For Each Cliente As Model.Clientes In If(Lista, New List(Of Model.Clientes))
                ' Name bounds are optional, inclusive and compared without regard to case. With
                ' "B" and "D", "bravo" and "D" are sent, while "Alfa" and "Delta" are skipped.
                If Trim(txtClienteInicial.Text) <> "" AndAlso StrComp(Cliente.RazaoSocial, Trim(txtClienteInicial.Text), CompareMethod.Text) < 0 Then Continue For
                If Trim(txtClienteFinal.Text) <> "" AndAlso StrComp(Cliente.RazaoSocial, Trim(txtClienteFinal.Text), CompareMethod.Text) > 0 Then Continue For
                ' The sender is the ini email setting and the recipient is the client's Email,
                ' trimmed.
                Dim Mailmsg As New MailMessage(Fu_le_Meuini("Clientes", "email", 100).Trim, Cliente.Email.Trim, txtAssunto.Text, TxtMensagem.Text)
                Mailmsg.IsBodyHtml = True
                smtp.Send(Mailmsg)
                ' Counts only messages whose Send returned without an error.
                Enviados += 1
            Next
            MsgBox("E-mail Enviado Com Sucesso para " & Enviados & " Cliente(s).", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Erro Durante Envio de Email. " + Err.Description, MsgBoxStyle.Critical)
        End Try
        ' Reached on both success and failure, because the Catch does not rethrow.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btSair_Click(sender As Object, e As EventArgs) Handles btSair.Click
        Close()
    End Sub
End Class
