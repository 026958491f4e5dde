' Manages the printer used for SAT receipts on the frmConfigCaixa form. DefaultPrintReport reads
' the saved printer from the ini settings. If none is saved, it switches to the SAT tab, fills the
' combo box through ObtemListaDeImpressoras and opens it so the operator can pick one.
' SelecionaImpressora then stores that choice under the same section and key, so the next call
' finds it.
Imports System.Drawing.Printing

Public Class cPrintManagement_SAT
    '
    Public Sub DefaultPrintReport()

        ' Reads key ImpPadraoSAT in section SAT through Fu_le_Meuini into shared state that other
        ' code can read.
        mVariaveis_Relatorio_Caixa.DefaultPrintReport_SAT = Fu_le_Meuini("SAT", "ImpPadraoSAT", 50)
        If mVariaveis_Relatorio_Caixa.DefaultPrintReport_SAT = "" Then
            'Seleciona Tab Impressoras
            frmConfigCaixa.tabControl.SelectedTab = frmConfigCaixa.tbSAT
            'Traz as impressoras instaladas
            ObtemListaDeImpressoras()
            'avisa sobre a seleção da impressora padrão
            MsgBox("Por Favor, Selecione uma impressora para realizar a impressão do cupom SAT", vbInformation, "Atenção!")
            'Abre cbobox impressoras
            frmConfigCaixa.cboxImpPadraoSAT.DroppedDown = True
            ' Leaves with no printer set, and the choice is only saved later when
            ' SelecionaImpressora runs.
            Exit Sub
        Else
            'Se existe uma impressora default então 
            'Mostra tambem o campo selecione a impressora
            frmConfigCaixa.cboxImpPadraoSAT.Text = mVariaveis_Relatorio_Caixa.DefaultPrintReport_SAT
            frmConfigCaixa.lblImpSATDefault.Text = mVariaveis_Relatorio_Caixa.DefaultPrintReport_SAT
            ObtemListaDeImpressoras()
        End If

        Return

    End Sub
    Public Sub ObtemListaDeImpressoras()
        Dim psPrintSettings As New PageSettings
        Dim colPrinters As PrinterSettings.StringCollection
        Dim lngCount As Integer

        colPrinters = PrinterSettings.InstalledPrinters

        ' Clearing first keeps repeated calls from adding the same printers twice.
        frmConfigCaixa.cboxImpPadraoSAT.Items.Clear()

        For lngCount = 0 To colPrinters.Count - 1 Step 1

            frmConfigCaixa.cboxImpPadraoSAT.Items.Add(colPrinters.Item(lngCount))

        Next

    End Sub

    Public Sub SelecionaImpressora(ByVal ImpressoraSelecionada As Object)

        ' The parameter is an Object, so SelectedIndex and SelectedItem are late-bound, and -1
        ' means nothing is selected.
        If ImpressoraSelecionada.SelectedIndex <> -1 Then

            Dim db As New PageSettings

            db.PrinterSettings.PrinterName = CType(ImpressoraSelecionada.SelectedItem, String)

            frmConfigCaixa.lblImpSATDefault.Text = CType(ImpressoraSelecionada.SelectedItem, String)

            ' Writes to the same SAT/ImpPadraoSAT key that DefaultPrintReport reads, which makes
            ' the choice persist across runs.
            WritePrivateProfileString("SAT", "ImpPadraoSAT", CType(ImpressoraSelecionada.SelectedItem, String), ArquivoIni)

        Else

            MessageBox.Show("Você deve selecionar uma impressora!", "Selecione uma impressora", MessageBoxButtons.OK, MessageBoxIcon.Stop)

        End If

    End Sub
End Class
