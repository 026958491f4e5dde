''' <summary>
''' Form whose Procurar button opens ProcuraCliente as a modal dialog.
''' </summary>
Public Class CodigoOriginaldoCliente

    Private Sub btProcurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProcurar.Click
        ProcuraCliente.ShowDialog()
    End Sub
End Class
