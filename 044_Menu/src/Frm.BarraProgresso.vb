' Clicking the progress bar asks for confirmation to cancel the operation, and a Yes answer sets
' the shared erro variable to 2.
Partial Class FrmBarraProgresso
    Inherits System.Windows.Forms.Form

    'Inserido manualmente - Não constar no designer
    Private Sub ProgressBar1_Click(sender As Object, e As EventArgs) Handles ProgressBar1.Click
        If MsgBox("Tem certeza que deseja cancelar esta operação?", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
            erro = 2
        End If

    End Sub


End Class
