''' <summary>
''' Guards the configuration screen: the trimmed entry is compared with a fixed string. On a match,
''' the box is cleared, this form closes and FrmConfiguraçãoINI opens modally; otherwise an error is
''' shown and the emptied box is refocused.
''' </summary>
Public Class frmsenha

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Trim(TxtSenha.Text) = "<SENHA_CONFIGURACAO>" Then

            TxtSenha.Text = ""

            Me.Close()

            FrmConfiguraçãoINI.ShowDialog()

        Else

            MsgBox("Senha Inválida!", MsgBoxStyle.Critical, "Erro")
            TxtSenha.Text = ""
            TxtSenha.Select()

        End If
    End Sub

    ''' <summary>
    ''' Enter runs the same check as clicking Button1.
    ''' </summary>
    Private Sub TxtSenha_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSenha.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button1.PerformClick()
        End If
    End Sub


    Private Sub TxtSenha_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSenha.TextChanged

    End Sub

    ''' <summary>
    ''' Focuses the password box on open.
    ''' </summary>
    Private Sub frmsenha_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Load
        TxtSenha.Select()
    End Sub
End Class
