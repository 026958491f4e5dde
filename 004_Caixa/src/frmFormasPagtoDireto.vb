''' <summary>
''' The payment of an order that went to the coupon without passing the cash desk: the amount per method, written in
''' the coupon's [PagtoNNN] sections (ImprimirSATACBR). Esc gives up (EscCNPJ).
''' </summary>
Public Class frmFormasPagtoDireto

    Private Sub frmFormasPagtoDireto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        EscCNPJ = False
        dgvFormasPagto_Direto.Rows.Clear()
        dgvFormasPagto_Direto.Rows.Add("DINHEIRO", Format(CDec(Caixa.LabelValorTotal.Text), "###,##0.00"))
        dgvFormasPagto_Direto.Rows.Add("CARTÃO CRÉDITO", "0,00")
        dgvFormasPagto_Direto.Rows.Add("CARTÃO DÉBITO", "0,00")
        dgvFormasPagto_Direto.Rows.Add("CHEQUE", "0,00")
    End Sub

    Private Sub frmFormasPagtoDireto_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            EscCNPJ = True
            Me.Close()
        End If
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        Dim Total As Decimal = 0
        For Each l As DataGridViewRow In dgvFormasPagto_Direto.Rows
            If Not IsNumeric(l.Cells(1).Value) Then l.Cells(1).Value = "0,00"
            Total += CDec(l.Cells(1).Value)
        Next
        If Total <> CDec(Caixa.LabelValorTotal.Text) Then
            MsgBox("Valor recebido não confere.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Me.Close()
    End Sub

End Class
