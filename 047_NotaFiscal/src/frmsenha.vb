''' <summary>
''' Asks for a fixed word before opening the configuration form; the text box gets focus on load,
''' and pressing Enter in it runs the same check as the confirm button.
''' </summary>
Public Class frmsenha

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Leading and trailing spaces are ignored; on a match the box is cleared and this form is
        ' closed before the configuration form is shown modally.
        If Trim(TxtSenha.Text) = "SenhaNova" Then
            TxtSenha.Text = ""
            Me.Close()

            FrmConfiguraçãoINI.ShowDialog()
        Else
            MsgBox("Senha Inválida!", MsgBoxStyle.Critical, "Erro")
            TxtSenha.Text = ""
            TxtSenha.Select()
        End If
    End Sub

    Private Sub TxtSenha_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSenha.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button1.PerformClick()
        End If
    End Sub

    Private Sub TxtSenha_TextChanged(sender As Object, e As EventArgs) Handles TxtSenha.TextChanged

    End Sub

    Private Sub frmsenha_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TxtSenha.Select()
    End Sub
End Class
