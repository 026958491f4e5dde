' Drives the item tax entry of the invoice form. Choosing a tax regime rebuilds the ICMS code list
' and fills the IPI, PIS and COFINS situation lists. The tax fields move focus forward when Enter
' is pressed, and the rate fields fill in base times rate divided by 100 when the value field
' still reads zero. Each calculation first calls Verificarvalores, and items are saved through
' AtualizarItem from several buttons, one of which first requires a returned IPI percentage. Other
' handlers store the additional information text in the selected grid row, open modal dialogs, or
' launch catalog programs from the application folder after checking that the file exists.
Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

#Region "Produto"

#End Region

#Region "Previsualizar Nf"


#End Region

#Region "Itens"

    ''' <summary>
    ''' Rebuilds the ICMS code list for the chosen regime and fills the IPI, PIS and COFINS
    ''' situation lists. ComboCST and the IPI, PIS and COFINS lists are emptied first, so a selected
    ''' code is lost whenever the regime changes.
    ''' </summary>
    Private Sub Regime_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Regime.SelectedIndexChanged
        ComboCST.Items.Clear()
        ' The regime is matched on its exact text. Only "1 - Simples nacional" gets the CSOSN
        ' codes, and any other text, including an empty one, falls into the Else branch.
        If Regime.Text = "1 - Simples nacional" Then
            ' The caption of Label220 follows the list being loaded, so the label always names the
            ' kind of code shown in ComboCST.
            Label220.Text = "CSOSN"
            ComboCST.Items.Add("101 - Tributada com Permissão de Crédito")
            ComboCST.Items.Add("102 - Tributada Sem Permissão de Crédito")
            ComboCST.Items.Add("103 - Isenção do ICMS para faixa de receita Bruta")
            ComboCST.Items.Add("201 - Tributada Com Permissão de Crédito e Com Cobrança do ICMS por ST")
            ComboCST.Items.Add("202 - Tributada Sem Permissão de Crédito e Com Cobrança do ICMS por ST")
            ComboCST.Items.Add("203 - Isenção do Icms para Faixa de Receita Bruta e Com Cobrança do ICMS por ST")
            ComboCST.Items.Add("300 - Imune")
            ComboCST.Items.Add("400 - Não Tributada")
            ComboCST.Items.Add("500 - Icms Cobrado Anteriormente por ST ou por Antecipação")
            ComboCST.Items.Add("900 - Outros")
        Else
            ' Any text other than the Simples label is rewritten to the normal regime label, so
            ' the combo always shows one of the two regimes alongside the CST list loaded below.
            Regime.Text = "3 - Regime Normal"
            Label220.Text = "CST"
            ComboCST.Items.Add("00 - Tributada Integralmente")
            ComboCST.Items.Add("10 - Tributada e com cobrança do ICMS por substituição tributária")
            ComboCST.Items.Add("20 - Com redução de base de cálculo")
            ComboCST.Items.Add("30 - Isenta ou não tributada e com cobrança do ICMS por")
            ComboCST.Items.Add("40 - Isenta")
            ComboCST.Items.Add("41 - Não tributada")
            ComboCST.Items.Add("50 - Suspensão")
            ComboCST.Items.Add("51 - Diferimento")
            ComboCST.Items.Add("60 - ICMS cobrado anteriormente por substituição tributária")
            ComboCST.Items.Add("70 - Com redução da base de cálculo e cobrança do ICMS por substituição tributária")
            ComboCST.Items.Add("90 - Outras")
        End If
        ' These three lists are loaded after the If, so both regimes end up with the same IPI, PIS
        ' and COFINS choices.
        IPISitTrib.Items.Clear()
        PisSitTrib.Items.Clear()
        CofinsComboSitTrib.Items.Clear()
        'IPI
        IPISitTrib.Items.Add("00 - Entrada com Recuperação de Crédito")
        IPISitTrib.Items.Add("01 - Entrada Tributada com Aliquota Zero")
        IPISitTrib.Items.Add("02 - Entrada Isenta")
        IPISitTrib.Items.Add("03 - Entrada Não Tributada")
        IPISitTrib.Items.Add("04 - Entrada Imune")
        IPISitTrib.Items.Add("05 - Entrada Com Suspensão")
        IPISitTrib.Items.Add("49 - Outras Entradas")
        ' Codes 00 to 49 are entry situations and 50 to 99 are exit situations, following the text
        ' of each item.
        IPISitTrib.Items.Add("50 - Saída Tributada")
        IPISitTrib.Items.Add("51 - Saída Tributada com Aliquota Zero")
        IPISitTrib.Items.Add("52 - Saída Isenta")
        IPISitTrib.Items.Add("53 - Saída Não Tributada")
        IPISitTrib.Items.Add("54 - Saída Imune")
        IPISitTrib.Items.Add("55 - Saída com Suspensão")
        IPISitTrib.Items.Add("99 - Outras Saídas")
        '' PIS E COFINS
        PisSitTrib.Items.Add("01 - Operação Tributável com Alíquota Básica")
        CofinsComboSitTrib.Items.Add("01 - Operação Tributável com Alíquota Básica")
        PisSitTrib.Items.Add("02 - Operação Tributável com Alíquota Diferenciada")
        CofinsComboSitTrib.Items.Add("02 - Operação Tributável com Alíquota Diferenciada")
        PisSitTrib.Items.Add("03 - Operação Tributável com Alíquota por Unidade de Medida de Produto")
        CofinsComboSitTrib.Items.Add("03 - Operação Tributável com Alíquota por Unidade de Medida de Produto")
        PisSitTrib.Items.Add("04 - Operação Tributável Monofásica - Revenda a Alíquota Zero")
        CofinsComboSitTrib.Items.Add("04 - Operação Tributável Monofásica - Revenda a Alíquota Zero")
        PisSitTrib.Items.Add("05 - Operação Tributável por Substituição Tributária")
        CofinsComboSitTrib.Items.Add("05 - Operação Tributável por Substituição Tributária")
        PisSitTrib.Items.Add("06 - Operação Tributável a Alíquota Zero")
        CofinsComboSitTrib.Items.Add("06 - Operação Tributável a Alíquota Zero")
        PisSitTrib.Items.Add("07 - Operação Isenta da Contribuição")
        CofinsComboSitTrib.Items.Add("07 - Operação Isenta da Contribuição")
        PisSitTrib.Items.Add("08 - Operação sem Incidência da Contribuição")
        CofinsComboSitTrib.Items.Add("08 - Operação sem Incidência da Contribuição")
        PisSitTrib.Items.Add("09 - Operação com Suspensão da Contribuição")
        CofinsComboSitTrib.Items.Add("09 - Operação com Suspensão da Contribuição")
        PisSitTrib.Items.Add("49 - Outras Operações de Saída")
        CofinsComboSitTrib.Items.Add("49 - Outras Operações de Saída")
        PisSitTrib.Items.Add("50 - Operação com Direito a Crédito - Vinculada Exclusivamente a Receita Tributada no Mercado Interno")
        CofinsComboSitTrib.Items.Add("50 - Operação com Direito a Crédito - Vinculada Exclusivamente a Receita Tributada no Mercado Interno")
        PisSitTrib.Items.Add("51 - Operação com Direito a Crédito - Vinculada Exclusivamente a Receita Não-Tributada no Mercado Interno")
        CofinsComboSitTrib.Items.Add("51 - Operação com Direito a Crédito - Vinculada Exclusivamente a Receita Não-Tributada no Mercado Interno")
        PisSitTrib.Items.Add("52 - Operação com Direito a Crédito - Vinculada Exclusivamente a Receita de Exportação")
        CofinsComboSitTrib.Items.Add("52 - Operação com Direito a Crédito - Vinculada Exclusivamente a Receita de Exportação")
        PisSitTrib.Items.Add("53 - Operação com Direito a Crédito - Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno")
        CofinsComboSitTrib.Items.Add("53 - Operação com Direito a Crédito - Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno")
        PisSitTrib.Items.Add("54 - Operação com Direito a Crédito - Vinculada a Receitas Tributadas no Mercado Interno e de Exportação")
        CofinsComboSitTrib.Items.Add("54 - Operação com Direito a Crédito - Vinculada a Receitas Tributadas no Mercado Interno e de Exportação")
        PisSitTrib.Items.Add("55 - Operação com Direito a Crédito - Vinculada a Receitas Não Tributadas no Mercado Interno e de Exportação")
        CofinsComboSitTrib.Items.Add("55 - Operação com Direito a Crédito - Vinculada a Receitas Não Tributadas no Mercado Interno e de Exportação")
        PisSitTrib.Items.Add("56 - Operação com Direito a Crédito - Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno e de Exportação")
        CofinsComboSitTrib.Items.Add("56 - Operação com Direito a Crédito - Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno e de Exportação")
        PisSitTrib.Items.Add("60 - Crédito Presumido - Operação de Aquisição Vinculada Exclusivamente a Receita Tributada no Mercado Interno")
        CofinsComboSitTrib.Items.Add("60 - Crédito Presumido - Operação de Aquisição Vinculada Exclusivamente a Receita Tributada no Mercado Interno")
        PisSitTrib.Items.Add("61 - Crédito Presumido - Operação de Aquisição Vinculada Exclusivamente a Receita Não-Tributada no Mercado Interno")
        CofinsComboSitTrib.Items.Add("61 - Crédito Presumido - Operação de Aquisição Vinculada Exclusivamente a Receita Não-Tributada no Mercado Interno")
        PisSitTrib.Items.Add("62 - Crédito Presumido - Operação de Aquisição Vinculada Exclusivamente a Receita de Exportação")
        CofinsComboSitTrib.Items.Add("62 - Crédito Presumido - Operação de Aquisição Vinculada Exclusivamente a Receita de Exportação")
        PisSitTrib.Items.Add("63 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno")
        CofinsComboSitTrib.Items.Add("63 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno")
        PisSitTrib.Items.Add("64 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Tributadas no Mercado Interno e de Exportação")
        CofinsComboSitTrib.Items.Add("64 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Tributadas no Mercado Interno e de Exportação")
        PisSitTrib.Items.Add("65 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Não-Tributadas no Mercado Interno e de Exportação")
        CofinsComboSitTrib.Items.Add("65 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Não-Tributadas no Mercado Interno e de Exportação")
        PisSitTrib.Items.Add("66 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno e de Exportação")
        CofinsComboSitTrib.Items.Add("66 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno e de Exportação")
        PisSitTrib.Items.Add("67 - Crédito Presumido - Outras Operações")
        CofinsComboSitTrib.Items.Add("67 - Crédito Presumido - Outras Operações")
        PisSitTrib.Items.Add("70 - Operação de Aquisição sem Direito a Crédito")
        CofinsComboSitTrib.Items.Add("70 - Operação de Aquisição sem Direito a Crédito")
        PisSitTrib.Items.Add("71 - Operação de Aquisição com Isenção")
        CofinsComboSitTrib.Items.Add("71 - Operação de Aquisição com Isenção")
        PisSitTrib.Items.Add("72 - Operação de Aquisição com Suspensão")
        CofinsComboSitTrib.Items.Add("72 - Operação de Aquisição com Suspensão")
        PisSitTrib.Items.Add("73 - Operação de Aquisição a Alíquota Zero")
        CofinsComboSitTrib.Items.Add("73 - Operação de Aquisição a Alíquota Zero")
        PisSitTrib.Items.Add("74 - Operação de Aquisição sem Incidência da Contribuição")
        CofinsComboSitTrib.Items.Add("74 - Operação de Aquisição sem Incidência da Contribuição")
        PisSitTrib.Items.Add("75 - Operação de Aquisição por Substituição Tributária")
        CofinsComboSitTrib.Items.Add("75 - Operação de Aquisição por Substituição Tributária")
        PisSitTrib.Items.Add("98 - Outras Operações de Entrada")
        CofinsComboSitTrib.Items.Add("98 - Outras Operações de Entrada")
        PisSitTrib.Items.Add("99 - Outras Operações")
        CofinsComboSitTrib.Items.Add("99 - Outras Operações")
    End Sub
    ''' <summary>
    ''' Enter works like Tab here. SendKeys pushes a Tab keystroke, so focus moves to the next
    ''' control in tab order. The other KeyDown handlers in this region follow the same pattern.
    ''' </summary>
    Private Sub TxtBaseIcms_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtBaseIcms.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub TxtBaseIcms_TextChanged_1(sender As Object, e As EventArgs) Handles TxtBaseIcms.TextChanged

    End Sub
    Private Sub TxtIcms_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtIcms.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Verificarvalores runs before any field is read, so the comparisons below see
            ' whatever values it leaves in the text boxes.
            Call Verificarvalores()
            ' The Text values are compared with numbers through implicit conversion, so each field
            ' must hold numeric text at this point. The value is written only while it still reads
            ' zero, so an amount typed by hand is kept. Example: base 1000 at 18 percent gives
            ' 1000 * 18 / 100 = 180, shown as 180.00 with the current culture's separators.
            If TxtBaseIcms.Text > 0 And TxtValorIcms.Text = 0 Then
                TxtValorIcms.Text = FormatNumber(TxtBaseIcms.Text * TxtIcms.Text / 100, 2)
            End If
            ' The Tab is sent after the calculation, so focus leaves the rate field with the
            ' computed value already in place.
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub TxtIcms_TextChanged_1(sender As Object, e As EventArgs) Handles TxtIcms.TextChanged

    End Sub
    Private Sub TxtValorIcms_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtValorIcms.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub TxtValorIcms_TextChanged_1(sender As Object, e As EventArgs) Handles TxtValorIcms.TextChanged

    End Sub
    Private Sub TxtBaseST_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtBaseST.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub TxtBaseST_TextChanged_1(sender As Object, e As EventArgs) Handles TxtBaseST.TextChanged

    End Sub
    Private Sub TxtPercST_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtPercST.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub TxtPercST_LostFocus(sender As Object, e As EventArgs) Handles TxtPercST.LostFocus


    End Sub
    Private Sub TxtPercST_TextChanged_1(sender As Object, e As EventArgs) Handles TxtPercST.TextChanged

    End Sub
    Private Sub TxtValorST_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtValorST.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub TxtValorST_TextChanged_1(sender As Object, e As EventArgs) Handles TxtValorST.TextChanged

    End Sub
    Private Sub TxtMargemST_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMargemST.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' No calculation happens for the margin, so Enter only moves focus.
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub TxtMargemST_TextChanged_1(sender As Object, e As EventArgs) Handles TxtMargemST.TextChanged

    End Sub
    Private Sub IPIValor_TextChanged(sender As Object, e As EventArgs) Handles IPIValor.TextChanged

    End Sub
    ''' <summary>
    ''' Saves the current item unless a returned IPI amount has been entered without its percentage.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        ' Inserir ou Atualizar um Item na Tabela..

        If TxtVrIPIDevolvido.Text > 0 AndAlso TxtPercIPIDevolvido.Text = 0 Then
            ' A positive returned IPI value with a zero percentage blocks the save. The user is
            ' warned, focus goes to the percentage field, and AtualizarItem is not called.
            ' Example: value 15 with percentage 0 stops here, while value 0 goes on to save
            ' whatever the percentage is.
            MsgBox("Obrigatório o preenchimento do percentual de IPI devolvido.", MsgBoxStyle.Critical)
            TxtPercIPIDevolvido.Focus()
            Exit Sub
        End If

        ' Reached only when the returned IPI pair is consistent. The insert or update itself
        ' happens in AtualizarItem.
        AtualizarItem()
    End Sub

    Private Sub TxtIPI_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtIPI.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Verificarvalores()
            ' Same rule as for ICMS. Base 200 at 10 percent gives 200 * 10 / 100 = 20.00, written
            ' only when TxtValorIPI still reads zero.
            If TxtBaseIPI.Text > 0 And TxtValorIPI.Text = 0 Then
                TxtValorIPI.Text = FormatNumber(TxtBaseIPI.Text * TxtIPI.Text / 100, 2)
            End If
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub TxtIPI_TextChanged_1(sender As Object, e As EventArgs) Handles TxtIPI.TextChanged

    End Sub
    Private Sub TxtBaseIPI_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtBaseIPI.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub TxtBaseIPI_TextChanged_1(sender As Object, e As EventArgs) Handles TxtBaseIPI.TextChanged

    End Sub
    Private Sub TxtValorIPI_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtValorIPI.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub TxtValorIPI_TextChanged_1(sender As Object, e As EventArgs) Handles TxtValorIPI.TextChanged

    End Sub
    ''' <summary>
    ''' Runs the IPI calculation from a button with the same zero-value guard as pressing Enter in
    ''' TxtIPI, but it does not move focus.
    ''' </summary>
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        Call Verificarvalores()
        ' A value already in TxtValorIPI is left alone. Clear it to zero to have this button
        ' recompute it.
        If TxtBaseIPI.Text > 0 And TxtValorIPI.Text = 0 Then
            TxtValorIPI.Text = FormatNumber(TxtBaseIPI.Text * TxtIPI.Text / 100, 2)
        End If

    End Sub
    ''' <summary>
    ''' Saves the item directly through AtualizarItem, without the returned IPI check done in
    ''' Button24_Click.
    ''' </summary>
    Private Sub Button28_Click(sender As Object, e As EventArgs) Handles Button28.Click

        ' Inserir ou Atualizar um Item na Tabela..
        AtualizarItem()
    End Sub

    ''' <summary>
    ''' Same direct save as Button28, again without the returned IPI check.
    ''' </summary>
    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button26.Click
        AtualizarItem()
    End Sub
    Private Sub PISBaseCalc_KeyDown(sender As Object, e As KeyEventArgs) Handles PISBaseCalc.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub PISBaseCalc_TextChanged(sender As Object, e As EventArgs) Handles PISBaseCalc.TextChanged

    End Sub
    Private Sub PISAliq_KeyDown(sender As Object, e As KeyEventArgs) Handles PISAliq.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Verificarvalores()
            ' PIS follows the ICMS rule. Base 500 at 1.65 percent gives 500 * 1.65 / 100 = 8.25,
            ' written only when PISValor still reads zero.
            If PISBaseCalc.Text > 0 And PISValor.Text = 0 Then
                PISValor.Text = FormatNumber(PISBaseCalc.Text * PISAliq.Text / 100, 2)
            End If
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub PISAliq_TextChanged(sender As Object, e As EventArgs) Handles PISAliq.TextChanged


    End Sub
    Private Sub PISAliqVr_KeyDown(sender As Object, e As KeyEventArgs) Handles PISAliqVr.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' No calculation is tied to this field, so Enter only moves focus.
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub PISAliqVr_TextChanged(sender As Object, e As EventArgs) Handles PISAliqVr.TextChanged

    End Sub
    Private Sub PISQtde_KeyDown(sender As Object, e As KeyEventArgs) Handles PISQtde.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub PISQtde_Layout(sender As Object, e As LayoutEventArgs) Handles PISQtde.Layout

    End Sub

    Private Sub PISQtde_TextChanged(sender As Object, e As EventArgs) Handles PISQtde.TextChanged

    End Sub
    Private Sub PISValor_KeyDown(sender As Object, e As KeyEventArgs) Handles PISValor.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub PISValor_TextChanged(sender As Object, e As EventArgs) Handles PISValor.TextChanged

    End Sub
    ''' <summary>
    ''' Unlike pressing Enter in PISAliq, this button always recomputes and replaces any value
    ''' already in PISValor.
    ''' </summary>
    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click
        Call Verificarvalores()
        ' Example: base 500 at 1.65 percent writes 8.25 even if 9.00 was typed before.
        PISValor.Text = FormatNumber(PISBaseCalc.Text * PISAliq.Text / 100, 2)

    End Sub
    ''' <summary>
    ''' Recomputes COFINS unconditionally and overwrites CofinsValor. Example: base 500 at 7.6
    ''' percent gives 500 * 7.6 / 100 = 38.00.
    ''' </summary>
    Private Sub Button29_Click(sender As Object, e As EventArgs) Handles Button29.Click
        Call Verificarvalores()
        CofinsValor.Text = FormatNumber(CofinsBaseCalc.Text * CofinsAliq.Text / 100, 2)

    End Sub
    Private Sub CofinsBaseCalc_KeyDown(sender As Object, e As KeyEventArgs) Handles CofinsBaseCalc.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CofinsBaseCalc_TextChanged(sender As Object, e As EventArgs) Handles CofinsBaseCalc.TextChanged

    End Sub
    Private Sub CofinsAliq_KeyDown(sender As Object, e As KeyEventArgs) Handles CofinsAliq.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Verificarvalores()
            ' Same guarded rule as for PIS. CofinsValor is filled only while it reads zero, so a
            ' hand-entered amount survives pressing Enter.
            If CofinsBaseCalc.Text > 0 And CofinsValor.Text = 0 Then
                CofinsValor.Text = FormatNumber(CofinsBaseCalc.Text * CofinsAliq.Text / 100, 2)
            End If
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CofinsAliq_TextChanged(sender As Object, e As EventArgs) Handles CofinsAliq.TextChanged

    End Sub
    Private Sub CofinsValor_KeyDown(sender As Object, e As KeyEventArgs) Handles CofinsValor.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CofinsValor_TextChanged(sender As Object, e As EventArgs) Handles CofinsValor.TextChanged

    End Sub
    ''' <summary>
    ''' Stores the additional information text on the row currently selected in DataGridView1.
    ''' </summary>
    Private Sub Button30_Click(sender As Object, e As EventArgs) Handles Button30.Click

        ' With no current row there is nothing to attach the text to, so the handler returns
        ' without showing any message.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        ' Spaces are trimmed before the text is stored. The cell is looked up by the column name
        ' infadicional, so the grid must keep a column with that name.
        DataGridView1.CurrentRow.Cells("infadicional").Value = Trim(TxtInformaçãoAdicional.Text)
        MsgBox("Operação Concluída", MsgBoxStyle.Information)
        ' After the confirmation, both tab controls go back to their first page.
        TabControl2.SelectedIndex = 0
        DetItens.SelectTab(0)
    End Sub

#End Region

#Region "Em Desenvolvimento.."

    Private Sub Configurações_Click(sender As Object, e As EventArgs) Handles Configurações.Click
        ' Opens frmsenha modally, so this handler does not return until that dialog is closed.
        frmsenha.ShowDialog()
    End Sub

    Private Sub Button31_Click(sender As Object, e As EventArgs)


    End Sub
    Private Sub Button32_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub Button33_Click(sender As Object, e As EventArgs) Handles Button33.Click

        ' Dir returns an empty string when the file does not exist. That case shows an error and
        ' returns before Shell is called.
        If Dir(NotaFiscalEletronica.App_Path & "\" & "Clientes.ex") = "" Then
            MsgBox("Catalogo de Clientes Não Encontrado.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Shell starts the program with window style 1, normal and focused, and returns at once.
        ' This form keeps running beside the catalog, and the returned process id is not kept.
        Shell(NotaFiscalEletronica.App_Path() & "\" & "Clientes.ex ", 1)

    End Sub
    Private Sub Button32_Click_1(sender As Object, e As EventArgs)

        ' Same existence check and launch as for the client catalog, applied to transportadoras.ex
        ' in the application folder.
        If Dir(NotaFiscalEletronica.App_Path & "\" & "transportadoras.ex") = "" Then
            MsgBox("Catalogo de Transportadoras Não Encontrado.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Shell(NotaFiscalEletronica.App_Path() & "\" & "transportadoras.ex", 1)


    End Sub
    Private Sub Button31_Click_1(sender As Object, e As EventArgs) Handles Button31.Click


        ' Shown modally, so this form stays blocked until FrmCondições is closed.
        FrmCondições.ShowDialog()


    End Sub
    Private Sub Button34_Click(sender As Object, e As EventArgs)
        ' Opens FrmEmbalagens as a modal dialog in the same way.
        FrmEmbalagens.ShowDialog()


    End Sub
    Private Sub Button35_Click(sender As Object, e As EventArgs) Handles Button35.Click
        ' Opens FrmFormaPagto modally, which blocks this form until the dialog closes.
        FrmFormaPagto.ShowDialog()


    End Sub

#End Region

#Region "Digitação"

    Private Sub TxtPeso_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' KeyPress receives characters rather than key codes, so Enter is matched as the carriage
        ' return character that Convert.ToChar gives for Keys.Enter.
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If


    End Sub
    Private Sub Button36_Click(sender As Object, e As EventArgs)


        ' Same existence check and launch pattern as the other catalogs, here for Produtos.ex in
        ' the application folder.
        If Dir(NotaFiscalEletronica.App_Path & "\" & "Produtos.ex") = "" Then
            MsgBox("Catalogo de Produtos Não Encontrado.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Shell(NotaFiscalEletronica.App_Path() & "\" & "Produtos.ex", 1)


    End Sub
    Private Sub Button9_Click(sender As Object, e As EventArgs)


    End Sub
    Private Sub ChkFixarCfop_CheckedChanged(sender As Object, e As EventArgs)


    End Sub
    Private Sub Button8_Click_1(sender As Object, e As EventArgs)


    End Sub

#End Region


End Class
