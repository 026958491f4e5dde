''' <summary>
''' Collects the amount to pay by cheque for the sale open on TelaRecebimento and records it. On
''' load it proposes the amount still owed. Enter or the confirm button runs PagCHE, which adds the
''' amount to the current payment method's row in the formapagto table and raises the received total
''' on TelaRecebimento and Caixa. The form shares the global Conexao, cmd and MyDR with other code,
''' and sets the LimparAoDoubleClick and AddPagto1xCHE flags.
''' </summary>
Public Class frmTelaValorCheque

    Private Sub frmTelaValorCheque_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        txtValorCheque.Text = ""
    End Sub

    Private Sub frmTelaValorCheque_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape clears the amount and closes without recording anything.
        If e.KeyCode = Keys.Escape Then
            txtValorCheque.Text = ""
            Me.Close()
        End If
    End Sub

    Private Sub frmTelaValorCheque_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An empty received field means nothing is paid yet, so the whole total is proposed.
        ' Otherwise the remainder is proposed: a total of 100,00 with 30,00 received gives 70,00.
        If TelaRecebimento.txtRecebido.Text = "" Then
            txtValorCheque.Text = TelaRecebimento.txtValorTotalFixo.Text
        Else
            txtValorCheque.Text = Format(CDbl((TelaRecebimento.txtValorTotalFixo.Text) - CDbl(TelaRecebimento.txtRecebido.Text)), "###,##0.00")
        End If
        txtValorCheque.Focus()
    End Sub

    Private Sub txtValorCheque_KeyDown(sender As Object, e As KeyEventArgs) Handles txtValorCheque.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter refuses an amount above the sale total and keeps the form open for correction.
            If CDbl(txtValorCheque.Text) > Convert.ToDouble(CDec(TelaRecebimento.txtValorTotalFixo.Text)) Then
                MsgBox("O Valor Que Você Está Tentando Receber Em Cartão De Crédito, É Maior Que O Valor Da Compra!", MsgBoxStyle.Information, "ATENÇÃO!")
                Exit Sub
            Else
                PagCHE()
                LimparAoDoubleClick = 2
            End If
        End If
    End Sub

    Private Sub cmdConfirmarPagCHE_Click(sender As Object, e As EventArgs) Handles cmdConfirmarPagCHE.Click
        If CDbl(txtValorCheque.Text) > Convert.ToDouble(CDec(TelaRecebimento.txtValorTotalFixo.Text)) Then
            If CDbl(txtValorCheque.Text) < 0 Then
                PagCHE()
                LimparAoDoubleClick = 2
            Else
                MsgBox("O Valor Que Você Está Tentando Receber Em Cartão De Crédito, É Maior Que O Valor Da Compra!", MsgBoxStyle.Information, "ATENÇÃO!")
                Exit Sub
            End If
        Else
            PagCHE()
            LimparAoDoubleClick = 2
        End If
    End Sub

    Sub PagCHE()
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        Sql = "select valor from formapagto where descriçãopagto = ?"
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        ' The payment method comes from the first cell of the grid's current row. Appending ""
        ' turns a Nothing cell into an empty string.
        cmd.Parameters.AddWithValue("?", TelaRecebimento.DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value & "")
        cmd.Connection.Open()
        ' With CloseConnection, closing the reader also closes Conexao, so the update below must
        ' reopen it.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try
        If MyDR.Read Then
            ' The stored total is read before the reader closes, and the cheque amount is added to
            ' it. For example, a stored 50 plus a cheque of 70 writes 120.
            Dim RecValor As Double = CDbl(MyDR.Item("valor"))
            MyDR.Close()
            RecValor = RecValor + txtValorCheque.Text
            Sql = "update formapagto set valor = '" & RecValor & "' where descriçãopagto = ?"
            RecValor = 0
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            cmd.CommandText = Sql
            cmd.Parameters.AddWithValue("?", TelaRecebimento.DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value & "")
            Conexao.Open()
            cmd.ExecuteNonQuery()
            Conexao.Close()
        End If
        Finally
            ' These closes run even when no row matched or the update failed, so the connection is
            ' released either way.
            MyDR.Close()
            Conexao.Close()
        End Try
        TelaRecebimento.GridPagamento()

        ' The new received value is the earlier one (0 if empty) plus the cheque. For example, 30
        ' + 70 gives 100 on both screens.
        ValortextboxTotalFixo = CDbl(TelaRecebimento.txtValorTotalFixo.Text)
        If TelaRecebimento.txtRecebido.Text = "" Then
            ValortextboxRecebimento = 0
        Else
            ValortextboxRecebimento = CDbl(TelaRecebimento.txtRecebido.Text)
        End If

        TelaRecebimento.txtRecebido.Text = Format(CDbl(ValortextboxRecebimento + Convert.ToDouble(CDec(txtValorCheque.Text))), "###,##0.00")
        My.Forms.Caixa.Labelrecebimento.Text = Format(CDbl(ValortextboxRecebimento + Convert.ToDouble(CDec(txtValorCheque.Text))), "###,##0.00")

        ' Confirmation is enabled only when the amount received exactly equals the total. Any
        ' partial payment leaves it disabled.
        If CDbl(TelaRecebimento.txtRecebido.Text) = ValortextboxTotalFixo Then
            TelaRecebimento.txtRecebido.ForeColor = Color.Green
            TelaRecebimento.LabelTituloRecebido.ForeColor = Color.Green
            My.Forms.Caixa.Labelrecebimento.ForeColor = Color.Green
            TelaRecebimento.cmdConfirmarPagamento.Enabled = True
            TelaRecebimento.cmdConfirmarPagamento.Focus()
        Else
            TelaRecebimento.cmdConfirmarPagamento.Enabled = False
        End If
        txtValorCheque.Text = ""
        AddPagto1xCHE = 1
        Me.Close()

    End Sub

    Private Sub txtValorCheque_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorCheque.KeyPress
        ' Keys for which SoNumeros returns 0 are discarded.
        If SoNumeros(Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

    Private Sub txtValorCheque_TextChanged(sender As Object, e As EventArgs) Handles txtValorCheque.TextChanged
        ' The field is reformatted as currency after every change, so the value passed to CDbl
        ' stays numeric.
        TextBoxMoeda(txtValorCheque)
    End Sub

    Private Sub cmdParcelasChe_Click(sender As Object, e As EventArgs) Handles cmdParcelasChe.Click
        ' Cheque closes and keeps the last sale's cheques: new cheques start from a new, empty form.
        Cheque.Dispose()
        Cheque.ShowDialog()
    End Sub
End Class
