''' <summary>
''' Report dialog that, on load, shows the saved default printer through cPrintManagement and ticks
''' cboxAutorizados and cboxCancelados. Changing the printer combo saves the choice, OK hands report
''' generation to cGeraRelatorioSAT, and Cancel closes the form.
''' </summary>
Public Class frmRelatorioSAT
    Private PrintManagement As New cPrintManagement
    Private relatorioSAT As New cGeraRelatorioSAT

    Private Sub frmRelatorioSAT_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PrintManagement.DefaultPrintReport()
        cboxAutorizados.Checked = True
        cboxCancelados.Checked = True
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        relatorioSAT.geraRelatorioSAT()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cboxListaImpressoras_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboxListaImpressoras.SelectedValueChanged
        PrintManagement.SelecionaImpressora(sender)
    End Sub
End Class
