' Records a cash payment against the sale shown on the receiving screen. On load the amount still
' due is prefilled, and its negative is shown as the change. The first Enter adds the typed cash
' to that figure, and a second Enter or the confirm button calls PagDIN. PagDIN stores the cash
' share in the payment-method table, updates the received totals on TelaRecebimento and Caixa, and
' closes the form. The shared counter x tracks Enter presses and is reset whenever the form
' closes.
Imports System.Data.OleDb

Public Class frmTelaValorDinheiro

    Private Sub frmTelaValorDinheiro_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        txtValorDinheiro.Text = ""
        ' The next payment starts again from the first Enter.
        x = 0
    End Sub
    Private Sub frmTelaValorDinheiro_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown


        If e.KeyCode = Keys.Escape Then
            txtValorDinheiro.Text = ""
            Me.Close()
        End If
    End Sub

    Private Sub frmTelaValorDinheiro_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' With nothing received yet, the whole fixed total is due; otherwise only the remainder
        ' is. For example, a total of 100,00 with 30,00 received puts 70,00 in the box and -70,00
        ' in the change label.
        If TelaRecebimento.txtRecebido.Text = "" Then
            txtValorDinheiro.Text = TelaRecebimento.txtValorTotalFixo.Text
            lblValorTotalTroco.Text = Format(CDbl(-txtValorDinheiro.Text), "###,##0.00")
        Else

            txtValorDinheiro.Text = Format(CDbl(TelaRecebimento.txtValorTotalFixo.Text) - CDbl(TelaRecebimento.txtRecebido.Text), "###,##0.00")
            lblValorTotalTroco.Text = Format(CDbl(-txtValorDinheiro.Text), "###,##0.00")

        End If

        lblValorTotalTroco.ForeColor = Color.Red

        txtValorDinheiro.Focus()
    End Sub

    Private Sub txtValorDinheiro_KeyDown(sender As Object, e As KeyEventArgs) Handles txtValorDinheiro.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtValorDinheiro.Text <> "" Then
                ' x counts Enter presses since the form opened or was last reset.
                x = x + 1

                If x = 1 Then

                    ' Adds the typed cash to the negative amount due, so -70,00 plus 100,00 gives
                    ' 30,00 change. That change is shown in blue and added to troco2, while
                    ' exactly 0,00 turns the label green.
                    lblValorTotalTroco.Text = Format(CDbl(lblValorTotalTroco.Text) + CDbl(txtValorDinheiro.Text), "###,##0.00")
                    If lblValorTotalTroco.Text = "0,00" Then
                        lblValorTotalTroco.ForeColor = Color.Green
                    ElseIf lblValorTotalTroco.Text > "0,00" Then
                        lblValorTotalTroco.ForeColor = Color.Blue
                        troco = lblValorTotalTroco.Text
                        troco2 = troco2 + troco
                    End If

                ElseIf x = 2 Then

                    ' A second Enter commits the payment, and x is cleared here as well as when
                    ' PagDIN closes the form.
                    PagDIN()

                    LimparAoDoubleClick = 2
                    x = 0

                End If
            End If
        End If
    End Sub
    Private Sub cmdConfirmarPagDinheiro_Click(sender As Object, e As EventArgs) Handles cmdConfirmarPagDinheiro.Click
        If txtValorDinheiro.Text <> "" Then
            ' The change is worked out here unless the first Enter already did it.
            If x <> 1 Then
                lblValorTotalTroco.Text = Format(CDbl(lblValorTotalTroco.Text) + CDbl(txtValorDinheiro.Text), "###,##0.00")
            End If
            x = 0
            ' PagDIN runs on every path. LimparAoDoubleClick is set to 2 except when the typed
            ' amount exceeds the fixed total and is not negative.
            If txtValorDinheiro.Text > Convert.ToDouble(CDec(TelaRecebimento.txtValorTotalFixo.Text)) Then
                If CDbl(txtValorDinheiro.Text) < 0 Then
                    PagDIN()
                    LimparAoDoubleClick = 2
                Else
                    PagDIN()
                End If
            Else

                PagDIN()
                LimparAoDoubleClick = 2

            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the change from the label and the cash from the box, so the change must already
    ''' include the typed amount before this runs.
    ''' </summary>
    Public Sub PagDIN()

        Dim ValorTotalTroco As Double
        Dim Rateio As Double
        ValorTotalTroco = CDbl(lblValorTotalTroco.Text)
        Rateio = CDbl(txtValorDinheiro.Text)
        Dim VDR As Double = 0.0
        Conexao = New OleDbConnection(ConnectionString)
        Sql = "select valor from formapagto where descriçãopagto = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        ' The payment method is the first cell of the receiving grid's current row, and the same
        ' value filters the later update.
        cmd.Parameters.AddWithValue("?", "" & TelaRecebimento.DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value)
        cmd.Connection.Open() ' abro a conxão com banco de dados
        ' CommandBehavior.CloseConnection ties the connection to the reader, so closing the reader
        ' when no row matches also closes the connection.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        If MyDR.Read Then

            ' VDR is the cash actually kept: the typed amount minus the change when it overpays,
            ' otherwise the typed amount. With a total of 100,00, 30,00 received and 100,00 typed,
            ' the label holds 30,00, so 130 > 100 and VDR is 70,00.
            If Rateio > TelaRecebimento.txtValorTotalFixo.Text Then

                If Rateio < 0 Then
                    VDR = Rateio

                Else
                    VDR = Rateio - ValorTotalTroco

                End If


            ElseIf (Rateio + If(TelaRecebimento.txtRecebido.Text = "", 0.0, CDbl(TelaRecebimento.txtRecebido.Text))) > TelaRecebimento.txtValorTotalFixo.Text Then
                VDR = Rateio - ValorTotalTroco
            ElseIf (Rateio + If(TelaRecebimento.txtRecebido.Text = "", 0.0, CDbl(TelaRecebimento.txtRecebido.Text))) <= TelaRecebimento.txtValorTotalFixo.Text Then

                VDR = Rateio
            End If

            ' For the SQL database type, the decimal comma in VDR becomes a point before it is
            ' placed in the statement text.
            If TipoBcoDados = "SQL" Then
                Sql = "update formapagto set valor = '" & Replace(VDR, ",", ".") & "' where descriçãopagto = ?"
            Else
                Sql = "update formapagto set valor = '" & VDR & "' where descriçãopagto = ?"
            End If

            Try
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.CommandText = Sql
                cmd.Parameters.AddWithValue("?", "" & TelaRecebimento.DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value)
                cmd.ExecuteNonQuery()
                Conexao.Close()
            Catch ex As Exception
                MsgBox("Erro PagDin. " & ex.Message)
                Conexao.Close()
                ' On failure the form stays open and the received totals are left unchanged.
                Exit Sub
            End Try

        Else
            MyDR.Close()
        End If

        ' VDR is worked out again below because the update only ran when the payment method was
        ' found.
        Call TelaRecebimento.GridPagamento()
        ValortextboxTotalFixo = CDbl(TelaRecebimento.txtValorTotalFixo.Text)
        If TelaRecebimento.txtRecebido.Text = "" Then
            ValortextboxRecebimento = 0
        Else
            ValortextboxRecebimento = CDbl(TelaRecebimento.txtRecebido.Text)
        End If

        If Rateio + Val(ValortextboxRecebimento) > TelaRecebimento.txtValorTotalFixo.Text Then

            If Rateio < 0 Then
                VDR = Rateio
            Else
                VDR = Rateio - ValorTotalTroco
            End If

        Else
            VDR = Rateio
        End If

        ' The received total grows by VDR, so 30,00 plus 70,00 gives 100,00.
        TelaRecebimento.txtRecebido.Text = Format(ValortextboxRecebimento + Val(VDR), "###,##0.00")

        Caixa.Labelrecebimento.Text = (ValortextboxRecebimento + Val(VDR))

        ' Only an exact match with the fixed total enables and focuses the final confirmation.
        If CDbl(TelaRecebimento.txtRecebido.Text) = ValortextboxTotalFixo Then
            TelaRecebimento.txtRecebido.ForeColor = Color.Green
            TelaRecebimento.LabelTituloRecebido.ForeColor = Color.Green
            Caixa.Labelrecebimento.ForeColor = Color.Green
            TelaRecebimento.cmdConfirmarPagamento.Enabled = True
            TelaRecebimento.cmdConfirmarPagamento.Focus()
        Else
            TelaRecebimento.cmdConfirmarPagamento.Enabled = False
        End If

        txtValorDinheiro.Text = ""
        AddPagto1xDIN = 1
        ' Closing runs FormClosing, which clears the box and resets x.
        Me.Close()

    End Sub
    Private Sub txtValorDinheiro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorDinheiro.KeyPress
        ' Keys that SoNumeros maps to 0 are dropped before they reach the box.
        If SoNumeros(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtValorDinheiro_TextChanged(sender As Object, e As EventArgs) Handles txtValorDinheiro.TextChanged

        Utils.TextBoxMoeda(txtValorDinheiro)

    End Sub

End Class
