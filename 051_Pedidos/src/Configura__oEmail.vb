' Edits the mail sending settings kept under the "pedido" section. On load, each field and
' checkbox is filled from Fu_le_Meuini. Button1 trims every value, writes it back through
' EscreveIni, then closes; Button2 closes without writing anything.
Imports System.Data.OleDb

Public Class FrmConfiguraçãoEmail

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        EscreveIni("pedido", "email", Trim(TxtEmail.Text))
        EscreveIni("pedido", "porta", Trim(TxtPorta.Text))
        EscreveIni("pedido", "SMTP", Trim(txtSMTP.Text))
        ' The password goes through CripSenha before it is written, and the load handler runs the
        ' same CripSenha over the stored text.
        EscreveIni("pedido", "senha", CripSenha(Trim(TxtSenha.Text)))
        EscreveIni("pedido", "Usuario", Trim(TxtUsuário.Text))

        EscreveIni("pedido", "emailcopia", Trim(txtEmailCopia.Text))

        EscreveIni("pedido", "timeout", Trim(txtTimeOut.Text))

        ' Checkbox states are stored as the single letters "S" or "N".
        If CheckSSL.Checked = True Then
            EscreveIni("pedido", "SSL", "S")
        Else
            EscreveIni("pedido", "SSL", "N")
        End If

        If CheckAutenticar.Checked = True Then
            EscreveIni("pedido", "Autenticar", "S")
        Else
            EscreveIni("pedido", "Autenticar", "N")
        End If

        Close()
    End Sub

    Private Sub Configuração_Load(sender As Object, e As EventArgs) Handles Me.Load

        TxtEmail.Text = (Fu_le_Meuini("pedido", "email", 200))
        TxtPorta.Text = (Fu_le_Meuini("pedido", "porta", 10))
        txtSMTP.Text = (Fu_le_Meuini("pedido", "SMTP", 100))
        TxtSenha.Text = CripSenha(Fu_le_Meuini("pedido", "senha", 100))
        TxtUsuário.Text = (Fu_le_Meuini("pedido", "Usuario", 100))

        txtEmailCopia.Text = (Fu_le_Meuini("pedido", "emailcopia", 100))

        txtTimeOut.Text = (Fu_le_Meuini("pedido", "timeout", 10))

        ' The stored flag is upper-cased first, so "s" also checks the box. Any other value,
        ' including an empty read, leaves it unchecked.
        If UCase(Fu_le_Meuini("pedido", "SSL", 3)) = "S" Then
            CheckSSL.Checked = True
        Else
            CheckSSL.Checked = False
        End If

        If UCase(Fu_le_Meuini("pedido", "Autenticar", 3)) = "S" Then
            CheckAutenticar.Checked = True
        Else
            CheckAutenticar.Checked = False
        End If

    End Sub

End Class
