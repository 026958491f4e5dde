''' <summary>
''' Either Return or Escape in TxtApelidoTela hides the form rather than closing it, so the instance
''' stays available.
''' </summary>
Public Class FrmApelido
    Private Sub TxtApelidoTela_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtApelidoTela.KeyDown
        If e.KeyCode = Keys.Return Then Me.Hide()

        If e.KeyCode = Keys.Escape Then Me.Hide()

    End Sub

    Private Sub TxtApelidoTela_TextChanged(sender As Object, e As EventArgs) Handles TxtApelidoTela.TextChanged

    End Sub
End Class
