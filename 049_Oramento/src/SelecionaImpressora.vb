Imports System.Drawing.Printing

''' <summary>
''' Printer list of FrmConfiguraçãoINI (the default printer is kept in [Orcamento] ImpressoraPadrao).
''' </summary>
Public Class SelecionaImpressora

    Public Sub ObtemListaDeImpressoras()
        ' The text shown (the stored printer) stays while the list is refilled.
        Dim impressora As String = FrmConfiguraçãoINI.ComboImpressoras.Text
        FrmConfiguraçãoINI.ComboImpressoras.Items.Clear()
        For Each nome As String In PrinterSettings.InstalledPrinters
            FrmConfiguraçãoINI.ComboImpressoras.Items.Add(nome)
        Next
        FrmConfiguraçãoINI.ComboImpressoras.Text = impressora
    End Sub

End Class

Public Class PrintManagement

    Public Shared Sub DefaultPrinter(ByVal ImpressoraSelecionada As Object)
        If ImpressoraSelecionada.SelectedIndex <> -1 Then
            EscreveIni("Orcamento", "ImpressoraPadrao", CStr(ImpressoraSelecionada.SelectedItem))
        End If
    End Sub

End Class
