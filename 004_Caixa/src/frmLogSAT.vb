''' <summary>
''' Clears the SAT log text whenever this form is closing.
''' </summary>
Public Class frmLogSAT

    Private Sub frmLogSAT_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        rtxtLogSAT.Text = ""

    End Sub
End Class
