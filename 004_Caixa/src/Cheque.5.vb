' Handles keyboard entry and confirmation on the cheque payment form. Pressing Enter moves focus
' along the bank, number, agency, account, date and observation boxes of a row. Leaving the
' observation box of rows 12 to 14 pre-fills the next row with the same bank, agency and account
' and the next cheque number. Confirming adds TxtChValor to the formapagto total for the payment
' selected in TelaRecebimento, then updates that screen's received amount and colour and enables
' its confirm button. This relies on shared state such as Condição, ObsChx, ObsCheque,
' AddPagto1xCHE and the connection fields.
Imports System.Data.OleDb
Partial Public Class Cheque
    Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Enter in row 12's observation box starts row 13. Focus moves to its bank box, and bank,
   ''' agency and account are copied from row 12 so that repeated cheques of one account need only a
   ''' new date.
   ''' </summary>
   Private Sub txtchobs12_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtChObs12.KeyDown
      If e.KeyCode = Keys.Enter Then
         TxtBanco13.Focus()
         TxtBanco13.Text = TxtBanco12.Text
         ' Visual Basic turns the text into a number and adds one, so "4510" gives "4511" and
         ' "000450" gives "451" because leading zeros are lost. Row 12's number must hold numeric
         ' text for this conversion to succeed.
         TxtNumCh13.Text = TxtNumCh12.Text + 1
         TxtAgência13.Text = TxtAgência12.Text
         TxtCCorrente13.Text = TxtCCorrente12.Text
      End If
   End Sub
   ''' <summary>
   ''' Enter moves along row 13 in the order bank, number, agency, account, date, observation. The
   ''' value box TxtValorCh13 is not in this chain.
   ''' </summary>
   Private Sub TxtBanco13_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtBanco13.KeyDown
      If e.KeyCode = Keys.Enter Then
         TxtNumCh13.Focus()
      End If
   End Sub
   Private Sub TxtNumch13_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtNumCh13.KeyDown
      If e.KeyCode = Keys.Enter Then
         TxtAgência13.Focus()
      End If
   End Sub
   Private Sub TxtAgência13_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtAgência13.KeyDown
      If e.KeyCode = Keys.Enter Then
         TxtCCorrente13.Focus()
      End If
   End Sub
   Private Sub TxtCCorrente13_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtCCorrente13.KeyDown
      If e.KeyCode = Keys.Enter Then
         TxtDataCh13.Focus()
      End If
   End Sub
   Private Sub TxtDataCh13_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtDataCh13.KeyDown
      If e.KeyCode = Keys.Enter Then
         TxtChObs13.Focus()
      End If
   End Sub
   ''' <summary>
   ''' This does the same as the row 12 handler, one row down. Row 14 gets row 13's bank, agency and
   ''' account and row 13's number plus one.
   ''' </summary>
   Private Sub txtchobs13_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtChObs13.KeyDown
      If e.KeyCode = Keys.Enter Then
         TxtBanco14.Focus()
         TxtBanco14.Text = TxtBanco13.Text
         TxtNumCh14.Text = TxtNumCh13.Text + 1
         TxtAgência14.Text = TxtAgência13.Text
         TxtCCorrente14.Text = TxtCCorrente13.Text
      End If
   End Sub

   ''' <summary>
   ''' This is the Enter chain for row 14, in the same field order as row 13 and also skipping the
   ''' value box.
   ''' </summary>
   Private Sub TxtBanco14_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtBanco14.KeyDown
      If e.KeyCode = Keys.Enter Then
         TxtNumCh14.Focus()
      End If
   End Sub
   Private Sub TxtNumch14_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtNumCh14.KeyDown
      If e.KeyCode = Keys.Enter Then
         TxtAgência14.Focus()
      End If
   End Sub
   Private Sub TxtAgência14_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtAgência14.KeyDown
      If e.KeyCode = Keys.Enter Then
         TxtCCorrente14.Focus()
      End If
   End Sub
   Private Sub TxtCCorrente14_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtCCorrente14.KeyDown
      If e.KeyCode = Keys.Enter Then
         TxtDataCh14.Focus()
      End If
   End Sub
   Private Sub TxtDataCh14_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtDataCh14.KeyDown
      If e.KeyCode = Keys.Enter Then
         TxtChObs14.Focus()
      End If
   End Sub


   ''' <summary>
   ''' The last carry-over handled here. Row 15 takes row 14's bank, agency and account, and its
   ''' cheque number is row 14's number plus one.
   ''' </summary>
   Private Sub txtchobs14_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtChObs14.KeyDown
      If e.KeyCode = Keys.Enter Then
         TxtBanco15.Focus()
         TxtBanco15.Text = TxtBanco14.Text
         TxtNumCh15.Text = TxtNumCh14.Text + 1
         TxtAgência15.Text = TxtAgência14.Text
         TxtCCorrente15.Text = TxtCCorrente14.Text
      End If
   End Sub
   ''' <summary>
   ''' Confirming records the cheque payment. It stops with a message if Condição is empty or any of
   ''' row 1's bank, number, agency or account is blank.
   ''' </summary>
   Private Sub BtnChConfirma_Click(sender As System.Object, e As System.EventArgs) Handles BtnChConfirma.Click
      If (Condição = "") Then
         MsgBox("Atenção! Favor Preencher os dados do Cheque.", vbInformation)
         Exit Sub
      End If
      ' Only row 1 is checked. Other rows may be blank and the payment is still recorded.
      If TxtBanco1.Text = "" Or TxtNumCh1.Text = "" Or TxtAgência1.Text = "" Or TxtCCorrente1.Text = "" Then
         MsgBox("Atenção! Favor Preencher os dados do Cheque.", vbInformation)
         Exit Sub
      Else
         ' The form is closed first (a hidden dialog leaves the value box disabled) and AddPagto1xCHE
         ' is set only after the stored total and the receipt screens have been updated.
         Close()
         Call PagtoComCHEParcelado()
         AddPagto1xCHE = 1
         ' The value-entry screen is closed last, after AddPagto1xCHE has been set.
         frmTelaValorCheque.Close()
      End If
   End Sub

   ''' <summary>
   ''' The cheque amount in TxtChValor is added to the stored total of the payment type named in the
   ''' current row of TelaRecebimento's grid. Then the receipt screen and the Caixa label are
   ''' refreshed from the new received amount. The grid must have a current row, because its first
   ''' cell is the lookup key for both the read and the update.
   ''' </summary>
   Public Sub PagtoComCHEParcelado()
      Conexao = New OleDbConnection(ConnectionString)
      Sql = "select valor from formapagto where descriçãopagto = ?"
      cmd = New OleDbCommand(Sql, Conexao)
      ' Prefixing "" turns the cell value into a string, so a Nothing cell becomes an empty key
      ' instead of a missing parameter.
      cmd.Parameters.AddWithValue("?", "" & TelaRecebimento.DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value)
      cmd.Connection.Open()
      ' With CloseConnection, closing MyDR also closes Conexao. That is why the connection has to
      ' be opened again before the update runs.
      MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
      If MyDR.Read() Then
         Dim ValorAtual As Double = CDbl(MyDR("valor"))
         MyDR.Close()
         ' For example, a stored valor of 100 and a TxtChValor of "50.5" give 150.5, parsed in the
         ' current culture.
         ValorAtual += CDec(TxtChValor.Text)
         Sql = "update formapagto set valor = ? where descriçãopagto = ?"
         ' The new total is sent as text from CStr, so it is written with the current culture's
         ' decimal separator.
         Dim NovoValor As String = CStr(ValorAtual)
         ValorAtual = 0
         cmd = New OleDbCommand(Sql, Conexao)
         cmd.CommandText = Sql
         cmd.Parameters.AddWithValue("?", NovoValor)
         cmd.Parameters.AddWithValue("?", "" & TelaRecebimento.DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value)
         ' The reader was closed at the step above, and with it the connection, so the connection
         ' must be opened again here.
         Conexao.Open()
         cmd.ExecuteNonQuery()
         Conexao.Close()
      End If
      ' When no formapagto row matches, no update runs. This close is then what releases the
      ' connection through CloseConnection. The screen updates below run in both cases.
      MyDR.Close()
      ' The grid refresh is called only after the database write has finished.
      TelaRecebimento.GridPagamento()
      ValortextboxTotalFixo = CDbl(TelaRecebimento.txtValorTotalFixo.Text)
      ' An empty received box counts as zero, so the first cheque of a sale starts from 0.
      If TelaRecebimento.txtRecebido.Text = "" Then
         ValortextboxRecebimento = 0
      Else
         ValortextboxRecebimento = CDbl(TelaRecebimento.txtRecebido.Text)
      End If
      ' For example, a received amount of 100 and a cheque of 200 show "300.00", with the current
      ' culture's separators. The same figure goes to the Caixa label.
      TelaRecebimento.txtRecebido.Text = Format(ValortextboxRecebimento + CDec(TxtChValor.Text), "###,##0.00")
      My.Forms.Caixa.Labelrecebimento.Text = Format(ValortextboxRecebimento + CDec(TxtChValor.Text), "###,##0.00")
      ' The formatted text is parsed back and compared for exact equality with the fixed total.
      ' With a total of 300, a received amount of 300 turns the boxes green and enables
      ' confirmation. Both 250 and 350 leave the button disabled.
      If CDbl(TelaRecebimento.txtRecebido.Text) = ValortextboxTotalFixo Then
         TelaRecebimento.txtRecebido.ForeColor = Color.Green
         TelaRecebimento.LabelTituloRecebido.ForeColor = Color.Green
         My.Forms.Caixa.Labelrecebimento.ForeColor = Color.Green
         TelaRecebimento.cmdConfirmarPagamento.Enabled = True
         TelaRecebimento.cmdConfirmarPagamento.Focus()
      Else
         TelaRecebimento.cmdConfirmarPagamento.Enabled = False
      End If
      ' The credit card value box is also emptied whenever a cheque is recorded.
      frmTelaValorCartao.txtValorCCredito.Text = ""
   End Sub

   ''' <summary>
   ''' ObsCheque is set to the observation text of the row chosen by ObsChx, from 1 to 15. Any other
   ''' ObsChx value leaves ObsCheque empty. ObsChx must be set before this is called.
   ''' </summary>
   Public Sub ObsChparcelas()
      ObsCheque = ""
      If ObsChx = 1 Then
         ObsCheque = TxtChObs1.Text
      ElseIf ObsChx = 2 Then
         ObsCheque = TxtChObs2.Text
      ElseIf ObsChx = 3 Then
         ObsCheque = TxtChObs3.Text
      ElseIf ObsChx = 4 Then
         ObsCheque = TxtChObs4.Text
      ElseIf ObsChx = 5 Then
         ObsCheque = TxtChObs5.Text
      ElseIf ObsChx = 6 Then
         ObsCheque = TxtChObs6.Text
      ElseIf ObsChx = 7 Then
         ObsCheque = TxtChObs7.Text
      ElseIf ObsChx = 8 Then
         ObsCheque = TxtChObs8.Text
      ElseIf ObsChx = 9 Then
         ObsCheque = TxtChObs9.Text
      ElseIf ObsChx = 10 Then
         ObsCheque = TxtChObs10.Text
      ElseIf ObsChx = 11 Then
         ObsCheque = TxtChObs11.Text
      ElseIf ObsChx = 12 Then
         ObsCheque = TxtChObs12.Text
      ElseIf ObsChx = 13 Then
         ObsCheque = TxtChObs13.Text
      ElseIf ObsChx = 14 Then
         ObsCheque = TxtChObs14.Text
      ElseIf ObsChx = 15 Then
         ObsCheque = TxtChObs15.Text
      End If
   End Sub

   ''' <summary>
   ''' Empties every cheque field, so none is left to record, and also removes the items of
   ''' CmbCondições, so the list must be filled again before the screen is used next. TxtChValor is
   ''' left as it is.
   ''' </summary>
   Public Sub LimparCheque()
      ' The shared VezesParcelasCheque counter is also reset to zero along with the fields.
      VezesParcelasCheque = 0
      CmbCondições.Text = ""
      CmbCondições.Items.Clear()
      TxtTotalCh.Text = ""
      TxtBanco1.Text = ""
      TxtNumCh1.Text = ""
      TxtAgência1.Text = ""
      TxtCCorrente1.Text = ""
      TxtDataCh1.Text = ""
      TxtValorCh1.Text = ""
      TxtChObs1.Text = ""
      TxtBanco2.Text = ""
      TxtNumCh2.Text = ""
      TxtAgência2.Text = ""
      TxtCCorrente2.Text = ""
      TxtDataCh2.Text = ""
      TxtValorCh2.Text = ""
      TxtChObs2.Text = ""
      TxtBanco3.Text = ""
      TxtNumCh3.Text = ""
      TxtAgência3.Text = ""
      TxtCCorrente3.Text = ""
      TxtDataCh3.Text = ""
      TxtValorCh3.Text = ""
      TxtChObs3.Text = ""
      TxtBanco4.Text = ""
      TxtNumCh4.Text = ""
      TxtAgência4.Text = ""
      TxtCCorrente4.Text = ""
      TxtDataCh4.Text = ""
      TxtValorCh4.Text = ""
      TxtChObs4.Text = ""
      TxtBanco5.Text = ""
      TxtNumCh5.Text = ""
      TxtAgência5.Text = ""
      TxtCCorrente5.Text = ""
      TxtDataCh5.Text = ""
      TxtValorCh5.Text = ""
      TxtChObs5.Text = ""
      TxtBanco6.Text = ""
      TxtNumCh6.Text = ""
      TxtAgência6.Text = ""
      TxtCCorrente6.Text = ""
      TxtDataCh6.Text = ""
      TxtValorCh6.Text = ""
      TxtChObs6.Text = ""
      TxtBanco7.Text = ""
      TxtNumCh7.Text = ""
      TxtAgência7.Text = ""
      TxtCCorrente7.Text = ""
      TxtDataCh7.Text = ""
      TxtValorCh7.Text = ""
      TxtChObs7.Text = ""
      TxtBanco8.Text = ""
      TxtNumCh8.Text = ""
      TxtAgência8.Text = ""
      TxtCCorrente8.Text = ""
      TxtDataCh8.Text = ""
      TxtValorCh8.Text = ""
      TxtChObs8.Text = ""
      TxtBanco9.Text = ""
      TxtNumCh9.Text = ""
      TxtAgência9.Text = ""
      TxtCCorrente9.Text = ""
      TxtDataCh9.Text = ""
      TxtValorCh9.Text = ""
      TxtChObs9.Text = ""
      TxtBanco10.Text = ""
      TxtNumCh10.Text = ""
      TxtAgência10.Text = ""
      TxtCCorrente10.Text = ""
      TxtDataCh10.Text = ""
      TxtValorCh10.Text = ""
      TxtChObs10.Text = ""
      TxtBanco11.Text = ""
      TxtNumCh11.Text = ""
      TxtAgência11.Text = ""
      TxtCCorrente11.Text = ""
      TxtDataCh11.Text = ""
      TxtValorCh11.Text = ""
      TxtChObs11.Text = ""
      TxtBanco12.Text = ""
      TxtNumCh12.Text = ""
      TxtAgência12.Text = ""
      TxtCCorrente12.Text = ""
      TxtDataCh12.Text = ""
      TxtValorCh12.Text = ""
      TxtChObs12.Text = ""
      TxtBanco13.Text = ""
      TxtNumCh13.Text = ""
      TxtAgência13.Text = ""
      TxtCCorrente13.Text = ""
      TxtDataCh13.Text = ""
      TxtValorCh13.Text = ""
      TxtChObs13.Text = ""
      TxtBanco14.Text = ""
      TxtNumCh14.Text = ""
      TxtAgência14.Text = ""
      TxtCCorrente14.Text = ""
      TxtDataCh14.Text = ""
      TxtValorCh14.Text = ""
      TxtChObs14.Text = ""
      TxtBanco15.Text = ""
      TxtNumCh15.Text = ""
      TxtAgência15.Text = ""
      TxtCCorrente15.Text = ""
      TxtDataCh15.Text = ""
      TxtValorCh15.Text = ""
      TxtChObs15.Text = ""
   End Sub

   ''' <summary>
   ''' Each date box drops a typed key when Sonada returns 0 for the key's character code. Setting
   ''' Handled keeps the character out of the box. All fifteen date boxes use this same test.
   ''' </summary>
   Private Sub TxtDataCh1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataCh1.KeyPress
      If Sonada(Asc(e.KeyChar)) = 0 Then
         e.Handled = True
      End If
   End Sub
   Private Sub TxtDataCh2_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataCh2.KeyPress
      If Sonada(Asc(e.KeyChar)) = 0 Then
         e.Handled = True
      End If
   End Sub
   Private Sub TxtDataCh3_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataCh3.KeyPress
      If Sonada(Asc(e.KeyChar)) = 0 Then
         e.Handled = True
      End If
   End Sub
   Private Sub TxtDataCh4_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataCh4.KeyPress
      If Sonada(Asc(e.KeyChar)) = 0 Then
         e.Handled = True
      End If
   End Sub
   Private Sub TxtDataCh5_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataCh5.KeyPress
      If Sonada(Asc(e.KeyChar)) = 0 Then
         e.Handled = True
      End If
   End Sub
   Private Sub TxtDataCh6_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataCh6.KeyPress
      If Sonada(Asc(e.KeyChar)) = 0 Then
         e.Handled = True
      End If
   End Sub
   Private Sub TxtDataCh7_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataCh7.KeyPress
      If Sonada(Asc(e.KeyChar)) = 0 Then
         e.Handled = True
      End If
   End Sub
   Private Sub TxtDataCh8_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataCh8.KeyPress
      If Sonada(Asc(e.KeyChar)) = 0 Then
         e.Handled = True
      End If
   End Sub
   Private Sub TxtDataCh9_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataCh9.KeyPress
      If Sonada(Asc(e.KeyChar)) = 0 Then
         e.Handled = True
      End If
   End Sub
   Private Sub TxtDataCh10_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataCh10.KeyPress
      If Sonada(Asc(e.KeyChar)) = 0 Then
         e.Handled = True
      End If
   End Sub
   Private Sub TxtDataCh11_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataCh11.KeyPress
      If Sonada(Asc(e.KeyChar)) = 0 Then
         e.Handled = True
      End If
   End Sub
   Private Sub TxtDataCh12_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataCh12.KeyPress
      If Sonada(Asc(e.KeyChar)) = 0 Then
         e.Handled = True
      End If
   End Sub
   Private Sub TxtDataCh13_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataCh13.KeyPress
      If Sonada(Asc(e.KeyChar)) = 0 Then
         e.Handled = True
      End If
   End Sub
   Private Sub TxtDataCh14_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataCh14.KeyPress
      If Sonada(Asc(e.KeyChar)) = 0 Then
         e.Handled = True
      End If
   End Sub
   Private Sub TxtDataCh15_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataCh15.KeyPress
      If Sonada(Asc(e.KeyChar)) = 0 Then
         e.Handled = True
      End If
   End Sub
End Class
