''' <summary>
''' Its Load handler is empty, so this class adds no behaviour of its own.
''' </summary>
Public Class Inconsistencias_IBPT

    Private Sub IBPT_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

End Class
