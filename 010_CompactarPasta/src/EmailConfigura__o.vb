''' <summary>
''' Shows and edits the outgoing email settings kept under the "email" section, read through
''' Module1.Fu_le_Meuini and written through Module1.EscreveIni. On load, the SMTP server, user,
''' password, sender address and port fill the text boxes, and the "autenticar" key sets ChkSSL.
''' BTGravar writes the same keys back and closes the form, while Button2 closes it without writing
''' anything. In every text box, Enter behaves like Tab so the fields can be filled in from the
''' keyboard.
''' </summary>
Public Class EmailConfiguração
    ''' <summary>
    ''' Closing here skips the writes in BTGravar_Click, so any edits made since load are discarded.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub EmailConfiguração_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        TxtServidorSMTP.Text = Module1.Fu_le_Meuini("email", "smtp", 100)
        TxtSenha.Text = Module1.Fu_le_Meuini("email", "senha", 100)
        TxtUsuário.Text = Module1.Fu_le_Meuini("email", "usuario", 100)
        TxtEmailOrigem.Text = Module1.Fu_le_Meuini("email", "email", 100)
        TxtPorta.Text = Module1.Fu_le_Meuini("email", "porta", 100)
        ' Only the exact string "1" checks the box; any other value read leaves it unchecked.
        If Module1.Fu_le_Meuini("email", "autenticar", 3) = "1" Then
            ChkSSL.Checked = True
        Else
            ChkSSL.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Writes every field under the same keys the Load handler reads, so the next opening of the
    ''' form shows what was saved. The text is stored exactly as typed, with no check on the port or
    ''' address.
    ''' </summary>
    Private Sub BTGravar_Click(sender As System.Object, e As System.EventArgs) Handles BTGravar.Click
        Module1.EscreveIni("email", "smtp", TxtServidorSMTP.Text)
        Module1.EscreveIni("email", "usuario", TxtUsuário.Text)
        Module1.EscreveIni("email", "senha", TxtSenha.Text)
        Module1.EscreveIni("email", "email", TxtEmailOrigem.Text)
        Module1.EscreveIni("email", "porta", TxtPorta.Text)
        ' The checkbox is saved as "1" or "0" so that the "1" test on load restores it.
        If ChkSSL.Checked = True Then
            Module1.EscreveIni("email", "autenticar", "1")
        Else
            Module1.EscreveIni("email", "autenticar", "0")
        End If
        Me.Close()
    End Sub

    Private Sub TxtServidorSMTP_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtServidorSMTP.KeyPress
        ' Swallows Enter and sends a simulated Tab, which moves focus to the next control in tab
        ' order; the other KeyPress handlers repeat this.
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtServidorSMTP_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtServidorSMTP.TextChanged

    End Sub

    Private Sub TxtEmailOrigem_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtEmailOrigem.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtEmailOrigem_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtEmailOrigem.TextChanged

    End Sub

    Private Sub TxtUsuário_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtUsuário.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtUsuário_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtUsuário.TextChanged

    End Sub

    Private Sub TxtSenha_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSenha.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtSenha_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtSenha.TextChanged

    End Sub

    Private Sub TxtPorta_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPorta.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtPorta_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtPorta.TextChanged

    End Sub

    Private Sub ChkSSL_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkSSL.CheckedChanged

    End Sub
End Class
