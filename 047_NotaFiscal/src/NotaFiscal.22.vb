' Edits one invoice line on the NotaFiscal form. The item fields on the detail tab are copied into
' the selected row of DataGridView1, and the invoice totals are then recalculated. Every number
' lives as text in the text boxes and is turned into a Double by Visual Basic's implicit
' conversion under the current culture whenever it is multiplied or compared. Because of that,
' Verificarvalores has to run before any arithmetic, so blank boxes hold 0 instead of "". The many
' KeyPress handlers turn Enter into Tab, and those on quantity, unit value and IPI rate also
' refresh a derived total as focus leaves.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports BarcodeLib
Imports BllNFe
Imports System.Windows.Forms


Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes the edited item back to the grid, logs the change, recalculates the invoice totals
    ''' and returns to the first tab.
    ''' </summary>
    Private Sub BtnAtualizar_Click(sender As System.Object, e As System.EventArgs) Handles BtnAtualizar.Click
        ' Runs before the Try so blank numeric boxes already read "0" when the total on the unit
        ' value times quantity line multiplies their text; "" would throw on conversion.
        Verificarvalores()

        Try

            ' Every write targets DataGridView1.CurrentRow. If no row is current, CurrentRow is
            ' Nothing, and the first assignment throws into the Catch below.
            With DataGridView1
                '' Alterações Item a Item


                .CurrentRow.Cells(1).Value = Trim(ItemCodPro.Text)
                ' Description and tributary unit are stored trimmed, exactly as typed.
                .CurrentRow.Cells(2).Value = Trim(ItemDescrição.Text)
                .CurrentRow.Cells(3).Value = Trim(ItemUnTrib.Text)
                ' Dots are stripped from the quantity, so an entry with dot group separators such
                ' as 1.250 is stored as 1250.
                .CurrentRow.Cells(4).Value = ItemQteTrib.Text.Trim.Replace(".", "")

                ' Decimais picks the precision of the stored unit value: "0.00" gives 2, "0.0000"
                ' gives 4, "0.000000" gives 6, and any other setting falls back to 2. For example,
                ' 12,345678 under "0.0000" is stored as 12,3457.
                Select Case NotaFiscalEletronica.Decimais
                    Case "0.00"
                        ' FormatNumber with the grouping argument omitted uses the regional
                        ' settings, so the cell may hold group separators as well as the decimal
                        ' comma.
                        .CurrentRow.Cells(5).Value = FormatNumber(Trim(ItemVrTrib.Text), 2, , , )
                    Case "0.0000"
                        .CurrentRow.Cells(5).Value = FormatNumber(Trim(ItemVrTrib.Text), 4, , , )
                    Case "0.000000"
                        .CurrentRow.Cells(5).Value = FormatNumber(Trim(ItemVrTrib.Text), 6, , , )
                    Case Else
                        .CurrentRow.Cells(5).Value = FormatNumber(Trim(ItemVrTrib.Text), 2, , , )
                End Select

                ' The line total always gets 2 decimals, whatever Decimais says. It is computed
                ' from the two text boxes, not from the cells written above. For example, 3 ×
                ' 12,3456 = 37,0368 is stored as 37,04.
                .CurrentRow.Cells(6).Value = FormatNumber(Trim(ItemVrTrib.Text * ItemQteTrib.Text), 2, , , )
                '---------------------------------------------------------------
                ' Atualizo direto no CFOP
                '---------------------------------------------------------------
                .CurrentRow.Cells(14).Value = Trim(ItemCFOP.Text)
                ' CFOP and NCM go to fixed column indexes 14 and 15, while CEST, pis and cofins
                ' are addressed by column name. Reordering the grid columns affects only the
                ' indexed ones.
                .CurrentRow.Cells(15).Value = Trim(ItemNCM.Text)
                ''CEST
                .CurrentRow.Cells("CEST").Value = Trim(ItemCEST.Text)

                'Novos campos pis
                .CurrentRow.Cells("pis").Value = PISValor.Text
                ' PIS and COFINS values are copied untrimmed and unformatted. Verificarvalores
                ' only guarantees that PISValor is not blank.
                .CurrentRow.Cells("cofins").Value = CofinsValor.Text

                ' Freight, purchase order, order sequence, discount and expense go to columns 22
                ' and 24–27 as trimmed text. Only the order sequence box is left unchanged by
                ' Verificarvalores, so it is the one that can be stored blank.
                .CurrentRow.Cells(22).Value = Trim(ItemFrete.Text)
                .CurrentRow.Cells(3).Value = Trim(ItemUnTrib.Text)
                .CurrentRow.Cells(24).Value = Trim(ItemPedidoCompra.Text)
                .CurrentRow.Cells(25).Value = Trim(ItemPedidoCompraSeq.Text)
                .CurrentRow.Cells(26).Value = Trim(ItemDesconto.Text)
                .CurrentRow.Cells(27).Value = Trim(ItemDespesa.Text)

                ' Only the first two characters of each tax-situation combo's text are kept, so a
                ' text beginning "01" stores "01". The IPI one is not trimmed first, so a leading
                ' space would become part of the code.
                .CurrentRow.Cells("CSTPis").Value = Mid(Trim(PisSitTrib.Text), 1, 2)
                .CurrentRow.Cells("CstCofins").Value = Mid(Trim(CofinsComboSitTrib.Text), 1, 2)
                .CurrentRow.Cells("CstIPI").Value = Mid(IPISitTrib.Text, 1, 2)               'situacao IPI

                ' Returned-IPI percentage and value are stored as trimmed text. Verificarvalores
                ' has already set them to 0 if they were blank.
                .CurrentRow.Cells("pIPIDevolvido").Value = Trim(TxtPercIPIDevolvido.Text)
                .CurrentRow.Cells("vIPIDevolvido").Value = Trim(TxtVrIPIDevolvido.Text)

                ' The user name is padded to 20 characters so log columns line up; a longer name
                ' gets no padding.
                MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NotaFiscalEletronica.NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NotaFiscalEletronica.NomeDoUsuário)))) & " - Alterado Item: " & Trim(ItemCodPro.Text) & " da Nota(detalhe): " & Trim(NúmeroDaNota.Text)), NotaFiscalEletronica.App_Path() & "LogNFeXML.dat")
            End With

        Catch ex As Exception
            ' Err.Description carries the message of the exception that was caught, so the user
            ' sees why the row update stopped.
            MsgBox("Ocorreram Erros Durante Atualização do Item. " & Err.Description, MsgBoxStyle.Critical)

        Finally
            ' The Finally block runs Recalcula_Totais even after a failure. The totals then
            ' reflect whatever cells were written before the exception.
            Recalcula_Totais()
        End Try

        ' Runs after the whole Try block, so the form switches to the first tab even when the
        ' update failed.
        TabControl2.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Replaces blank or whitespace-only fields with 0, so the later implicit text-to-number
    ''' conversions do not fail on "". Text that is present but not numeric is left alone. The
    ''' purchase order box is the exception: it gets a single space rather than 0.
    ''' </summary>
    Private Sub Verificarvalores()
        If Trim(ItemQteTrib.Text) = "" Then ItemQteTrib.Text = 0
        If Trim(ItemVrTrib.Text) = "" Then ItemVrTrib.Text = 0
        If Trim(ItemQteComl.Text) = "" Then ItemQteComl.Text = 0
        If Trim(ItemVrComl.Text) = "" Then ItemVrComl.Text = 0
        If Trim(TxtBaseIcms.Text) = "" Then TxtBaseIcms.Text = 0
        If Trim(TxtIcms.Text) = "" Then TxtIcms.Text = 0
        If Trim(TxtValorIcms.Text) = "" Then TxtValorIcms.Text = 0
        If Trim(TxtBaseIPI.Text) = "" Then TxtBaseIPI.Text = 0
        If Trim(TxtIPI.Text) = "" Then TxtIPI.Text = 0
        If Trim(TxtValorIPI.Text) = "" Then TxtValorIPI.Text = 0
        If Trim(TxtBaseST.Text) = "" Then TxtBaseST.Text = 0
        If Trim(TxtMargemST.Text) = "" Then TxtMargemST.Text = 0
        If Trim(TxtValorST.Text) = "" Then TxtValorST.Text = 0
        If Trim(TxtMargemST.Text) = "" Then TxtMargemST.Text = 0
        If Trim(ItemFrete.Text) = "" Then ItemFrete.Text = 0
        If Trim(ItemDesconto.Text) = "" Then ItemDesconto.Text = 0
        If Trim(ItemDespesa.Text) = "" Then ItemDespesa.Text = 0
        If Trim(PISValor.Text) = "" Then PISValor.Text = 0
        If Trim(PISAliq.Text) = "" Then PISAliq.Text = 0
        If Trim(PISBaseCalc.Text) = "" Then PISBaseCalc.Text = 0
        If TxtPercIPIDevolvido.Text.Trim() = "" Then TxtPercIPIDevolvido.Text = 0
        If TxtVrIPIDevolvido.Text.Trim() = "" Then TxtVrIPIDevolvido.Text = 0
        If Trim(ItemPedidoCompra.Text) = "" Then ItemPedidoCompra.Text = " "


    End Sub
    ''' <summary>
    ''' Recomputes the item's totals and its IPI and ICMS from the current field values, then
    ''' reformats the ST, freight, discount and expense fields to 2 decimals.
    ''' </summary>
    Private Sub btnRecalcularItem_Click(sender As System.Object, e As System.EventArgs)

        ' Must come first: both multiplications and the rate comparisons below convert these
        ' boxes' text to numbers.
        Verificarvalores()

        ' Both commercial and tributary totals are unit value × quantity rounded to 2 places. For
        ' example, 2,5 × 4 gives "10,00".
        ItemVrComlTotal.Text = FormatNumber(CDbl(ItemVrComl.Text) * ItemQteComl.Text, 2, , , )
        ItemVrTribTotal.Text = FormatNumber(CDbl(ItemVrTrib.Text) * ItemQteTrib.Text, 2, , , )

        ' The string is compared with 0 numerically. A positive IPI rate takes the tributary total
        ' as the base and computes value = base × rate / 100. For example, 200,00 at 10 gives
        ' 20,00.
        If TxtIPI.Text > 0 Then
            TxtBaseIPI.Text = FormatNumber(ItemVrTribTotal.Text, 2, , , )
            TxtIPI.Text = FormatNumber(TxtIPI.Text, 2, , , )
            TxtValorIPI.Text = FormatNumber((TxtBaseIPI.Text * TxtIPI.Text) / 100, 2, , , )
        Else
            ' With no IPI rate, base and value are set to the literal "0,00", which uses the comma
            ' decimal format seen elsewhere on the form.
            TxtBaseIPI.Text = "0,00"
            TxtValorIPI.Text = "0,00"
        End If

        ' ICMS is recomputed only when the rate is positive and Natureza.CalcularIcms is "S". For
        ' example, 1000,00 at 18 gives 180,00. With a positive rate and any other flag, the base
        ' and value fields are left as they were.
        If TxtIcms.Text > 0 Then
            If Natureza.CalcularIcms = "S" Then
                TxtBaseIcms.Text = FormatNumber(ItemVrTribTotal.Text, 2, , , )
                TxtIcms.Text = FormatNumber(TxtIcms.Text, 2, , , )
                TxtValorIcms.Text = FormatNumber(TxtBaseIcms.Text * TxtIcms.Text / 100, 2, , , )
            End If
        Else
            TxtValorIcms.Text = "0,00"
            TxtBaseIcms.Text = "0,00"
        End If

        ' ST base, margin and value are only reformatted to 2 decimals here, never recalculated.
        TxtBaseST.Text = FormatNumber(TxtBaseST.Text, 2, , , )
        TxtMargemST.Text = FormatNumber(TxtMargemST.Text, 2, , , )
        TxtValorST.Text = FormatNumber(TxtValorST.Text, 2, , , )
        TxtMargemST.Text = FormatNumber(TxtMargemST.Text, 2, , , )
        ItemFrete.Text = FormatNumber(ItemFrete.Text, 2, , , )
        ItemDesconto.Text = FormatNumber(ItemDesconto.Text, 2, , , )
        ItemDespesa.Text = FormatNumber(ItemDespesa.Text, 2, , , )

    End Sub

    ''' <summary>
    ''' Turns Enter into a Tab keystroke so the user can move through the item fields with Enter.
    ''' Most handlers below follow the same pattern.
    ''' </summary>
    Private Sub ItemVrComlTotal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemVrComlTotal.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TextBox34_TextChanged(sender As System.Object, e As System.EventArgs) Handles ItemVrComlTotal.TextChanged

    End Sub
    Private Sub ItemDescrição_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemDescrição.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemDescrição_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub



    Private Sub ItemNCM_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemNCM.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")

        End If
    End Sub

    Private Sub ItemNCM_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub txtCST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtCST_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ItemCFOP_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemCFOP.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemCFOP_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ItemEXIPI_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemEXIPI.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemEXIPI_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ItemUnComl_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemUnComl.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemUnComl_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ItemQteComl_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemQteComl.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            ' Enter on the commercial quantity refreshes the commercial total before focus moves.
            ' Format with "0.00" adds no group separators, unlike FormatNumber. Leaving the box by
            ' Tab or mouse does not refresh the total.
            ItemVrComlTotal.Text = Format(ItemVrComl.Text * ItemQteComl.Text, "0.00")
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemQteComl_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ItemVrComl_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemVrComl.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            ' Same refresh as on the quantity box, so Enter on either factor keeps the commercial
            ' total in step.
            ItemVrComlTotal.Text = Format(ItemVrComl.Text * ItemQteComl.Text, "0.00")
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemVrComl_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ItemVrTribTotal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemVrTribTotal.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemVrTribTotal_TextChanged(sender As System.Object, e As System.EventArgs) Handles ItemVrTribTotal.TextChanged

    End Sub

    Private Sub ItemSeguro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemSeguro.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemSeguro_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ItemDesconto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemDesconto.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemDesconto_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ItemFrete_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemFrete.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemFrete_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ItemDespesa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemDespesa.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemDespesa_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TxtBaseIcms_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBaseIcms.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtBaseIcms_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TxtIcms_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIcms.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtIcms_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TxtValorIcms_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorIcms.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtValorIcms_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TxtBaseIPI_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBaseIPI.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtBaseIPI_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TxtIPI_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIPI.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
            ' Val reads only a leading dot-decimal number, so text such as "0,50" yields 0 and the
            ' value is not recomputed. When it passes, value = base × rate / 100 using culture
            ' conversion; for example, 500,00 at 5 gives 25,00.
            If Val(TxtBaseIPI.Text) > 0 Then
                TxtValorIPI.Text = FormatNumber(TxtBaseIPI.Text * TxtIPI.Text / 100, 2, , , )
            End If
        End If

    End Sub

    Private Sub TxtIPI_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TxtValorIPI_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorIPI.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtValorIPI_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TxtBaseST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBaseST.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtBaseST_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TxtPercST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPercST.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtPercST_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TxtValorST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorST.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtValorST_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TxtMargemST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMargemST.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtMargemST_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ItemPedidoCompra_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemPedidoCompra.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemPedidoCompra_RightToLeftChanged(sender As Object, e As System.EventArgs)

    End Sub

    Private Sub ItemPedidoCompra_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ItemPedidoCompraSeq_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemPedidoCompraSeq.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemPedidoCompraSeq_TextChanged(sender As System.Object, e As System.EventArgs) Handles ItemPedidoCompraSeq.TextChanged

    End Sub

    Private Sub ItemUnTrib_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemUnTrib.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemUnTrib_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ItemQteTrib_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemQteTrib.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            ' Enter on the tributary quantity refreshes the tributary total with the same "0.00"
            ' pattern as the commercial fields.
            ItemVrTribTotal.Text = Format(ItemVrTrib.Text * ItemQteTrib.Text, "0.00")
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemQteTrib_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ItemVrTrib_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ItemVrTrib.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            ' Enter on the tributary unit value recomputes the same tributary total, so the total
            ' follows whichever factor was edited last with Enter.
            ItemVrTribTotal.Text = Format(ItemVrTrib.Text * ItemQteTrib.Text, "0.00")
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ItemVrTrib_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub


    Private Sub ItemCompôe_CheckedChanged(sender As System.Object, e As System.EventArgs)

    End Sub
End Class
