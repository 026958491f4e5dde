' Builds the cash report by walking day by day from the initial date to the final date. For each
' day it fetches the caixa entries through BLL.Caixa and keeps those whose documento passes the
' order filter. Kept entries go into four index-aligned global lists plus rValorTotal, and the
' print handler reads only those lists. The lists are cleared at the start, so each report holds
' only its own range.
Imports System.Drawing.Printing

''' <summary>
''' The cash report of frmRelatorios: the caixa entries between its dates (and orders, when given), one line each
''' (analytic) or the totals by payment method (synthetic), on the printer chosen there.
''' </summary>
Public Class cGerando_Relatorio_Caixa

    Public Sub RelatorioCaixa()
        ' rPedidos, rValor, rFormPagto and rData are parallel: index i in each refers to the same
        ' entry, so all four are cleared together.
        rPedidos.Clear() : rValor.Clear() : rFormPagto.Clear() : rData.Clear()
        rValorTotal = 0
        Dim Dia As Date = frmRelatorios.dateInicial.Value.Date
        Do While Dia <= frmRelatorios.dateFinal.Value.Date
            ' One query per day, with the date passed as yyyy/MM/dd text. Nothing means that day
            ' adds no entries.
            Dim Lista As List(Of Model.Caixa) = New BLL.Caixa().ConsultarcaixaPorData(Format(Dia, "yyyy/MM/dd"))
            If Lista IsNot Nothing Then
                For Each l As Model.Caixa In Lista
                    If PedidoNoFiltro(l.documento) Then
                        ' The four Adds happen together, keeping the lists aligned for the print
                        ' loop.
                        rPedidos.Add(l.documento) : rValor.Add(Format(l.valor, "###,##0.00")) : rFormPagto.Add(l.Recebimento) : rData.Add(Format(l.data, "dd/MM/yyyy"))
                        rValorTotal += l.valor
                    End If
                Next
            End If
            Dia = Dia.AddDays(1)
        Loop
        Dim pd As New PrintDocument
        ' A blank printer label leaves the PrintDocument on the default printer.
        If frmRelatorios.lblImpressoraSelected.Text.Trim <> "" Then pd.PrinterSettings.PrinterName = frmRelatorios.lblImpressoraSelected.Text
        AddHandler pd.PrintPage, AddressOf Imprime_PrintPage
        Try
            pd.Print()
        Catch ex As Exception
            MsgBox("Erro na impressão do relatório do caixa. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' With both boxes blank, every entry passes. With 100 and 150, "120" passes and "151" does
    ''' not. A blank initial box gives Val("") = 0 as the lower bound. A non-numeric documento gives
    ''' Val = 0.
    ''' </summary>
    Private Function PedidoNoFiltro(ByVal documento As String) As Boolean
        If frmRelatorios.txtPedInicial.Text.Trim = "" AndAlso frmRelatorios.txtPedFinal.Text.Trim = "" Then Return True
        Return Val(documento) >= Val(frmRelatorios.txtPedInicial.Text) AndAlso (frmRelatorios.txtPedFinal.Text.Trim = "" OrElse Val(documento) <= Val(frmRelatorios.txtPedFinal.Text))
    End Function

    Private Sub Imprime_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim fonte As New Font("Courier New", 8)
        Dim y As Single = 20
        e.Graphics.DrawString("Relatório do Caixa " & Format(frmRelatorios.dateInicial.Value, "dd/MM/yyyy") & " a " & Format(frmRelatorios.dateFinal.Value, "dd/MM/yyyy"), fonte, Brushes.Black, 5, y)
        If frmRelatorios.rdbAnalitico.Checked Then
            For i As Integer = 0 To rPedidos.Count - 1
                y += 14
                e.Graphics.DrawString(rData(i) & "  " & rPedidos(i) & "  " & rFormPagto(i) & "  " & rValor(i), fonte, Brushes.Black, 5, y)
            Next
        Else
            ' Synthetic mode sums the formatted values back with CDec for each distinct method:
            ' DIN 10,00 and DIN 5,50 print "DIN  15,50".
            For Each forma As String In rFormPagto.Distinct()
                Dim soma As Decimal = 0
                For i As Integer = 0 To rFormPagto.Count - 1
                    If rFormPagto(i) = forma Then soma += CDec(rValor(i))
                Next
                y += 14
                e.Graphics.DrawString(forma & "  " & Format(soma, "###,##0.00"), fonte, Brushes.Black, 5, y)
            Next
        End If
        ' The grand total is drawn 20 units below the last line, whichever mode was used.
        e.Graphics.DrawString("Total: " & Format(rValorTotal, "###,##0.00"), fonte, Brushes.Black, 5, y + 20)
    End Sub

End Class

''' <summary>Created with the report module (mVariaveis_Relatorio_Caixa); the report reads through BLL.Caixa.</summary>
Public Class cDAO_Relatorio_Caixa
End Class
