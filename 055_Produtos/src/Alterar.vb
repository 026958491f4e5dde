''' <summary>
''' Windows form whose only shown behavior is closing itself.
''' </summary>
Public Class Alterar
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs on btSair clicks, set by Handles rather than the method name.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub
End Class
