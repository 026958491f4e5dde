''' <summary>
''' Records part of a sale's payment as a credit card amount against the sale open in
''' TelaRecebimento. On load, the text box is pre-filled with what is still owed. Enter or the
''' confirm button runs PagCTC, which adds the amount to the stored total of the payment method
''' selected in TelaRecebimento's grid. PagCTC then refreshes that grid, raises the received totals
''' on TelaRecebimento and Caixa, and closes the form. Escape and closing both clear the amount, and
''' the installments button opens the CartãoCrédito dialog instead.
''' </summary>
Public Class frmTelaValorCartao

    Private Sub frmTelaValorCartao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        txtValorCCredito.Text = ""
    End Sub

    Private Sub frmTelaValorCartao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            txtValorCCredito.Text = ""
            Close()
        End If
    End Sub

    Public Sub TelaValorCartao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An empty received field means nothing has been paid yet, so the whole total is proposed;
        ' otherwise the remainder is shown, e.g. total 150,00 minus received 50,00 gives "100,00".
        If TelaRecebimento.txtRecebido.Text = "" Then
            txtValorCCredito.Text = TelaRecebimento.txtValorTotalFixo.Text
        Else
            txtValorCCredito.Text = Format(TelaRecebimento.txtValorTotalFixo.Text - TelaRecebimento.txtRecebido.Text, "###,##0.00")
        End If
        txtValorCCredito.Focus()
    End Sub

    Public Sub txtValorCCrédito_KeyDown(sender As Object, e As KeyEventArgs) Handles txtValorCCredito.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An amount above the sale total is refused with a message, and the payment is
            ' recorded only otherwise.
            If txtValorCCredito.Text > CDec(TelaRecebimento.txtValorTotalFixo.Text) Then
                MsgBox("O Valor Que Você Está Tentando Receber Em Cartão De Crédito, É Maior Que O Valor Da Compra!", MsgBoxStyle.Information, "ATENÇÃO!")
            Else
                PagCTC()
                LimparAoDoubleClick = 2
            End If
        End If
    End Sub

    Private Sub cmdConfirmarPagCTC_Click(sender As Object, e As EventArgs) Handles cmdConfirmarPagCTC.Click
        If txtValorCCredito.Text > CDec(TelaRecebimento.txtValorTotalFixo.Text) Then
            If txtValorCCredito.Text < 0 Then
                PagCTC()
                LimparAoDoubleClick = 2
            Else
                MsgBox("O Valor Que Você Está Tentando Receber Em Cartão De Crédito, É Maior Que O Valor Da Compra!", MsgBoxStyle.Information, "ATENÇÃO!")
            End If
        Else
            PagCTC()
            LimparAoDoubleClick = 2
        End If
    End Sub

    Sub PagCTC()
        Conexao = New OleDb.OleDbConnection(ConnectionString)

        ' Looks up the running value of the payment method named in the first cell of the grid's
        ' current row, so a current row must exist.
        Sql = "select valor from formapagto where descriçãopagto = ?"
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", Convert.ToString(TelaRecebimento.DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value))
        cmd.Connection.Open()
        ' CloseConnection makes closing the reader in the Finally block also close the connection.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try

        If MyDR.Read Then
            Dim eValor As Double = MyDR("valor")
            ' The stored value and the typed amount are summed, e.g. 200 stored plus "100,00"
            ' typed gives 300.
            eValor = eValor + txtValorCCredito.Text
            ' For the SQL backend, the decimal comma is replaced with a dot inside the quoted
            ' literal; other backends receive the number as converted under the current culture.
            If TipoBcoDados = "SQL" Then
                Sql = "update formapagto set valor = '" & Replace(eValor, ",", ".") & "' where descriçãopagto = ?"
            Else
                Sql = "update formapagto set valor = '" & eValor & "' where descriçãopagto = ?"
            End If
            eValor = 0
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", Convert.ToString(TelaRecebimento.DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value))
            cmd.ExecuteNonQuery()
            Conexao.Close()
        End If
        Finally
            MyDR.Close()
            Conexao.Close()
        End Try

        ' The grid is refreshed only after the stored value has been updated and the connection
        ' closed.
        TelaRecebimento.GridPagamento()

        ValortextboxTotalFixo = CDbl(TelaRecebimento.txtValorTotalFixo.Text)

        ' An empty received field counts as zero before the card amount is added.
        If TelaRecebimento.txtRecebido.Text = "" Then
            ValortextboxRecebimento = 0
        Else
            ValortextboxRecebimento = CDbl(TelaRecebimento.txtRecebido.Text)
        End If

        ' The new received total is the previous one plus the card amount, e.g. 50 plus 100,00
        ' gives "150,00"; the Caixa label shows the same sum.
        TelaRecebimento.txtRecebido.Text = Format(ValortextboxRecebimento + txtValorCCredito.Text, "###,##0.00")
        Caixa.Labelrecebimento.Text = Format(ValortextboxRecebimento + CDec(txtValorCCredito.Text), "###,##0.00")

        ' When the formatted received text equals the sale total, the totals turn green and final
        ' confirmation is enabled; any other result keeps it disabled.
        If TelaRecebimento.txtRecebido.Text = ValortextboxTotalFixo Then
            TelaRecebimento.txtRecebido.ForeColor = Color.Green
            TelaRecebimento.LabelTituloRecebido.ForeColor = Color.Green
            Caixa.Labelrecebimento.ForeColor = Color.Green
            TelaRecebimento.cmdConfirmarPagamento.Enabled = True
            TelaRecebimento.cmdConfirmarPagamento.Focus()
        Else
            TelaRecebimento.cmdConfirmarPagamento.Enabled = False
        End If

        txtValorCCredito.Text = ""
        AddPagto1xCTC = 0
        Me.Close()

    End Sub

    Private Sub txtValorCCredito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorCCredito.KeyPress
        ' Keystrokes that SoNumeros rejects with 0 are swallowed, so they never reach the box.
        If SoNumeros(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    'textbox formatado em moeda
    Public Sub txtValorCCredito_TextChanged(sender As Object, e As EventArgs) Handles txtValorCCredito.TextChanged
        ' Reformats the text as currency on every change, including the pre-fill done in Load.
        TextBoxMoeda(txtValorCCredito)
    End Sub

    Private Sub cmdParcelasCartão_Click(sender As Object, e As EventArgs) Handles cmdParcelasCartão.Click
        ' Applies the same upper-bound check as Enter before opening the installments dialog
        ' modally.
        If txtValorCCredito.Text > CDec(TelaRecebimento.txtValorTotalFixo.Text) Then
            MsgBox("O Valor Que Você Está Tentando Receber Em Cartão De Crédito, É Maior Que O Valor Da Compra!", MsgBoxStyle.Information, "ATENÇÃO!")
        Else
            CartãoCrédito.ShowDialog()
        End If
    End Sub
End Class
