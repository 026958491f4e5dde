''' <summary>The cash desk's settings: the printer of the SAT coupon ([SAT]ImpPadraoSAT).</summary>
Public Class frmConfigCaixa

    Private Sub frmConfigCaixa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PrintManagement.DefaultPrintReport()
    End Sub

    Private Sub cboxImpPadraoSAT_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboxImpPadraoSAT.SelectedIndexChanged
        PrintManagement.SelecionaImpressora(sender)
    End Sub

End Class
