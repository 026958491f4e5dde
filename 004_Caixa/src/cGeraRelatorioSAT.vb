' Builds the SAT coupon report in two passes that share Linhas. geraRelatorioSAT queries
' PedidosSAT for the ticked flags and the date range, formats one text line per row and adds the
' authorised total. Only then does it print. Imprime_PrintPage draws the title and those lines, so
' Linhas must be complete before pd.Print is called.
Imports System.Data.OleDb
Imports System.Drawing.Printing

''' <summary>
''' The SAT report of frmRelatorioSAT: the PedidosSAT rows between its dates whose flag is ticked (authorized '0',
''' rejected '1', cancelled '2'), printed on the printer chosen there.
''' </summary>
Public Class cGeraRelatorioSAT

    ''' <summary>
    ''' Filled by geraRelatorioSAT and read by the print handler.
    ''' </summary>
    Dim Linhas As New List(Of String)

    Public Sub geraRelatorioSAT()
        Dim flags As New List(Of String)
        If frmRelatorioSAT.cboxAutorizados.Checked Then flags.Add("'0'")
        If frmRelatorioSAT.cboxRejeitados.Checked Then flags.Add("'1'")
        If frmRelatorioSAT.cboxCancelados.Checked Then flags.Add("'2'")
        ' With no flag ticked, nothing is queried or printed.
        If flags.Count = 0 Then Exit Sub
        Linhas.Clear()
        Dim Total As Decimal = 0
        Try
            ConexaoSAT = New OleDbConnection(ConnectionStringSAT)
            ConexaoSAT.Open()
            ' The IN list is built only from the fixed literals above, for example ('0','2'). The
            ' dates are bound in order to the two "?" placeholders.
            cmd = New OleDbCommand("select Pedido, Data, nCFe, Flag, Valor from PedidosSAT where Data >= ? and Data <= ? and Flag in (" & String.Join(",", flags) & ") order by Data, nCFe", ConexaoSAT)
            cmd.Parameters.AddWithValue("?", frmRelatorioSAT.dtInicial.Value.Date)
            cmd.Parameters.AddWithValue("?", frmRelatorioSAT.dtFinal.Value.Date)
            MyDR = cmd.ExecuteReader
            While MyDR.Read
                Linhas.Add(Format(MyDR("Data"), "dd/MM/yyyy") & "  " & MyDR("nCFe") & "  " & MyDR("Pedido") & "  " & MyDR("Flag") & "  " & Format(Val(MyDR("Valor") & ""), "###,##0.00"))
                ' Only flag 0 rows add to the total: rows of 10,00 with flag 0 and 5,00 with flag
                ' 2 give 10,00. A null Valor counts as 0 through Val.
                If MyDR("Flag") = "0" Then Total += Val(MyDR("Valor") & "")
            End While
            ConexaoSAT.Close()
        Catch ex As Exception
            MsgBox("Erro lendo cupons SAT. " & ex.Message, MsgBoxStyle.Critical)
            ' After a read error the method returns before anything is printed.
            Exit Sub
        End Try
        Linhas.Add("Total autorizado: " & Format(Total, "###,##0.00"))
        Dim pd As New PrintDocument
        pd.PrinterSettings.PrinterName = frmRelatorioSAT.lblImpressoraSelected.Text
        AddHandler pd.PrintPage, AddressOf Imprime_PrintPage
        Try
            pd.Print()
        Catch ex As Exception
            MsgBox("Erro na impressão do relatório SAT. " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Imprime_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim fonte As New Font("Courier New", 8)
        Dim y As Single = 20
        e.Graphics.DrawString("Relatório SAT " & Format(frmRelatorioSAT.dtInicial.Value, "dd/MM/yyyy") & " a " & Format(frmRelatorioSAT.dtFinal.Value, "dd/MM/yyyy"), fonte, Brushes.Black, 5, y)
        For Each linha As String In Linhas
            y += 14
            ' Each line is drawn 14 units below the previous one, starting under the title at
            ' y=20, all on the same page.
            e.Graphics.DrawString(linha, fonte, Brushes.Black, 5, y)
        Next
    End Sub

End Class
