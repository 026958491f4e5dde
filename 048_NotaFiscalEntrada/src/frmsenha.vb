Public Class frmsenha

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Me.Close()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'Teste se o usuário informou a senha correta

        If Trim(TxtSenha.Text) = "SenhaNova" Then

            ' Cleared before closing, so the accepted text does not stay in the box.
            TxtSenha.Text = ""

            ' The handler keeps running after Close, so the settings window opens modally once
            ' this form is closed.
            Me.Close()

            'Mostra o Formulário de Alteração de Alíquotas
            configuraçãoINI.ShowDialog()

        Else

            'Ocorrer + volta o cursor ao texto
            MsgBox("Senha Inválida!", MsgBoxStyle.Critical, "Erro")

            'Limpa textBox e posiciona 1o caracter
            TxtSenha.Text = ""
            TxtSenha.Select()

        End If
    End Sub

    Private Sub TxtSenha_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSenha.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter runs the same password check as Button1.
            Button1.PerformClick()
        End If
    End Sub

    Private Sub TxtSenha_TextChanged(sender As Object, e As EventArgs) Handles TxtSenha.TextChanged

    End Sub

    Private Sub frmsenha_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TxtSenha.Select()
    End Sub
End Class
