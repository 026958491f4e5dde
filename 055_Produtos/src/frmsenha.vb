''' <summary>
''' Password dialog: a matching entry clears the box, closes this form and opens FrmConfiguraçãoINI
''' modally, while a wrong entry shows an error, clears the box and returns focus for another try.
''' </summary>
Public Class frmsenha

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Surrounding spaces are trimmed before comparing, but the match is case-sensitive.
        If Trim(Me.TxtSenha.Text) = "SENHA_CONFIGURACAO" Then
            Me.TxtSenha.Text = ""
            Me.Close()
            FrmConfiguraçãoINI.ShowDialog()
        Else
            MsgBox("Senha Inválida!", vbCritical, "Erro")
            TxtSenha.Text = ""
            TxtSenha.Select()
        End If

    End Sub

    Private Sub TxtSenha_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSenha.KeyDown
        ' Enter goes through Button1 so typing and clicking share one validation path.
        If e.KeyCode = Keys.Enter Then
            Button1.PerformClick()
        End If
    End Sub

    Private Sub TxtSenha_TextChanged(sender As Object, e As EventArgs) Handles TxtSenha.TextChanged

    End Sub

    Private Sub frmsenha_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.TxtSenha.Select()
    End Sub
End Class
