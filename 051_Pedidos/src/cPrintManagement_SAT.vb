' Manages the orders printer: reads the saved name from the INI key Pedido/ImpressoraPadrao, fills
' ConfiguraçãoINI.ComboImpressoraPedidos with installed printers, and writes the user's choice
' back to the same key.
Option Explicit On
Imports System.Drawing.Printing
Public Class cPrintManagement_SAT
    Sub DefaultPrintReport()
        
        DefaultImpressoraPedidos = Fu_le_Meuini("Pedido", "ImpressoraPadrao", 50)
        ' An empty saved name fills the printer list and exits, leaving the combo's text as it is.
        If DefaultImpressoraPedidos = "" Then
            ObtemListaDeImpressoras()
            Exit Sub
        End If
        ConfiguraçãoINI.ComboImpressoraPedidos.Text = DefaultImpressoraPedidos

        ObtemListaDeImpressoras()

    End Sub

    Sub ObtemListaDeImpressoras()
        Dim s As New PageSettings
        Dim LPrinters As Printing.PrinterSettings.StringCollection
        LPrinters = PrinterSettings.InstalledPrinters

        ' Cleared first so repeated calls do not duplicate entries.
        ConfiguraçãoINI.ComboImpressoraPedidos.Items.Clear()

        For i As Integer = 0 To LPrinters.Count - 1
            ConfiguraçãoINI.ComboImpressoraPedidos.Items.Add(LPrinters(i))
        Next

    End Sub   

    ''' <summary>
    ''' The parameter is untyped, so SelectedIndex and SelectedItem are resolved at run time on
    ''' whatever control is passed.
    ''' </summary>
    Sub SelecionaImpressora(ImpressoraSelecionada)

        Dim s1 As PageSettings
        ' With no selection (-1), an empty name is saved, so the next DefaultPrintReport takes its
        ' empty-name path.
        If ImpressoraSelecionada.SelectedIndex <> -1 Then
            s1 = New PageSettings
            s1.PrinterSettings.PrinterName = ImpressoraSelecionada.SelectedItem
            WritePrivateProfileString("Pedido", "ImpressoraPadrao", ImpressoraSelecionada.SelectedItem, ArquivoIni)
        Else
            WritePrivateProfileString("Pedido", "ImpressoraPadrao", "", ArquivoIni)
        End If
    End Sub

End Class
