' Prints a second copy of UltimoPedido through a print preview. ImprimirSegundaVia loads the order
' into Itens, and the preview later calls the PrintPage handler, which reads Itens. Entry 0
' supplies the order's date, and entries from 1 onward are the items.
Imports System.Data.OleDb
Imports System.Drawing.Printing

''' <summary>
''' The non-fiscal receipt (second copy) of the last order: header lines [Pedido]CabPed1..5, the items and the total,
''' shown in a print preview.
''' </summary>
Public Class cImpressao_Cupom_Nao_Fiscal

    ''' <summary>
    ''' Set by ImprimirSegundaVia before the preview is shown, so it is filled when the print
    ''' handler runs.
    ''' </summary>
    Dim Itens As List(Of Model.Pedidos)

    Public Sub ImprimirSegundaVia()
        Itens = New BLL.Pedidos().ConsultarPedidoItens(UltimoPedido)
        ' A missing order shows a message and no preview opens.
        If Itens Is Nothing Then
            MsgBox("Pedido " & UltimoPedido & " não encontrado.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim pd As New PrintDocument
        pd.DocumentName = "Pedido " & UltimoPedido
        AddHandler pd.PrintPage, AddressOf ImprimeCupom2Via_PrintPage
        Try
            Using pv As New PrintPreviewDialog
                pv.Document = pd
                pv.WindowState = FormWindowState.Maximized
                pv.Text = "Cupom 2° Via"
                pv.ShowDialog()
            End Using
        Catch ex As Exception
            MsgBox("Erro Imprimir Segunda Via. " & Err.Description)
        End Try
    End Sub

    Private Sub ImprimeCupom2Via_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim fonte As New Font("Lucida Sans Unicode", 8)
        Dim y As Single = 30
        Dim linha As String = "--------------------------------------------"
        For i As Integer = 1 To 5
            ' The five header lines come from the ini file, each read up to 50 characters, and are
            ' drawn 14 units apart.
            e.Graphics.DrawString(Fu_le_Meuini("Pedido", "CabPed" & i, 50).Trim, fonte, Brushes.Black, 5, y)
            y += 14
        Next
        e.Graphics.DrawString(linha, fonte, Brushes.Black, 5, y)
        e.Graphics.DrawString("Pedido: " & UltimoPedido & "   Data: " & Format(Itens(0).data, "dd/MM/yyyy"), fonte, Brushes.Black, 5, y + 12)
        ' Skips 36 units, past the separator and the order and date line drawn 12 units below it.
        y += 36
        Dim total As Decimal = 0
        For i As Integer = 1 To Itens.Count - 1
            e.Graphics.DrawString(Itens(i).produto & " " & Mid(Itens(i).Descrição, 1, 30), fonte, Brushes.Black, 5, y)
            e.Graphics.DrawString(Itens(i).qte & " x " & Format(Itens(i).valor, "###,##0.00") & " = " & Format(Itens(i).qte * Itens(i).valor, "###,##0.00"), fonte, Brushes.Black, 60, y + 12)
            ' The total subtracts each item's discount, while the printed line shows the gross
            ' amount: 2 x 5,00 = 10,00 with a desconto of 1,00 adds 9,00.
            total += Itens(i).qte * Itens(i).valor - Itens(i).desconto
            y += 26
        Next
        e.Graphics.DrawString(linha, fonte, Brushes.Black, 5, y)
        e.Graphics.DrawString("Total R$ " & Format(total, "###,##0.00"), New Font("Lucida Sans Unicode", 10, FontStyle.Bold), Brushes.Black, 5, y + 12)
    End Sub

End Class
