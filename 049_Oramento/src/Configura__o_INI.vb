' Settings form that keeps quote-module options in the "Orcamento" section of an INI file through
' EscreveIni and Fu_le_Meuini. On load, each checkbox is checked only when its stored flag
' upper-cases to "S", and the text fields are filled with their raw stored values. The first save
' button writes every control back, with flags stored as "S" or "N" and the password passed
' through CripSenha. The test button sends one message built from whatever is currently typed, so
' mail settings can be checked before they are saved.
Imports System.Net.Mail

Public Class FrmConfiguraçãoINI

    ''' <summary>
    ''' Created with the form and only used at the end of Load.
    ''' </summary>
    Private SelecionarImpressora As New SelecionaImpressora

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' The three checks are independent, so with the discount flag on and the maximum blank
        ' only the warning runs and the form stays open.
        If ckbPermitirDesconto.Checked = True And txtDescontoMax.Text <> Nothing Then
            Me.Close()
        End If

        If ckbPermitirDesconto.Checked = True And txtDescontoMax.Text = Nothing Then
            MsgBox("Preencha o desconto máximo", MsgBoxStyle.Information, "Garmevio")
        End If

        If ckbPermitirDesconto.Checked = False Then
            Me.Close()
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' The maximum must be filled only when discounts are allowed; otherwise the hidden box is
        ' saved below as it stands, even if blank.
        If ckbPermitirDesconto.Checked = True And txtDescontoMax.Text = Nothing Then
            MsgBox("Preencha o desconto máximo", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        'Grava email e senha o envio de email
        EscreveIni("Orcamento", "email", Trim(TxtEmail.Text))
        EscreveIni("Orcamento", "porta", Trim(TxtPorta.Text))
        EscreveIni("Orcamento", "SMTP", Trim(txtSMTP.Text))
        ' The stored value is CripSenha of the trimmed text, and Load applies CripSenha again to
        ' what it reads, so the typed password only reappears if applying it twice returns the
        ' input.
        EscreveIni("Orcamento", "senha", CripSenha(Trim(TxtSenha.Text)))
        EscreveIni("Orcamento", "Usuario", Trim(TxtUsuário.Text))
        EscreveIni("Orcamento", "emailcopia", Trim(txtEmailCopia.Text))
        EscreveIni("Orcamento", "timeout", Trim(txtTimeOut.Text))

        'Grava status SSL
        If CheckSSL.Checked = True Then
            EscreveIni("Orcamento", "SSL", "S")
        Else
            EscreveIni("Orcamento", "SSL", "N")
        End If

        'Grava status de autenticação
        If CheckAutenticar.Checked = True Then
            EscreveIni("Orcamento", "Autenticar", "S")
        Else
            EscreveIni("Orcamento", "Autenticar", "N")
        End If

        'Grava status de regravar pedido salvo
        If CheckRegravarPedido.Checked = True Then
            EscreveIni("Orcamento", "PermitirRegravarPedido", "S")
        Else
            EscreveIni("Orcamento", "PermitirRegravarPedido", "N")
        End If

        EscreveIni("Orcamento", "Logotipo", Trim(txtEnderecoLogo.Text))
        EscreveIni("Orcamento", "DescontoMaximo", Trim(txtDescontoMax.Text))
        If ckbAlteraValor.Checked = True Then
            EscreveIni("Orcamento", "PermitirAlterarValor", "S")
        Else
            EscreveIni("Orcamento", "PermitirAlterarValor", "N")
        End If

        If ckbAlteraDescricao.Checked = True Then
            EscreveIni("Orcamento", "PermitirAlterarDescricao", "S")
        Else
            EscreveIni("Orcamento", "PermitirAlterarDescricao", "N")
        End If

        If ckbPermitirDesconto.Checked = True Then
            EscreveIni("Orcamento", "PermitirDesconto", "S")
        Else
            EscreveIni("Orcamento", "PermitirDesconto", "N")
        End If

        If ckbImprimirReferencia.Checked = True Then
            EscreveIni("Orcamento", "ImprimirReferencia", "S")
        Else
            EscreveIni("Orcamento", "ImprimirReferencia", "N")
        End If

        If ckbTabelaCliente.Checked = True Then
            EscreveIni("Orcamento", "TabelaCliente", "S")
        Else
            EscreveIni("Orcamento", "TabelaCliente", "N")
        End If

        If ckbListarInativos.Checked = True Then
            EscreveIni("Orcamento", "ListarInativos", "S")
        Else
            EscreveIni("Orcamento", "ListarInativos", "N")
        End If

        If ckbVisualizarImpressao.Checked = True Then
            EscreveIni("Orcamento", "VisualizarImpressao", "S")
        Else
            EscreveIni("Orcamento", "VisualizarImpressao", "N")
        End If

        ' Close does not end this handler, so the default printer key and the restart notice below
        ' still run after the form is closed.
        If ckbPermitirDesconto.Checked = True And txtDescontoMax.Text <> Nothing Then
            Me.Close()
        End If

        EscreveIni("Orcamento", "ImpressoraPadrao", ComboImpressoras.Text)

        If ckbPermitirDesconto.Checked = False Then
            Me.Close()
        End If

        MsgBox("Alterações serão atualizadas apenas ao reiniciar o sistema", MsgBoxStyle.Information, "Garmevio")

    End Sub

    Private Sub Configuração_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Any stored value other than "s" or "S", including an empty or missing key, leaves the
        ' box unchecked.
        If UCase(Fu_le_Meuini("Orcamento", "PermitirRegravarPedido", 3)) = "S" Then
            CheckRegravarPedido.Checked = True
        Else
            CheckRegravarPedido.Checked = False
        End If

        txtEnderecoLogo.Text = Fu_le_Meuini("Orcamento", "Logotipo", 100)
        ' Assigning this raises txtDescontoMax_TextChanged, so a stored non-numeric maximum such
        ' as "abc" shows the numbers-only warning and is cleared as the form opens.
        txtDescontoMax.Text = Fu_le_Meuini("Orcamento", "DescontoMaximo", 10)

        If UCase(Fu_le_Meuini("Orcamento", "PermitirAlterarValor", 3)) = "S" Then
            ckbAlteraValor.Checked = True
        Else
            ckbAlteraValor.Checked = False
        End If

        If UCase(Fu_le_Meuini("Orcamento", "PermitirAlterarDescricao", 3)) = "S" Then
            ckbAlteraDescricao.Checked = True
        Else
            ckbAlteraDescricao.Checked = False
        End If

        ' Changing Checked here raises ckbPermitirDesconto_CheckedChanged, which shows or hides
        ' the maximum-discount label and box to match the loaded flag.
        If UCase(Fu_le_Meuini("Orcamento", "PermitirDesconto", 3)) = "S" Then
            ckbPermitirDesconto.Checked = True
        Else
            ckbPermitirDesconto.Checked = False
        End If

        If UCase(Fu_le_Meuini("Orcamento", "ImprimirReferencia", 3)) = "S" Then
            ckbImprimirReferencia.Checked = True
        Else
            ckbImprimirReferencia.Checked = False
        End If

        If UCase(Fu_le_Meuini("Orcamento", "TabelaCliente", 3)) = "S" Then
            ckbTabelaCliente.Checked = True
        Else
            ckbTabelaCliente.Checked = False
        End If

        If UCase(Fu_le_Meuini("Orcamento", "ListarInativos", 3)) = "S" Then
            ckbListarInativos.Checked = True
        Else
            ckbListarInativos.Checked = False
        End If

        If UCase(Fu_le_Meuini("Orcamento", "VisualizarImpressao", 3)) = "S" Then
            ckbVisualizarImpressao.Checked = True
        Else
            ckbVisualizarImpressao.Checked = False
        End If

        TxtEmail.Text = Fu_le_Meuini("Orcamento", "email", 200)
        TxtPorta.Text = Fu_le_Meuini("Orcamento", "porta", 10)
        txtSMTP.Text = Fu_le_Meuini("Orcamento", "SMTP", 100)
        ' Read back through CripSenha so the box holds the form the user typed, which the test
        ' send uses directly as the credential.
        TxtSenha.Text = CripSenha(Fu_le_Meuini("Orcamento", "senha", 100))
        TxtUsuário.Text = Fu_le_Meuini("Orcamento", "Usuario", 100)
        txtEmailCopia.Text = Fu_le_Meuini("Orcamento", "emailcopia", 100)
        txtTimeOut.Text = Fu_le_Meuini("Orcamento", "timeout", 10)

        'Carrega o status do  SSL
        If UCase(Fu_le_Meuini("Orcamento", "SSL", 3)) = "S" Then
            CheckSSL.Checked = True
        Else
            CheckSSL.Checked = False
        End If

        'Carrega o status da autenticação
        If UCase(Fu_le_Meuini("Orcamento", "Autenticar", 3)) = "S" Then
            CheckAutenticar.Checked = True
        Else
            CheckAutenticar.Checked = False
        End If

        SelecionarImpressora.ObtemListaDeImpressoras()

    End Sub

    Private Sub ckbPermitirDesconto_CheckedChanged(sender As Object, e As EventArgs) Handles ckbPermitirDesconto.CheckedChanged
        ' Only visibility changes; the box keeps its text, which Button1 still saves when
        ' discounts are off.
        If Me.ckbPermitirDesconto.Checked = False Then
            lblDescMax.Visible = False
            txtDescontoMax.Visible = False
        Else
            lblDescMax.Visible = True
            txtDescontoMax.Visible = True
        End If
    End Sub

    Private Sub txtDescontoMax_TextChanged(sender As Object, e As EventArgs) Handles txtDescontoMax.TextChanged

        ' An empty box is allowed without a warning so the user can clear it, and the save buttons
        ' check the blank case themselves.
        If Me.txtDescontoMax.Text = Nothing Then

        ElseIf IsNumeric(Me.txtDescontoMax.Text) = False Then
            ' Clearing the text raises this handler again with an empty value, which the first
            ' branch accepts silently.
            MsgBox("Campo Invalido: Somente números", MsgBoxStyle.Information, "Garmevio")
            Me.txtDescontoMax.Text = ""
        End If

    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TxtSenha.TextChanged

    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click

    End Sub

    Private Sub ComboImpressoras_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboImpressoras.SelectedIndexChanged

        ' Passes the combo itself as the argument.
        PrintManagement.DefaultPrinter(sender)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim Smtp As String
        Dim From As String

        ' Alta o cursor de espera
        Me.Cursor = Cursors.WaitCursor
        ' Cria as variaveis smtp e email com as informações retiradas dos campos

        Smtp = txtSMTP.Text
        ' Both sender and recipient come from the same field, so the test mail goes back to the
        ' configured account.
        From = TxtEmail.Text

        ' Objeto do email com as informações do email
        Dim objEmail As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage()
        Try
            ' MailAddress throws on an empty or malformed address; the Catch below reports it.
            objEmail.From = New System.Net.Mail.MailAddress(TxtEmail.Text)
            objEmail.Subject = "Email teste garmevio"
            objEmail.Body = "Email teste garmevio"
            objEmail.To.Add(TxtEmail.Text)
            ' Determina qual o servidor smtp que sera utilizado para o envio de email
            Using objSMTP As New SmtpClient(Smtp)
                ' Faz a verificação do servidor se precisa de autenticação
                If CheckAutenticar.Checked = True Then
                    ' Login no servidor smtp
                    objSMTP.Credentials = New System.Net.NetworkCredential(TxtUsuário.Text.Trim(), TxtSenha.Text)
                    ' The host was already given to the constructor; this assignment repeats it
                    ' only when authentication is on.
                    objSMTP.Host = Smtp
                End If
                If CheckSSL.Checked = True Then
                    objSMTP.EnableSsl = True
                Else
                    objSMTP.EnableSsl = False
                End If
                ' Verifica qual a porta utilizada pelo servidor
                objSMTP.Port = CInt(TxtPorta.Text.Trim())
                ' SmtpClient.Timeout is in milliseconds, so "30000" allows 30 seconds for the
                ' send.
                objSMTP.Timeout = CInt(txtTimeOut.Text.Trim())
                ' Thread para o sistema ate o servidor enviar o email
                System.Threading.Thread.Sleep(3000)
                ' Função que envia o email
                objSMTP.Send(objEmail)
                ' Emite msg que foi efetuado o envio com sucesso
                MsgBox("Email enviado com sucesso!", MsgBoxStyle.Information)
            End Using
        Catch ex As Exception
            ' Em caso se erro emite a msg do erro que ocorreu no envio do email
            MsgBox("Erro ao enviar e-mail : " & Err.Description)
        Finally
        End Try
        ' Libera a memoria
        objEmail.Dispose()
        ' The message is disposed after the Try whether or not sending failed, and the wait cursor
        ' is reset only after it.
        objEmail = Nothing
        ' Retira o cursor de espera
        Me.Cursor = Cursors.Default
    End Sub

End Class
