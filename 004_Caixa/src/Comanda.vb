''' <summary>
''' Looks up a comanda number typed into TxtComanda among the rows of Caixa's DataGridView1. Enter
''' stores the trimmed text in NumComanda, makes the first row whose trimmed "comanda" cell matches
''' the current row, sends F1 and closes. Escape clears NumComanda and closes.
''' </summary>
Public Class Comanda
    Private Sub Comanda_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            NumComanda = Trim(TxtComanda.Text)
            TxtComanda.Text = ""
            For Each row In Caixa.DataGridView1.Rows
                ' Rows with a null comanda cell are skipped, so Trim never receives DBNull.
                If Not IsDBNull(Caixa.DataGridView1.Rows(row.Index).Cells("comanda").Value) Then
                    If Trim(Caixa.DataGridView1.Rows(row.Index).Cells("comanda").Value) = NumComanda Then
                        Caixa.DataGridView1.Rows(row.Index).Cells("comanda").Selected = True
                        Caixa.DataGridView1.CurrentCell = Caixa.DataGridView1.Rows(row.index).Cells(0)
                        ' Only the first match counts, because the handler exits right after
                        ' sending F1.
                        SendKeys.Send("{F1}")
                        Me.Close()
                        Exit Sub
                    End If
                End If
            Next

            ' Reached only when no row matched; NumComanda still holds the typed value.
            MsgBox("Comanda Não Encontrada.", vbCritical)

            Me.Close()
        End If

        If e.KeyCode = Keys.Escape Then
            NumComanda = ""
            TxtComanda.Text = ""
            Me.Close()
        End If
    End Sub

    Private Sub Comanda_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub TxtComanda_TextChanged(sender As Object, e As EventArgs) Handles TxtComanda.TextChanged

    End Sub
End Class
