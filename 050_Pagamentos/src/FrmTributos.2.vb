Partial Public Class FrmTributos
    Inherits System.Windows.Forms.Form

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Close raises FormClosing, where a handler can cancel it; a form opened with ShowDialog
        ' is hidden rather than disposed.
        Me.Close()
    End Sub
End Class
