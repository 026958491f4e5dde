''' <summary>
''' Runs the report that the home form's radio buttons name: analytic (PDF) or synthetic (print preview).
''' </summary>
Public Class cGerandorDeRelatorios
    Public Sub filtraRelatorios()
        If frmHome.rdbAnalitico.Checked Then
            Dim relatorio As New cRelatorioAnalitico
            relatorio.OrganizaRelatorio_Analitico()
        ElseIf frmHome.rdbSintetico.Checked Then
            Dim relatorio As New cRelatorioSintetico
            relatorio.OrganizaRelatorio_Sintetico()
        End If
    End Sub
End Class
