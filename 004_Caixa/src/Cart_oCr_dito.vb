' Splits a credit-card payment into 1 to 15 monthly instalments and posts it to the cash register.
' On load it takes the payment description from the receiving screen's grid and the amount from
' the card-value form. Choosing an instalment count divides that amount and sets a due date.
' Confirming hides the form and adds instalment value times count to the stored total for that
' description. It then updates the received total on the receiving screen and the cashier label.
' The per-instalment value travels from the selection handler to the posting routine through
' OrdemCombo, and the posting routine also reads the combo's text.
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.OleDb


Public Class CartãoCrédito
    Public Sub CartãoCrédito_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        TxtCartão.Enabled = False
        ' The first cell of the grid's current row names the payment method; PagtoComCTCParcelado
        ' uses the same cell to find and update the matching formapagto row.
        TxtCartão.Text = TelaRecebimento.DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value
        txt1x.Text = frmTelaValorCartao.txtValorCCredito.Text
        ' The Date is converted to text by an implicit conversion, so its format follows the
        ' current culture.
        txtdata1x.Text = Date.Today.AddMonths(1)
        ' The fields start with the full amount in one instalment due in one month; the first
        ' item is selected once the list is filled.
        Cmbvezes.Text = "01x"
        Cmbvezes.Items.Add("01x")
        Cmbvezes.Items.Add("02x")
        Cmbvezes.Items.Add("03x")
        Cmbvezes.Items.Add("04x")
        Cmbvezes.Items.Add("05x")
        Cmbvezes.Items.Add("06x")
        Cmbvezes.Items.Add("07x")
        Cmbvezes.Items.Add("08x")
        Cmbvezes.Items.Add("09x")
        Cmbvezes.Items.Add("10x")
        Cmbvezes.Items.Add("11x")
        Cmbvezes.Items.Add("12x")
        Cmbvezes.Items.Add("13x")
        Cmbvezes.Items.Add("14x")
        Cmbvezes.Items.Add("15x")
        ' Moving the selection from none to index 0 raises SelectedIndexChanged, which sets
        ' OrdemCombo and txt1x before the user can confirm.
        Cmbvezes.SelectedIndex = 0

    End Sub
    Public Sub Cmbvezes_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles Cmbvezes.SelectedIndexChanged
        ' All fifteen splits and dates are recomputed on every change, though only one is used.
        ' Dividing the amount text converts it to Double implicitly, so an empty or non-numeric
        ' amount raises an error here. Example: 300,00 gives 100 for 3x and 25 for 12x.
        Dim Valor1x As Double = frmTelaValorCartao.txtValorCCredito.Text / 1

        Dim data1x As Date = Date.Today.AddMonths(1)
        Dim Valor2x As Double = frmTelaValorCartao.txtValorCCredito.Text / 2

        Dim data2x As Date = Date.Today.AddMonths(2)
        Dim Valor3x As Double = frmTelaValorCartao.txtValorCCredito.Text / 3

        Dim data3x As Date = Date.Today.AddMonths(3)
        Dim Valor4x As Double = frmTelaValorCartao.txtValorCCredito.Text / 4

        Dim data4x As Date = Date.Today.AddMonths(4)
        Dim Valor5x As Double = frmTelaValorCartao.txtValorCCredito.Text / 5

        Dim data5x As Date = Date.Today.AddMonths(5)
        Dim Valor6x As Double = frmTelaValorCartao.txtValorCCredito.Text / 6

        Dim data6x As Date = Date.Today.AddMonths(6)


        Dim Valor7x As Double = frmTelaValorCartao.txtValorCCredito.Text / 7

        Dim data7x As Date = Date.Today.AddMonths(7)


        Dim Valor8x As Double = frmTelaValorCartao.txtValorCCredito.Text / 8

        Dim data8x As Date = Date.Today.AddMonths(8)


        Dim Valor9x As Double = frmTelaValorCartao.txtValorCCredito.Text / 9

        Dim data9x As Date = Date.Today.AddMonths(9)

        Dim Valor10x As Double = frmTelaValorCartao.txtValorCCredito.Text / 10

        Dim data10x As Date = Date.Today.AddMonths(10)


        Dim Valor11x As Double = frmTelaValorCartao.txtValorCCredito.Text / 11

        Dim data11x As Date = Date.Today.AddMonths(11)


        Dim Valor12x As Double = frmTelaValorCartao.txtValorCCredito.Text / 12

        Dim data12x As Date = Date.Today.AddMonths(12)

        Dim Valor13x As Double = frmTelaValorCartao.txtValorCCredito.Text / 13

        Dim data13x As Date = Date.Today.AddMonths(13)

        Dim Valor14x As Double = frmTelaValorCartao.txtValorCCredito.Text / 14

        Dim data14x As Date = Date.Today.AddMonths(14)

        Dim Valor15x As Double = frmTelaValorCartao.txtValorCCredito.Text / 15

        Dim data15x As Date = Date.Today.AddMonths(15)
        Dim Letra_chave As String

        'Pegando o valor do combo para verificar
        Letra_chave = Cmbvezes.SelectedItem.ToString

        ' Each case stores the instalment value in OrdemCombo and shows it with thousands
        ' separators and two decimals. It also sets the date to as many months ahead as
        ' instalments, so 03x shows today plus three months. Any text outside the fifteen cases
        ' leaves the previous values in place.
        Select Case Letra_chave

            Case "01x"
                OrdemCombo = Valor1x
                txt1x.Text = Format(Valor1x, "###,##0.00")
                txtdata1x.Text = data1x
                l1.Text = "01x"

            Case "02x"
                OrdemCombo = Valor2x
                txt1x.Text = Format(Valor2x, "###,##0.00")
                txtdata1x.Text = data2x
                l1.Text = "02x"

            Case "03x"
                OrdemCombo = Valor3x
                txt1x.Text = Format(Valor3x, "###,##0.00")
                txtdata1x.Text = data3x
                l1.Text = "03x"

            Case "04x"
                OrdemCombo = Valor4x
                txt1x.Text = Format(Valor4x, "###,##0.00")
                txtdata1x.Text = data4x
                l1.Text = "04x"

            Case "05x"
                OrdemCombo = Valor5x
                txt1x.Text = Format(Valor5x, "###,##0.00")
                txtdata1x.Text = data5x
                l1.Text = "05x"

            Case "06x"
                OrdemCombo = Valor6x
                txt1x.Text = Format(Valor6x, "###,##0.00")
                txtdata1x.Text = data6x
                l1.Text = "06x"

            Case "07x"
                OrdemCombo = Valor7x
                txt1x.Text = Format(Valor7x, "###,##0.00")
                txtdata1x.Text = data7x
                l1.Text = "07x"

            Case "08x"
                OrdemCombo = Valor8x
                txt1x.Text = Format(Valor8x, "###,##0.00")
                txtdata1x.Text = data8x
                l1.Text = "08x"

            Case "09x"
                OrdemCombo = Valor9x
                txt1x.Text = Format(Valor9x, "###,##0.00")
                txtdata1x.Text = data9x
                l1.Text = "09x"

            Case "10x"
                OrdemCombo = Valor10x
                txt1x.Text = Format(Valor10x, "###,##0.00")
                txtdata1x.Text = data10x
                l1.Text = "10x"

            Case "11x"
                OrdemCombo = Valor11x
                txt1x.Text = Format(Valor11x, "###,##0.00")
                txtdata1x.Text = data11x
                l1.Text = "11x"

            Case "12x"
                OrdemCombo = Valor12x
                txt1x.Text = Format(Valor12x, "###,##0.00")
                txtdata1x.Text = data12x
                l1.Text = "12x"

            Case "13x"
                OrdemCombo = Valor13x
                txt1x.Text = Format(Valor13x, "###,##0.00")
                txtdata1x.Text = data13x
                l1.Text = "13x"
            Case "14x"
                OrdemCombo = Valor14x
                txt1x.Text = Format(Valor14x, "###,##0.00")
                txtdata1x.Text = data14x
                l1.Text = "14x"
            Case "15x"
                OrdemCombo = Valor15x
                txt1x.Text = Format(Valor15x, "###,##0.00")
                txtdata1x.Text = data15x
                l1.Text = "15x"
        End Select

    End Sub

    Private Sub BtnSairCartão_Click(sender As Object, e As EventArgs) Handles BtnSairCartão.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' The order matters because PagtoComCTCParcelado reads Cmbvezes.Text and the card-value form's
    ''' text box. Both must still hold their values when posting runs, so the items are cleared and
    ''' that form is closed only afterwards.
    ''' </summary>
    Private Sub BtnConfirmaCartão_Click(sender As Object, e As EventArgs) Handles BtnConfirmaCartão.Click
        '=========MÓDULO DO CARTÃO DE CRÉDITO======
        '==========================================
        'CARTÃO 1x A 15x
        '==========================================

        frmTelaValorCartao.txtValorCCredito.Text = txt1x.Text
        Me.Visible = False

        '==========================================
        'Procedimento para pagamento com Cartão.
        PagtoComCTCParcelado()
        '==========================================

        '==========================================
        'Limpando o combobox após pagar o pagamento.
        Cmbvezes.Items.Clear()
        '==========================================

        AddPagto1xCTC = 1
        ' By this point PagtoComCTCParcelado has already emptied this form's amount box.
        frmTelaValorCartao.Close()
        '==========================================

    End Sub
    ''' <summary>
    ''' Reads the current total for the selected payment description and adds the full card amount
    ''' to it. The amount is rebuilt as OrdemCombo times the first two characters of the combo text,
    ''' for example 100 × "03" = 300. The routine then writes the new total back and pushes the same
    ''' amount into the receiving screen's received box and the cashier label.
    ''' </summary>
    Public Sub PagtoComCTCParcelado()

        Conexao = New OleDbConnection(ConnectionString)

        Sql = "select valor from formapagto where descriçãopagto = ?"


        cmd = New OleDbCommand(Sql, Conexao)
        ' OleDb binds parameters by position, not by name, so the values must be added in the same
        ' order as the ? marks.
        cmd.Parameters.AddWithValue("@descricao", Convert.ToString(TelaRecebimento.DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value))

        cmd.Connection.Open()

        ' With CloseConnection, closing the reader also closes the connection. The Finally below
        ' closes the reader even if the update fails.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try

        ' When no row matches the description, nothing is written to the database, but the
        ' on-screen totals below are still increased.
        If MyDR.Read = True Then

            ' Example: with a stored valor of 50, OrdemCombo of 100 and combo text "03x", the new
            ' total is 50 + 100 × 3 = 350.
            Dim PagtoCartãoCredito As Double
            Dim ValorPagto As String

            'Atribuindo o valor do DataReader (cartão de crédito)
            PagtoCartãoCredito = MyDR("valor")
            'Somando os valores do Cartões
            PagtoCartãoCredito = PagtoCartãoCredito + CDec(OrdemCombo * Mid(Cmbvezes.Text, 1, 2))


            'O SQL SERVER e ACCESS tem palavras não compativeis ao usarmos valores do tipo Currency na instrução do Update,
            'não vai atribuir a virgula, apenas .
            If TipoBcoDados = "SQL" Then
                ' Both branches use the same statement. They differ only in the text sent: this
                ' branch replaces "." with ",", while the other uses CStr, which follows the
                ' current culture.
                Sql = "update formapagto set valor = ? where descriçãopagto = ?"
                ValorPagto = Replace(PagtoCartãoCredito, ".", ",")

            Else
                Sql = "update formapagto set valor = ? where descriçãopagto = ?"
                ValorPagto = CStr(PagtoCartãoCredito)

            End If


            ' ValorPagto already holds the text to write, so zeroing the Double does not change
            ' what is stored.
            PagtoCartãoCredito = 0

            cmd = New OleDbCommand(Sql, Conexao)
            cmd.CommandText = Sql
            ' Parameters are added in the order of the ? marks: the new value first, then the
            ' description.
            cmd.Parameters.AddWithValue("@valor", ValorPagto)
            cmd.Parameters.AddWithValue("@descricao", Convert.ToString(TelaRecebimento.DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value))

            cmd.ExecuteNonQuery()
            Conexao.Close()

        End If
        Finally
            MyDR.Close()
        End Try
        'Atualiza o Grid de recebimento de pagamento ao Receber.
        TelaRecebimento.GridPagamento()

        'Colocando o votorvalorfixo num variavel global (Dinheiro)
        'O Valor é fixo para ele sempre pegar o valor  principal

        ValortextboxTotalFixo = TelaRecebimento.txtValorTotalFixo.Text
        ' An empty received box counts as zero, so the sum below starts from nothing on the first
        ' payment.
        If TelaRecebimento.txtRecebido.Text = "" Then
            ValortextboxRecebimento = 0
        Else
            ValortextboxRecebimento = TelaRecebimento.txtRecebido.Text
        End If

        '===============================================================
        'Trazendo para o TextBox Recebido
        TelaRecebimento.txtRecebido.Text = Format(ValortextboxRecebimento + CDec(OrdemCombo * Mid(Cmbvezes.Text, 1, 2)), "###,##0.00")
        '===============================================================

        '===================================================================
        'ADICIONANDO O VALOR DO CARTÃO DE CRÉDITO PARCELADO AO LABEL DO Caixa
        '===================================================================
        Caixa.Labelrecebimento.Text = Format(ValortextboxRecebimento + CDec(OrdemCombo * Mid(Cmbvezes.Text, 1, 2)), "###,##0.00")


        ' The newly formatted received text is compared with the saved fixed total. When they
        ' match, the payment is complete and both displays turn green.
        If TelaRecebimento.txtRecebido.Text = ValortextboxTotalFixo Then
            TelaRecebimento.txtRecebido.ForeColor = Color.Green


            '===================================================================
            'ADICIONANDO O VALOR DO CARTÃO À COR DO LABEL DO Caixa
            '===================================================================
            TelaRecebimento.LabelTituloRecebido.ForeColor = Color.Green
            Caixa.Labelrecebimento.ForeColor = Color.Green


            ' Confirmation is enabled and focused only when the received amount equals the fixed
            ' total; any other amount leaves it disabled.
            TelaRecebimento.cmdConfirmarPagamento.Enabled = True
            TelaRecebimento.cmdConfirmarPagamento.Focus()
        Else

            TelaRecebimento.cmdConfirmarPagamento.Enabled = False
        End If

        ' The card amount is cleared after posting, so the value just posted is not left in the
        ' card-value form's box.
        frmTelaValorCartao.txtValorCCredito.Text = ""


    End Sub

    ''' <summary>
    ''' Each of the three KeyPress handlers passes the typed character's code to Sonada and sets
    ''' Handled when it returns 0. That discards the key before it reaches the text box.
    ''' </summary>
    Private Sub txt1x_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt1x.KeyPress
        If Sonada(Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

    Private Sub txtdata1x_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtdata1x.KeyPress
        If Sonada(Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCartão_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCartão.KeyPress
        ' TxtCartão is disabled in Load, so this filter applies only if that box is enabled again.
        If Sonada(Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub
End Class
