' Collects an amount paid by the payment method selected in TelaRecebimento's grid and records it.
' On load, the box is filled with the sale total or the remaining balance. The Enter key and the
' confirm button both check the amount, then call PagOUT. PagOUT adds the amount to that method's
' stored valor in formapagto, updates the received totals on TelaRecebimento and the Caixa label,
' and enables payment confirmation when the received amount matches the total. The form then
' closes.
Imports System.Data.OleDb

Public Class frmTelaValorOutros

    ''' <summary>
    ''' The box is cleared on every close, so the next opening starts empty until Load fills it.
    ''' </summary>
    Private Sub frmTelaValorOutros_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        txtValorOutros.Text = ""

    End Sub

    Private Sub frmTelaValorOutros_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.Escape Then

            txtValorOutros.Text = ""
            Me.Close()

        End If

    End Sub

    Private Sub frmTelaValorOutros_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' With nothing received, the whole total is suggested; otherwise the remainder is, for
        ' example 100 - 30 = 70, formatted with two decimals.
        If TelaRecebimento.txtRecebido.Text = "" Then

            txtValorOutros.Text = TelaRecebimento.txtValorTotalFixo.Text
        Else

            txtValorOutros.Text = Format(CDbl(TelaRecebimento.txtValorTotalFixo.Text) - CDbl(TelaRecebimento.txtRecebido.Text), "###,##0.00")
        End If

        txtValorOutros.Focus()

    End Sub

    Private Sub txtValorOutros_KeyDown(sender As Object, e As KeyEventArgs) Handles txtValorOutros.KeyDown

        If e.KeyCode = Keys.Enter Then

            ' An amount above the sale total is refused with a message; an equal or lower amount
            ' is recorded.
            If CDbl(txtValorOutros.Text) > CDec(TelaRecebimento.txtValorTotalFixo.Text) Then

                Call MsgBox("O Valor Que Você Está Tentando Receber, É Maior Que O Valor Da Compra!", MsgBoxStyle.Information, "ATENÇÃO!")
            Else


                Call PagOUT()
                LimparAoDoubleClick = 2

            End If

        End If

    End Sub

    Private Sub cmdConfirmarPagOutros_Click(sender As Object, e As EventArgs) Handles cmdConfirmarPagOutros.Click

        ' The inner branch records an amount above the total only when that amount is negative,
        ' which can happen only if the total itself is negative.
        If CDbl(txtValorOutros.Text) > CDec(TelaRecebimento.txtValorTotalFixo.Text) Then

            If CDbl(txtValorOutros.Text) < 0 Then

                Call PagOUT()
                LimparAoDoubleClick = 2
            Else

                Call MsgBox("O Valor Que Você Está Tentando Receber, É Maior Que O Valor Da Compra!", MsgBoxStyle.Information, "ATENÇÃO!")
            End If
        Else

            Call PagOUT()
            LimparAoDoubleClick = 2

        End If

    End Sub

    Public Sub PagOUT()

        'Busca o Valor Referente à Forma de Pagamento na Tabela formapagto
        Dim ValorPromp As Double
        Conexao = New OleDbConnection(ConnectionString)
        Sql = "select valor from formapagto where descriçãopagto = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        ' The payment method is matched by the text in the first cell of the grid's current row.
        cmd.Parameters.AddWithValue("?", Convert.ToString(TelaRecebimento.DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value))
        cmd.Connection.Open()
        ' CloseConnection makes closing the reader close the connection too.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        'Atualiza o Valor da Forma de Pagamento na Tabela formapagto
        If MyDR.Read() Then
            ' The typed amount is added to the stored one; for example, a stored 50 plus a typed
            ' 20 gives 70.
            ValorPromp = MyDR("valor")
            ValorPromp = ValorPromp + CDbl(txtValorOutros.Text)
            If TipoBcoDados = "SQL" Then

                ' ValorPromp becomes text using the current culture, so for SQL a decimal comma
                ' becomes a dot, for example 70,5 becomes '70.5'.
                Sql = "update formapagto set valor = '" & Replace(ValorPromp, ",", ".") & "' where descriçãopagto = ?"
            Else
                Sql = "update formapagto set valor = '" & ValorPromp & "' where descriçãopagto = ?"
            End If

            ValorPromp = 0

            cmd = New OleDbCommand(Sql, Conexao)
            cmd.CommandText = Sql
            cmd.Parameters.AddWithValue("?", Convert.ToString(TelaRecebimento.DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value))
            cmd.ExecuteNonQuery()
            Conexao.Close()

        Else
            ' If no row matches the description, nothing is updated, and the reader is closed.
            MyDR.Close()
        End If

        TelaRecebimento.GridPagamento()

        ValortextboxTotalFixo = TelaRecebimento.txtValorTotalFixo.Text

        ' An empty received box counts as zero.
        If TelaRecebimento.txtRecebido.Text = "" Then

            ValortextboxRecebimento = 0
        Else
            ValortextboxRecebimento = TelaRecebimento.txtRecebido.Text

        End If


        ' The new received amount is the previous one plus the typed one, for example 30 + 70 =
        ' 100; the same value is mirrored on the Caixa label.
        TelaRecebimento.txtRecebido.Text = Format(ValortextboxRecebimento + CDec(txtValorOutros.Text), "###,##0.00")
        My.Forms.Caixa.Labelrecebimento.Text = Format(ValortextboxRecebimento + CDec(txtValorOutros.Text), "###,##0.00")

        ' Confirmation is enabled only when the received amount exactly equals the total, for
        ' example 100 = 100; at 90 it stays disabled.
        If CDbl(TelaRecebimento.txtRecebido.Text) = ValortextboxTotalFixo Then

            TelaRecebimento.txtRecebido.ForeColor = Color.Green
            TelaRecebimento.LabelTituloRecebido.ForeColor = Color.Green
            My.Forms.Caixa.Labelrecebimento.ForeColor = Color.Green
            TelaRecebimento.cmdConfirmarPagamento.Enabled = True
            TelaRecebimento.cmdConfirmarPagamento.Focus()
        Else
            TelaRecebimento.cmdConfirmarPagamento.Enabled = False
        End If

        txtValorOutros.Text = ""

        ' The flag is set before Close, which triggers FormClosing and clears the box again.
        AddPagto1xOUT = 1
        Me.Close()

    End Sub

    Private Sub txtValorOutros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorOutros.KeyPress

        ' A key for which SoNumeros returns Nothing is discarded by marking the event handled.
        If SoNumeros(Asc(e.KeyChar)) = Nothing Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtValorOutros_TextChanged(sender As Object, e As EventArgs) Handles txtValorOutros.TextChanged

        ' Utils.TextBoxMoeda is run on every text change, including changes made in code.
        Utils.TextBoxMoeda(txtValorOutros)

    End Sub
End Class
