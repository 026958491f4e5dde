''' <summary>
''' Lets the operator look up an order by number: on Enter it scans the grid on the Caixa form for a
''' row whose "número" cell matches the typed text, selects that row, copies its "valor" to
''' LabelValorTotal and closes. Escape clears the box and closes.
''' </summary>
Public Class LocalizarPedidos

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles txtNumPedido.TextChanged

    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumPedido.KeyDown

        If e.KeyCode = Keys.Enter Then
            For Each changeRowColor In Caixa.DataGridView1.Rows
                ' The cell and the typed text are both trimmed and compared as text, so " 123 "
                ' matches "123" but "0123" does not. The first matching row wins.
                If Trim(Caixa.DataGridView1.Rows(changeRowColor.Index).Cells("número").Value) = txtNumPedido.Text.Trim Then
                    Caixa.DataGridView1.Rows(changeRowColor.Index).Cells("número").Selected = True
                    Caixa.DataGridView1.CurrentCell = Caixa.DataGridView1.Rows(changeRowColor.index).Cells(0)
                    Caixa.LabelValorTotal.Text = FormatNumber(Caixa.DataGridView1.Rows(changeRowColor.index).Cells("valor").Value, 2)
                    txtNumPedido.Text = ""
                    ' Queues an F1 keystroke before the form closes, so the key reaches whatever
                    ' window is active once this form is gone.
                    SendKeys.Send("{F1}")
                    Me.Close()
                    Exit Sub
                End If
            Next

            ' Reached only when no row matched, and the form closes in this case too.
            MsgBox("Pedido Não Encontrado.", MsgBoxStyle.Critical)
            Me.Close()
            Exit Sub
        End If

        If e.KeyCode = Keys.Escape Then
            Me.txtNumPedido.Text = ""
            Me.Close()
            Exit Sub
        End If

    End Sub
End Class
