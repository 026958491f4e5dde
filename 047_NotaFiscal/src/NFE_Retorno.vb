Public Class NFE_Retorno

    Private Sub NFE_Retorno_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Close ends the dialog without disposing this instance, so the typed invoices stay readable afterwards.
        Me.Close()

    End Sub
End Class
