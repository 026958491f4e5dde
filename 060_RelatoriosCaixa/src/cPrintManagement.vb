' Keeps the printer for the cash reports in the ini key [SAT] ImpPadraoRelatorioSAT and shows it
' on frmHome. DefaultPrintReport reads the key. When it is empty, the user is asked to pick a
' printer, the combo is filled with the installed printers and dropped open. Otherwise the saved
' name goes into the combo and label before the list is filled. SelecionaImpressora writes the
' chosen name back to that key, so the next DefaultPrintReport finds it.
Imports System.Drawing.Printing
Public Class cPrintManagement
    Public DefaultPrintReport_Caixa As String


    Public Sub New()

    End Sub

    Public Sub DefaultPrintReport()
        DefaultPrintReport_Caixa = Fu_le_Meuini("SAT", "ImpPadraoRelatorioSAT", 50)

        If DefaultPrintReport_Caixa = "" Then
            MsgBox("Por Favor, Selecione Uma Impressora Na Lista Para Visualizar o Relatório", MsgBoxStyle.Information, "Atenção!")
            ObtemListaDeImpressoras()
            frmHome.cboxListaImpressoras.DroppedDown = True
        Else
            frmHome.cboxListaImpressoras.Text = DefaultPrintReport_Caixa
            frmHome.lblImpressoraSelected.Text = DefaultPrintReport_Caixa

            ObtemListaDeImpressoras()
        End If

    End Sub

    Public Sub ObtemListaDeImpressoras()
        Dim i As Integer

        Dim installedPrintersA As System.Drawing.Printing.PrinterSettings.StringCollection = PrinterSettings.InstalledPrinters()

        frmHome.cboxListaImpressoras.Items.Clear()

        For i = 0 To installedPrintersA.Count - 1
            frmHome.cboxListaImpressoras.Items.Add(installedPrintersA.Item(i))
        Next

    End Sub

    Public Sub SelecionaImpressora(ByVal ImpressoraSelecionada As Object)

        ' The argument is late-bound, so it must expose SelectedIndex and SelectedItem as a
        ' ComboBox does; -1 means no printer is chosen.
        If ImpressoraSelecionada.SelectedIndex <> -1 Then

            Dim settings As System.Drawing.Printing.PageSettings = New System.Drawing.Printing.PageSettings()
            settings.PrinterSettings.PrinterName = CStr(ImpressoraSelecionada.SelectedItem)
            frmHome.lblImpressoraSelected.Text = CStr(ImpressoraSelecionada.SelectedItem)
            ' This is the same key that DefaultPrintReport reads at start.
            WritePrivateProfileString("SAT", "ImpPadraoRelatorioSAT", CStr(ImpressoraSelecionada.SelectedItem), ArquivoIni)
        Else
            MessageBox.Show("Você deve selecionar uma impressora!", "Selecione uma impressora", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


    End Sub


End Class
