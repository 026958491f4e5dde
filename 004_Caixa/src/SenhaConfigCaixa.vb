''' <summary>
''' Password dialog in front of the cash-register settings: OK compares the typed text with a fixed
''' string and, on a match, opens frmConfigCaixa modally and closes once it returns; otherwise it
''' clears and refocuses the box.
''' </summary>
Public Class SenhaConfigCaixa


    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If txtSenha.Text = "SenhaNova" Then
            frmConfigCaixa.ShowDialog()
            Me.Close()
        Else
            MsgBox("Senha Inválida!", MsgBoxStyle.Critical, "Erro")
            txtSenha.Text = ""
            txtSenha.Select()

        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub SenhaConfigCaixa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtSenha.Text = ""
        txtSenha.Select()

    End Sub
End Class
