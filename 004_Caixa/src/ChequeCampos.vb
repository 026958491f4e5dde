' Part of the cheque form, whose rows of controls, up to 15, are named by field prefix plus row
' number. Campo finds a control from that pair, and both the Enter-key navigation and InibirPrazos
' depend on it, so renaming a control breaks them. The key handler parses the sender's name into
' prefix and row, moves focus along the row, and from the observation field starts the next row
' prefilled from the current one.
Partial Public Class Cheque

   ''' <summary>
   ''' Enter in cheques 1 to 12 moves as in cheques 12 to 14: bank, number, agency, account, date, observation; from
   ''' the observation to the next cheque, copying bank, agency and account, and the number plus one.
   ''' </summary>
   Private Sub Cheque_Campo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) _
      Handles TxtBanco1.KeyDown, TxtNumCh1.KeyDown, TxtAgência1.KeyDown, TxtCCorrente1.KeyDown, TxtDataCh1.KeyDown, _
              TxtChObs1.KeyDown, TxtBanco2.KeyDown, TxtNumCh2.KeyDown, TxtAgência2.KeyDown, TxtCCorrente2.KeyDown, _
              TxtDataCh2.KeyDown, TxtChObs2.KeyDown, TxtBanco3.KeyDown, TxtNumCh3.KeyDown, TxtAgência3.KeyDown, _
              TxtCCorrente3.KeyDown, TxtDataCh3.KeyDown, TxtChObs3.KeyDown, TxtBanco4.KeyDown, TxtNumCh4.KeyDown, _
              TxtAgência4.KeyDown, TxtCCorrente4.KeyDown, TxtDataCh4.KeyDown, TxtChObs4.KeyDown, TxtBanco5.KeyDown, _
              TxtNumCh5.KeyDown, TxtAgência5.KeyDown, TxtCCorrente5.KeyDown, TxtDataCh5.KeyDown, TxtChObs5.KeyDown, _
              TxtBanco6.KeyDown, TxtNumCh6.KeyDown, TxtAgência6.KeyDown, TxtCCorrente6.KeyDown, TxtDataCh6.KeyDown, _
              TxtChObs6.KeyDown, TxtBanco7.KeyDown, TxtNumCh7.KeyDown, TxtAgência7.KeyDown, TxtCCorrente7.KeyDown, _
              TxtDataCh7.KeyDown, TxtChObs7.KeyDown, TxtBanco8.KeyDown, TxtNumCh8.KeyDown, TxtAgência8.KeyDown, _
              TxtCCorrente8.KeyDown, TxtDataCh8.KeyDown, TxtChObs8.KeyDown, TxtBanco9.KeyDown, TxtNumCh9.KeyDown, _
              TxtAgência9.KeyDown, TxtCCorrente9.KeyDown, TxtDataCh9.KeyDown, TxtChObs9.KeyDown, TxtBanco10.KeyDown, _
              TxtNumCh10.KeyDown, TxtAgência10.KeyDown, TxtCCorrente10.KeyDown, TxtDataCh10.KeyDown, _
              TxtChObs10.KeyDown, TxtBanco11.KeyDown, TxtNumCh11.KeyDown, TxtAgência11.KeyDown, _
              TxtCCorrente11.KeyDown, TxtDataCh11.KeyDown, TxtChObs11.KeyDown, TxtBanco12.KeyDown, _
              TxtNumCh12.KeyDown, TxtAgência12.KeyDown, TxtCCorrente12.KeyDown, TxtDataCh12.KeyDown
      ' Other keys keep their normal behavior.
      If e.KeyCode <> Keys.Enter Then Exit Sub
      Dim nome As String = CType(sender, Control).Name
      ' Digits are trimmed off the end: 'TxtAgência12' gives tipo 'TxtAgência' and n 12.
      Dim tipo As String = nome.TrimEnd("0123456789".ToCharArray())
      Dim n As Integer = CInt(nome.Substring(tipo.Length))
      Select Case tipo
         Case "TxtBanco" : Campo("TxtNumCh", n).Focus()
         Case "TxtNumCh" : Campo("TxtAgência", n).Focus()
         Case "TxtAgência" : Campo("TxtCCorrente", n).Focus()
         Case "TxtCCorrente" : Campo("TxtDataCh", n).Focus()
         Case "TxtDataCh" : Campo("TxtChObs", n).Focus()
         Case "TxtChObs"
            ' Observation 12 is not wired to this handler, so the next row reached here is at most
            ' 12.
            Campo("TxtBanco", n + 1).Focus()
            Campo("TxtBanco", n + 1).Text = Campo("TxtBanco", n).Text
            ' The text is converted to a number before adding: '0457' becomes '458', and
            ' non-numeric text raises InvalidCastException.
            Campo("TxtNumCh", n + 1).Text = Campo("TxtNumCh", n).Text + 1
            Campo("TxtAgência", n + 1).Text = Campo("TxtAgência", n).Text
            Campo("TxtCCorrente", n + 1).Text = Campo("TxtCCorrente", n).Text
      End Select
   End Sub

   ''' <summary>Hides cheques N to 15, as InibirPrazo1 to 7 do.</summary>
   Public Sub InibirPrazo8()
      ' Each wrapper passes its own number as the first row to hide.
      InibirPrazos(8)
   End Sub
   Public Sub InibirPrazo9()
      InibirPrazos(9)
   End Sub
   Public Sub InibirPrazo10()
      InibirPrazos(10)
   End Sub
   Public Sub InibirPrazo11()
      InibirPrazos(11)
   End Sub
   Public Sub InibirPrazo12()
      InibirPrazos(12)
   End Sub
   Public Sub InibirPrazo13()
      InibirPrazos(13)
   End Sub
   Public Sub InibirPrazo14()
      InibirPrazos(14)
   End Sub
   Public Sub InibirPrazo15()
      InibirPrazos(15)
   End Sub

   Private Sub InibirPrazos(ByVal primeiro As Integer)
      For n As Integer = primeiro To 15
         ' The value field and the row's Lbl label are hidden as well.
         For Each nome As String In New String() {"TxtBanco", "TxtNumCh", "TxtAgência", "TxtCCorrente", "TxtDataCh", "TxtValorCh", "TxtChObs", "Lbl"}
            Campo(nome, n).Visible = False
         Next
      Next
   End Sub

   Friend Function Campo(ByVal nome As String, ByVal n As Integer) As Control
      ' Searches nested containers too and takes the first match; a missing name makes the index
      ' throw IndexOutOfRangeException.
      Return Me.Controls.Find(nome & n, True)(0)
   End Function

End Class
