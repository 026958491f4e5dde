''' <summary>
''' Class whose Load event handler runs no code at all.
''' </summary>
Public Class IBPT

    Private Sub IBPT_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
End Class
