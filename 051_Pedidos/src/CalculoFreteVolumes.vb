''' <summary>
''' Window whose two buttons, Button1 and Button2, both simply close it.
''' </summary>
Public Class CalculoFreteVolumes

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
