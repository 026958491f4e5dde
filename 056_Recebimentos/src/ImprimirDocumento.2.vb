' Windows form that gathers receipt-report filters (period type, ordering, dates, report style)
' and sends the report to a print preview. On load and on Limpar the fields return to defaults,
' and loading also fills the report-type list and the account list. Printing checks the dates and
' the ordering choice, then stores the period and ordering choices in PeriodoRPT and OrdemRPT. It
' then calls FuncaoTitulo and Contadores, stops with a message when ContadorMax stays "0", and
' otherwise previews a new PrintDocument wired to the page, begin and end handlers.
Partial Public Class ImprimirDocumento
    Inherits System.Windows.Forms.Form

    Private Sub ImprimirDocumento_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        LimpaTelaImpressao()

        cbTipoRelatorio.Items.Clear()
        cbTipoRelatorio.Items.Add("Completo")
        cbTipoRelatorio.Items.Add("Lista")
        cbTipoRelatorio.Items.Add("Simples")
        ' Set again here because the defaults applied earlier run before this list has any items.
        cbTipoRelatorio.Text = "Completo"

        EncheConta()

    End Sub


    Private Sub btLimpar_Click(sender As Object, e As EventArgs) Handles btLimpar.Click
        LimpaTelaImpressao()
    End Sub
    Private Sub LimpaTelaImpressao()
        txtCod.Text = ""
        txtNome.Text = ""
        cbCCusto.Text = ""
        cbTipoDoc.Text = ""
        cbAgencia.Text = ""
        cbBanco.Text = ""
        cbCCusto.Text = ""
        cbConta.Text = ""
        txtNumOrigem.Text = ""
        cbRepresentante.Text = ""
        cbTipoDoc.Text = ""
        cbVendedor.Text = ""
        ' Both ends take DataAtual's value, so the default range is that single day.
        DateInicial.Value = DataAtual.Value
        DateFinal.Value = DataAtual.Value
        CheckEmissaoPeriodo.Checked = True
        CheckTodos.Checked = True
        CheckEmissaoOrdem.Checked = True
        txtCod.Enabled = True
        txtNome.Enabled = False
        cbTipoRelatorio.Text = "Completo"
        DateInicial.Focus()
    End Sub


    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click
        ' Both dates become zero-padded year-month-day strings, so comparing the text matches
        ' calendar order and ignores the time of day.
        If Format(DateInicial.Value, "yyyy-MM-dd") > Format(DateFinal.Value, "yyyy-MM-dd") Then
            MsgBox("Data Inicial Maior Que Data Final.", vbInformation, "Garmevio")
            Exit Sub
        End If

        ' Ordering by payment is refused unless the period is by payment or paid titles is
        ' checked.
        If CheckPagamentoOrdem.Checked = True And CheckPagamentoPeriodo.Checked = False And CheckPagos.Checked = False Then
            MsgBox("Para Proseguir, Selecione Periodo Por Pagamento ou Titulos Pagos.", vbInformation, "Garmevio")
            Exit Sub

        End If

        ' These values are cleared on every print, so totals and labels from an earlier run do not
        ' carry into this one.
        DataComparação = Nothing
        DiaCliente = ""
        SomaValorTotal = "0"
        SomaValorDia = "0"
        ContadorMax = "0"
        OrdemRPT = ""
        PeriodoRPT = ""
        LinhaTitulo = ""

        ' Only the first checked box in this order counts, with emission taking precedence over
        ' payment and then due date.
        If CheckEmissaoPeriodo.Checked = True Then
            PeriodoRPT = "Emissao"
        ElseIf CheckPagamentoPeriodo.Checked = True Then
            PeriodoRPT = "Pagamento"
        ElseIf CheckVencimentoPeriodo.Checked = True Then
            PeriodoRPT = "Vencimento"
        End If

        ' Ordering also takes the first match, so payment beats due date, customer and emission.
        If CheckPagamentoOrdem.Checked = True Then
            OrdemRPT = "Pagamento"
        ElseIf CheckVencimentoOrdem.Checked = True Then
            OrdemRPT = "Vencimento"
        ElseIf CheckClienteOrdem.Checked = True Then
            OrdemRPT = "IdCliente"
        ElseIf CheckEmissaoOrdem.Checked = True Then
            OrdemRPT = "Emissao"
        End If

        FuncaoTitulo()

        Contadores()

        ' Contadores must run before this check, because a count still at "0" means there is
        ' nothing to print.
        If ContadorMax = "0" Then
            MsgBox("Não Existem Titulos Para o Periodo Solicitado." & Err.Description, vbInformation, "Garmevio")
            Exit Sub
        End If

        If PrintDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            PrintDocument = New Printing.PrintDocument
            PrintDocument.PrinterSettings = PrintDialog.PrinterSettings
            PrintDialog.Document = PrintDocument

            ' This document, not PrintDocument, goes to the preview and receives the event
            ' handlers.
            Dim DC As New Printing.PrintDocument
            DC.PrinterSettings = PrintDialog.PrinterSettings

            ' Seta p evento PrintPage com o handler pdRelatorios:

            AddHandler DC.PrintPage, AddressOf pdRelatorios_PrintPage
            AddHandler DC.BeginPrint, AddressOf Begin_Print
            AddHandler DC.EndPrint, AddressOf End_Print

            Dim PrintPreviewDialog As New PrintPreviewDialog

            Try
                With PrintPreviewDialog

                    .Document = DC
                    .WindowState = FormWindowState.Maximized
                    With .PrintPreviewControl
                        .Zoom = 1
                    End With
                    .Text = "Relação de Recebimentos"
                    .ShowDialog()

                End With

            Catch ex As Exception

                MessageBox.Show(ex.ToString)

            Finally
                PrintPreviewDialog.Dispose()
                DC.Dispose()
            End Try

        End If

    End Sub


End Class
