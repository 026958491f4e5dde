' When the user picks a payment condition, the cheque form looks that condition up in the
' Condições table and lays out one cheque row for each instalment term the condition defines. The
' row's prazo1 to prazo15 columns hold day offsets. The number of consecutive non-null terms
' starting at prazo1 sets how many cheques there are, and the total typed on frmTelaValorCheque is
' split evenly across them. Each filled row gets its share of the total and a due date of today
' plus its term, and VezesParcelasCheque ends at the number of rows filled. One data reader,
' opened with CommandBehavior.CloseConnection, is read once and closed in a Finally block, which
' also releases the connection.
Imports System.Data.OleDb

Partial Public Class Cheque
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every selection change, so the lookup and layout are redone each time. The chosen
    ''' text is stored in Condição first, and the check inside the Try compares against it.
    ''' </summary>
    Private Sub CmbCondições_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbCondições.SelectedIndexChanged
        Condição = CmbCondições.Text

        ' OleDb uses positional ? placeholders, so the description is sent as a parameter rather
        ' than pasted into the SQL text.
        Sql = "Select * from Condições where descrição=?"

        Conexao = New OleDbConnection(CaixaModulo.ConnectionString)
        cmd = New OleDbCommand(Sql, Conexao)
        ' OleDb binds parameters by their order, not by name. The "@descrição" name is ignored,
        ' and this single parameter fills the single ?.
        cmd.Parameters.AddWithValue("@descrição", CmbCondições.Text)
        cmd.Connection.Open()
        ' With CloseConnection, closing MyDrCheque also closes Conexao. No separate Close on the
        ' connection is needed here.
        MyDrCheque = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        ' The Finally runs on every way out of this block. That includes the Exit Sub calls in the
        ' row cascade and exceptions such as CDec failing on text that isn't a number, for example
        ' an empty value box.
        Try


        ' Only the first matching row is used. If no condition has this description, no field
        ' changes and the reader is simply closed.
        If MyDrCheque.Read = True Then
            ' A negative prazo1 skips everything below, so no cheque row is shown or filled for
            ' that condition.
            If CmbCondições.SelectedItem.ToString = Condição AndAlso MyDrCheque("prazo1") >= 0 Then
                ' The nested checks set ValorParcelado to the total divided by the count of
                ' consecutive non-null terms, stopping at the first null. For example, with prazo1
                ' to prazo4 set and prazo5 null, a total of 1000 gives 1000 / 4 = 250. A term set
                ' after a gap is never counted.
                ValorParcelado = CDec(frmTelaValorCheque.txtValorCheque.Text)
                If Not IsDBNull(MyDrCheque("prazo2")) Then
                    ValorParcelado = CDec(frmTelaValorCheque.txtValorCheque.Text) / 2
                    If Not IsDBNull(MyDrCheque("prazo3")) Then
                        ValorParcelado = CDec(frmTelaValorCheque.txtValorCheque.Text) / 3
                        If Not IsDBNull(MyDrCheque("prazo4")) Then
                            ValorParcelado = CDec(frmTelaValorCheque.txtValorCheque.Text) / 4
                            If Not IsDBNull(MyDrCheque("prazo5")) Then
                                ValorParcelado = CDec(frmTelaValorCheque.txtValorCheque.Text) / 5
                                If Not IsDBNull(MyDrCheque("prazo6")) Then
                                    ValorParcelado = CDec(frmTelaValorCheque.txtValorCheque.Text) / 6
                                    If Not IsDBNull(MyDrCheque("prazo7")) Then
                                        ValorParcelado = CDec(frmTelaValorCheque.txtValorCheque.Text) / 7
                                        If Not IsDBNull(MyDrCheque("prazo8")) Then
                                            ValorParcelado = CDec(frmTelaValorCheque.txtValorCheque.Text) / 8
                                            If Not IsDBNull(MyDrCheque("prazo9")) Then
                                                ValorParcelado = CDec(frmTelaValorCheque.txtValorCheque.Text) / 9
                                                If Not IsDBNull(MyDrCheque("prazo10")) Then
                                                    ValorParcelado = CDec(frmTelaValorCheque.txtValorCheque.Text) / 10
                                                    If Not IsDBNull(MyDrCheque("prazo11")) Then
                                                        ValorParcelado = CDec(frmTelaValorCheque.txtValorCheque.Text) / 11
                                                        If Not IsDBNull(MyDrCheque("prazo12")) Then
                                                            ValorParcelado = CDec(frmTelaValorCheque.txtValorCheque.Text) / 12
                                                            If Not IsDBNull(MyDrCheque("prazo13")) Then
                                                                ValorParcelado = CDec(frmTelaValorCheque.txtValorCheque.Text) / 13
                                                                If Not IsDBNull(MyDrCheque("prazo14")) Then
                                                                    ValorParcelado = CDec(frmTelaValorCheque.txtValorCheque.Text) / 14
                                                                    If Not IsDBNull(MyDrCheque("prazo15")) Then
                                                                        ValorParcelado = CDec(frmTelaValorCheque.txtValorCheque.Text) / 15
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' The total box shows the whole unsplit amount. The instalment counter is reset
                ' here so that it only reflects rows filled during this selection.
                TxtTotalCh.Text = CDec(frmTelaValorCheque.txtValorCheque.Text)
                VezesParcelasCheque = 0

                If MyDrCheque("prazo1") >= 0 Then
                    ' This handler only ever sets Visible to True. Making a row visible is the
                    ' only visibility change done in this method.
                    TxtBanco1.Visible = True
                    TxtNumCh1.Visible = True
                    TxtAgência1.Visible = True
                    TxtCCorrente1.Visible = True
                    TxtDataCh1.Visible = True
                    TxtValorCh1.Visible = True
                    TxtChObs1.Visible = True

                    Lbl1.Visible = True

                    ' Later rows show ValorParcelado, rounded to two places in the current
                    ' culture's format. The first row takes the rounding remainder, so with a total
                    ' of 100.00 over three cheques the rows show 33.34, 33.33 and 33.33.
                    Dim nParcelas As Integer = 1
                    ' This loop counts terms the same way the nested checks above do: it starts at
                    ' prazo1, stops at the first null column and is capped at 15. That keeps
                    ' nParcelas equal to the divisor used for ValorParcelado.
                    Do While nParcelas < 15 AndAlso Not IsDBNull(MyDrCheque("prazo" & (nParcelas + 1)))
                        nParcelas += 1
                    Loop
                    ' Worked example: a total of 100.00 over six cheques gives ValorParcelado
                    ' 16.666…, rounded to 16.67. Five later rows then account for 83.35, so the
                    ' first row shows 100.00 − 83.35 = 16.65. With a single term, nParcelas − 1 is
                    ' 0 and the first row gets the full total.
                    TxtValorCh1.Text = Format(CDec(frmTelaValorCheque.txtValorCheque.Text) - Math.Round(ValorParcelado, 2, MidpointRounding.AwayFromZero) * (nParcelas - 1), "###,##0.00")
                    ' The prazo value is treated as a number of days from today. The resulting
                    ' date is converted to text in the current culture's date format.
                    TxtDataCh1.Text = Today.AddDays(MyDrCheque("prazo1"))

                    VezesParcelasCheque = 1

                    ' InibirPrazo1 is called whenever the first row is filled. When the condition
                    ' has only one term, InibirPrazo2 is also called just after it, in the prazo2
                    ' branch below.
                    Call InibirPrazo1()

                End If
                ' Rows 2 to 15 follow one pattern. If term K is set, the row's seven fields and
                ' its label are shown, and the row gets ValorParcelado and today plus term K.
                ' Otherwise InibirPrazoK is called and the handler leaves, so no later term is
                ' ever looked at.
                If Not IsDBNull(MyDrCheque("prazo2")) Then
                    TxtBanco2.Visible = True
                    TxtNumCh2.Visible = True
                    TxtAgência2.Visible = True
                    TxtCCorrente2.Visible = True
                    TxtDataCh2.Visible = True
                    TxtValorCh2.Visible = True
                    TxtChObs2.Visible = True

                    Lbl2.Visible = True

                    TxtValorCh2.Text = Format(ValorParcelado, "###,##0.00")

                    TxtDataCh2.Text = Today.AddDays(MyDrCheque("prazo2"))

                    ' After each filled row, VezesParcelasCheque equals that row's number. It
                    ' therefore ends equal to the count of filled rows, which is the same count
                    ' used as the divisor.
                    VezesParcelasCheque = 2
                Else
                    Call InibirPrazo2()
                    ' Leaving here still runs the Finally block, so the reader and its connection
                    ' are closed even on this early return.
                    Exit Sub
                End If

                If Not IsDBNull(MyDrCheque("prazo3")) Then
                    TxtBanco3.Visible = True
                    TxtNumCh3.Visible = True
                    TxtAgência3.Visible = True
                    TxtCCorrente3.Visible = True
                    TxtDataCh3.Visible = True
                    TxtValorCh3.Visible = True
                    TxtChObs3.Visible = True

                    Lbl3.Visible = True

                    TxtValorCh3.Text = Format(ValorParcelado, "###,##0.00")

                    TxtDataCh3.Text = Today.AddDays(MyDrCheque("prazo3"))

                    VezesParcelasCheque = 3
                Else
                    Call InibirPrazo3()
                    Exit Sub
                End If

                ' With two or three terms the handler has already returned above, so this block is
                ' reached only when terms 2 and 3 are both set.
                If Not IsDBNull(MyDrCheque("prazo4")) Then
                    TxtBanco4.Visible = True
                    TxtNumCh4.Visible = True
                    TxtAgência4.Visible = True
                    TxtCCorrente4.Visible = True
                    TxtDataCh4.Visible = True
                    TxtValorCh4.Visible = True
                    TxtChObs4.Visible = True

                    Lbl4.Visible = True

                    TxtValorCh4.Text = Format(ValorParcelado, "###,##0.00")

                    TxtDataCh4.Text = Today.AddDays(MyDrCheque("prazo4"))

                    VezesParcelasCheque = 4
                Else
                    Call InibirPrazo4()
                    Exit Sub
                End If

                If Not IsDBNull(MyDrCheque("prazo5")) Then
                    TxtBanco5.Visible = True
                    TxtNumCh5.Visible = True
                    TxtAgência5.Visible = True
                    TxtCCorrente5.Visible = True
                    TxtDataCh5.Visible = True
                    TxtValorCh5.Visible = True
                    TxtChObs5.Visible = True

                    Lbl5.Visible = True

                    TxtValorCh5.Text = Format(ValorParcelado, "###,##0.00")

                    TxtDataCh5.Text = Today.AddDays(MyDrCheque("prazo5"))

                    VezesParcelasCheque = 5
                Else
                    Call InibirPrazo5()
                    Exit Sub
                End If

                If Not IsDBNull(MyDrCheque("prazo6")) Then
                    TxtBanco6.Visible = True
                    TxtNumCh6.Visible = True
                    TxtAgência6.Visible = True
                    TxtCCorrente6.Visible = True
                    TxtDataCh6.Visible = True
                    TxtValorCh6.Visible = True
                    TxtChObs6.Visible = True

                    Lbl6.Visible = True

                    TxtValorCh6.Text = Format(ValorParcelado, "###,##0.00")

                    TxtDataCh6.Text = Today.AddDays(MyDrCheque("prazo6"))

                    VezesParcelasCheque = 6
                Else
                    Call InibirPrazo6()
                    Exit Sub
                End If

                If Not IsDBNull(MyDrCheque("prazo7")) Then
                    TxtBanco7.Visible = True
                    TxtNumCh7.Visible = True
                    TxtAgência7.Visible = True
                    TxtCCorrente7.Visible = True
                    TxtDataCh7.Visible = True
                    TxtValorCh7.Visible = True
                    TxtChObs7.Visible = True

                    Lbl7.Visible = True

                    TxtValorCh7.Text = Format(ValorParcelado, "###,##0.00")

                    TxtDataCh7.Text = Today.AddDays(MyDrCheque("prazo7"))

                    VezesParcelasCheque = 7
                Else
                    Call InibirPrazo7()
                    Exit Sub
                End If

                ' For an eight-term condition, rows 1 to 8 are filled. The prazo9 branch then
                ' calls InibirPrazo9 and returns with VezesParcelasCheque at 8.
                If Not IsDBNull(MyDrCheque("prazo8")) Then
                    TxtBanco8.Visible = True
                    TxtNumCh8.Visible = True
                    TxtAgência8.Visible = True
                    TxtCCorrente8.Visible = True
                    TxtDataCh8.Visible = True
                    TxtValorCh8.Visible = True
                    TxtChObs8.Visible = True

                    Lbl8.Visible = True

                    TxtValorCh8.Text = Format(ValorParcelado, "###,##0.00")

                    TxtDataCh8.Text = Today.AddDays(MyDrCheque("prazo8"))

                    VezesParcelasCheque = 8
                Else
                    Call InibirPrazo8()
                    Exit Sub
                End If

                If Not IsDBNull(MyDrCheque("prazo9")) Then
                    TxtBanco9.Visible = True
                    TxtNumCh9.Visible = True
                    TxtAgência9.Visible = True
                    TxtCCorrente9.Visible = True
                    TxtDataCh9.Visible = True
                    TxtValorCh9.Visible = True
                    TxtChObs9.Visible = True

                    Lbl9.Visible = True

                    TxtValorCh9.Text = Format(ValorParcelado, "###,##0.00")

                    TxtDataCh9.Text = Today.AddDays(MyDrCheque("prazo9"))

                    VezesParcelasCheque = 9
                Else
                    Call InibirPrazo9()
                    Exit Sub
                End If

                If Not IsDBNull(MyDrCheque("prazo10")) Then
                    TxtBanco10.Visible = True
                    TxtNumCh10.Visible = True
                    TxtAgência10.Visible = True
                    TxtCCorrente10.Visible = True
                    TxtDataCh10.Visible = True
                    TxtValorCh10.Visible = True
                    TxtChObs10.Visible = True

                    Lbl10.Visible = True

                    TxtValorCh10.Text = Format(ValorParcelado, "###,##0.00")

                    TxtDataCh10.Text = Today.AddDays(MyDrCheque("prazo10"))

                    VezesParcelasCheque = 10
                Else
                    Call InibirPrazo10()
                    Exit Sub
                End If

                If Not IsDBNull(MyDrCheque("prazo11")) Then
                    TxtBanco11.Visible = True
                    TxtNumCh11.Visible = True
                    TxtAgência11.Visible = True
                    TxtCCorrente11.Visible = True
                    TxtDataCh11.Visible = True
                    TxtValorCh11.Visible = True
                    TxtChObs11.Visible = True

                    Lbl11.Visible = True

                    TxtValorCh11.Text = Format(ValorParcelado, "###,##0.00")

                    TxtDataCh11.Text = Today.AddDays(MyDrCheque("prazo11"))

                    VezesParcelasCheque = 11
                Else
                    Call InibirPrazo11()
                    Exit Sub
                End If

                If Not IsDBNull(MyDrCheque("prazo12")) Then
                    TxtBanco12.Visible = True
                    TxtNumCh12.Visible = True
                    TxtAgência12.Visible = True
                    TxtCCorrente12.Visible = True
                    TxtDataCh12.Visible = True
                    TxtValorCh12.Visible = True
                    TxtChObs12.Visible = True

                    Lbl12.Visible = True

                    TxtValorCh12.Text = Format(ValorParcelado, "###,##0.00")

                    TxtDataCh12.Text = Today.AddDays(MyDrCheque("prazo12"))

                    VezesParcelasCheque = 12
                Else
                    Call InibirPrazo12()
                    Exit Sub
                End If

                ' Each row's date comes from its own term, so the dates follow whatever day
                ' offsets the condition stores. For example, offsets 30, 60, 90 become today plus
                ' 30, 60 and 90 days.
                If Not IsDBNull(MyDrCheque("prazo13")) Then
                    TxtBanco13.Visible = True
                    TxtNumCh13.Visible = True
                    TxtAgência13.Visible = True
                    TxtCCorrente13.Visible = True
                    TxtDataCh13.Visible = True
                    TxtValorCh13.Visible = True
                    TxtChObs13.Visible = True

                    Lbl13.Visible = True

                    TxtValorCh13.Text = Format(ValorParcelado, "###,##0.00")

                    TxtDataCh13.Text = Today.AddDays(MyDrCheque("prazo13"))

                    VezesParcelasCheque = 13
                Else
                    Call InibirPrazo13()
                    Exit Sub
                End If

                If Not IsDBNull(MyDrCheque("prazo14")) Then
                    TxtBanco14.Visible = True
                    TxtNumCh14.Visible = True
                    TxtAgência14.Visible = True
                    TxtCCorrente14.Visible = True
                    TxtDataCh14.Visible = True
                    TxtValorCh14.Visible = True
                    TxtChObs14.Visible = True


                    Lbl14.Visible = True

                    TxtValorCh14.Text = Format(ValorParcelado, "###,##0.00")

                    TxtDataCh14.Text = Today.AddDays(MyDrCheque("prazo14"))

                    VezesParcelasCheque = 14
                Else
                    Call InibirPrazo14()
                    Exit Sub
                End If

                ' Fifteen is the last row this form has. When prazo15 is set, no InibirPrazo call
                ' follows the first row's, and VezesParcelasCheque ends at 15.
                If Not IsDBNull(MyDrCheque("prazo15")) Then
                    TxtBanco15.Visible = True
                    TxtNumCh15.Visible = True
                    TxtAgência15.Visible = True
                    TxtCCorrente15.Visible = True
                    TxtDataCh15.Visible = True
                    TxtValorCh15.Visible = True
                    TxtChObs15.Visible = True

                    Lbl15.Visible = True

                    TxtValorCh15.Text = Format(ValorParcelado, "###,##0.00")

                    TxtDataCh15.Text = Today.AddDays(MyDrCheque("prazo15"))

                    VezesParcelasCheque = 15
                Else
                    ' Reached when exactly fourteen terms are set. Rows 1 to 14 are already filled
                    ' at this point.
                    Call InibirPrazo15()
                    Exit Sub
                End If

            End If
        End If
        Finally
            ' Closing the reader here also closes Conexao, because of the CloseConnection
            ' behaviour. This covers the normal path, every Exit Sub in the cascade and any
            ' exception raised inside the Try.
            MyDrCheque.Close()
        End Try
    End Sub
End Class
