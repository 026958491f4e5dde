' Validates and saves the NotaFiscal form when Gravar is clicked, as part of the NotaFiscal
' partial form class. The handler runs a chain of checks on permission, freight, sequence
' numbering, complementary text, payment, duplicates, bank slips and referenced notes. Most failed
' checks show a MsgBox and leave with Exit Sub, while a few only warn or log. Some checks are
' switched on by NotaFiscal settings read through Fu_le_Meuini, and several mismatches are
' appended to LogNFeXML.dat through MeuLog.log. Only after every blocking check passes does it
' call IncluirNotaFiscal, or call AtualizarNotaFiscal once the user confirms overwriting an
' existing Fatura, and then it resets form state.
Imports NotaFiscal.BLL
Imports NotaFiscal.Model
Imports System.Linq
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Data.OleDb

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The checks run in a fixed order, and later steps rely on earlier ones, for example
    ''' CInt(codcli.Text) in the title lookup runs only after the blank-client check has passed.
    ''' </summary>
    Private Sub Gravar_Click(sender As System.Object, e As System.EventArgs) Handles Gravar.Click

        If PermissãoParaAlterar = False Then
            MsgBox("Usuário Não tem Permissão Para alterar.", MsgBoxStyle.Critical)

            Exit Sub

        End If

        P = ""

        ' A freight value is compared only when it is non-blank and non-zero. If it differs from
        ' ws_freteNoPedido, answering No returns focus to Frete, and answering Yes logs the
        ' difference and carries on.
        If Frete.Text.Trim <> "" AndAlso CDbl(Frete.Text) <> 0 Then
            If CDbl(Frete.Text) <> ws_freteNoPedido Then

                If MsgBox("Atenção! o valor do frete informado, difere do pedido: " & ws_freteNoPedido & ", confirma operação?",
                          vbQuestion + vbYesNo) = vbNo Then
                    Frete.Focus()
                    Exit Sub
                Else

                    ' The user name is padded to 20 characters by Space(Math.Max(0, 20 - length)),
                    ' so "ANA" gets 17 spaces and a name longer than 20 gets none.
                    MeuLog.log(String.Format(Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - valor do Frete no pedido: " & ws_freteNoPedido & " difere do pedido " & Frete.Text & Trim(Me.NúmeroDaNota.Text) & " - " & MySql),
                               App_Path() & "LogNFeXML.dat")
                End If

            End If

        End If

        ' New notes (number zero or blank, since Val gives 0) and numbers containing "A" jump to
        ' L0 and skip the sequence check.
        If Me.NúmeroDaNota.Text.Contains("A") OrElse Val(Me.NúmeroDaNota.Text) = 0 Then
            GoTo L0
        End If

        ' Confirmar se existi nota anterior
        If Fu_le_Meuini("NotaFiscal", "Multiusuario", 3).Trim.ToUpper = "S" Then VerificarPróximaNota()

        ' The previous note number is the first 8 characters minus one, re-padded, so "00000125"
        ' looks up "00000124". Model "65" uses the NFC-e lookup.
        If Mid(ComboModelo.Text, 1, 2) = "65" Then 'NFC-e
            Fatura = OFatura.ConsultarFaturaPorNúmeroNFCe(Format(CDbl(Mid(NúmeroDaNota.Text.ToString, 1, 8)) - 1, "00000000"))
        Else
            Fatura = OFatura.ConsultarFaturaPorNúmero(Format(CDbl(Mid(NúmeroDaNota.Text.ToString, 1, 8)) - 1, "00000000"))
        End If

        ' A missing previous note blocks saving unless this is note "00000001".
        If Fatura Is Nothing AndAlso NúmeroDaNota.Text <> "00000001" Then
            MsgBox("Atenção! Nota Fiscal anterior não existe, verificar numeração sequencial.", vbCritical)
            Exit Sub
        End If

L0:
        ' Each non-blank return reference is appended once, because the Contains test on "number
        ' DE: " stops a repeated save from adding it again. Only the first one carries the
        ' "RETORNO REF NF:" prefix.
        If NFE_Retorno.TxtNfeRetorno1.Text.Trim <> "" AndAlso Not Mensagem.Text.Contains(NFE_Retorno.TxtNfeRetorno1.Text.Trim & " DE: ") Then Mensagem.Text = Mensagem.Text & " " & "RETORNO REF NF: " & NFE_Retorno.TxtNfeRetorno1.Text.Trim & " DE: " & FormatDateTime(NFE_Retorno.DataRetorno1.Value, DateFormat.ShortDate) & " R$ " & FormatNumber(NFE_Retorno.TxtValorRetorno1.Text.Trim, 2) & " "
        If NFE_Retorno.TxtNfeRetorno2.Text.Trim <> "" AndAlso Not Mensagem.Text.Contains(NFE_Retorno.TxtNfeRetorno2.Text.Trim & " DE: ") Then Mensagem.Text = Mensagem.Text & " " & NFE_Retorno.TxtNfeRetorno2.Text.Trim & " DE: " & FormatDateTime(NFE_Retorno.DataRetorno2.Value, DateFormat.ShortDate) & " R$ " & FormatNumber(NFE_Retorno.TxtValorRetorno2.Text.Trim, 2) & " "
        If NFE_Retorno.TxtNfeRetorno3.Text.Trim <> "" AndAlso Not Mensagem.Text.Contains(NFE_Retorno.TxtNfeRetorno3.Text.Trim & " DE: ") Then Mensagem.Text = Mensagem.Text & " " & NFE_Retorno.TxtNfeRetorno3.Text.Trim & " DE: " & FormatDateTime(NFE_Retorno.DataRetorno3.Value, DateFormat.ShortDate) & " R$ " & FormatNumber(NFE_Retorno.TxtValorRetorno3.Text.Trim, 2) & " "
        If NFE_Retorno.TxtNfeRetorno4.Text.Trim <> "" AndAlso Not Mensagem.Text.Contains(NFE_Retorno.TxtNfeRetorno4.Text.Trim & " DE: ") Then Mensagem.Text = Mensagem.Text & " " & NFE_Retorno.TxtNfeRetorno4.Text.Trim & " DE: " & FormatDateTime(NFE_Retorno.DataRetorno4.Value, DateFormat.ShortDate) & " R$ " & FormatNumber(NFE_Retorno.TxtValorRetorno4.Text.Trim, 2) & " "

        If Natureza.FormaPagto.Trim <> "" Then ' Se natureza definir uma forma de fatura verificar se esta correta.
            If ComboFormaPagto.Text <> Natureza.FormaPagto Then
                MsgBox("Atenção! Verificar Forma de pagamento para esta natureza: " & Natureza.FormaPagto, vbCritical)
                Exit Sub
            End If
        End If

        ' InStr returns the position of "xx", and any non-zero position counts as True, so
        ' leftover "xx" anywhere in Mensagem blocks saving and opens tab index 3.
        If InStr(Mensagem.Text, "xx") Then
            MsgBox("Atenção! Verificar Preenchimento de Informações Complementares.", vbCritical)
            TabControl1.SelectTab(3)
            Mensagem.Focus()
            Exit Sub
        End If

        If Trim(Fu_le_Meuini("NotaFiscal", "VerificarFrete", 3)) = "S" Then ' MEUINI
            ' Freight is demanded only when all four conditions hold: the setting is on, freight
            ' is zero, the customer is in another state, and the operation is outgoing with
            ' VerificarSynezaPro set. Frete must hold a number here, because And evaluates
            ' every operand.
            If (CDbl(Frete.Text) = 0) And (Endereço.Estado = Empresas.Estado.Trim) = False And (Natureza.EntrSaída = "S") = True And VerificarSynezaPro = True Then
                ' The first entry of ListaPedidos is read here, and an "**OC" marker in its obs,
                ' or a "COMPLEMENTO DE TRIBUTO" natureza, waives the freight demand.
                If Not (ListaPedidos.Item(0).obs.Contains("**OC") Or Natureza.Descrição.ToUpper.Contains("COMPLEMENTO DE TRIBUTO")) Then
                    MsgBox("Atenção! Informar Valor do Frete.", vbCritical)
                    Frete.Focus()
                    Exit Sub
                End If
            End If
        End If

        If Trim(codcli.Text) = "" Then
            MsgBox("Favor Selecionar Cliente.", vbOKOnly)
            Exit Sub
        End If

        If Trim(ComboNatureza.Text) = "" Then
            MsgBox("Favor Selecionar Natureza da Operação.", vbOKOnly)
            ComboNatureza.Focus()
            Exit Sub
        End If

        ' Volume data is demanded only when a transportadora is chosen and the EmbalagemPadrao
        ' setting is non-blank.
        If UCase(Trim(ComboTransportadora.Text)) <> "" Then
            If UCase(Trim(Fu_le_Meuini("NotaFiscal", "EmbalagemPadrao", 20))) <> "" Then 'MEUINI
                If Trim(Quantidade.Text) = "" Or UCase(Trim(ComboEmbalagem.Text)) = "" Then
                    MsgBox("Atenção! Informar Dados Ref. ao Volume de Entrega.", vbCritical)

                    Exit Sub
                End If
            End If
        End If

        If UCase(Trim(Fu_le_Meuini("NotaFiscal", "PagamentoPadrao", 3))) = "S" Then
            If Mid(comboFinalidade.Text, 1, 1) = "1" Then
                ' This check applies only when PagamentoPadrao is "S" and the finalidade starts
                ' with "1". A zero total lets an empty condição pass.
                If Trim(ComboCondPagto.Text) = "" And CDbl(TotalDaNota.Text) > 0 Then
                    MsgBox("Favor Selecionar Forma de Pagamento.", vbOKOnly)
                    Me.ComboFormaPagto.Focus()
                    Exit Sub
                End If
            End If
        End If

        ' This only warns and does not stop the save.
        If ComboCondPagto.Text.Trim <> "" And ComboFormaPagto.Text = "90 - Sem pagamento" Then
            MsgBox("Atenção! verificar forma de pagamento.", vbInformation)
        End If

        ' Verificar Duplicatas
        If ComboFormaPagto.Text = "14 - Duplicata Mercantil" AndAlso ComboCondPagto.Text.Trim = "" Then
            MsgBox("Verificar condição de pagamento para '14 - Duplicatas'.", vbCritical)
            Exit Sub
        End If

        ' A chosen condição with no rows in DataGridView2 means no duplicates were generated, so
        ' saving is blocked.
        If ComboCondPagto.Text.Trim <> "" And Me.DataGridView2.Rows.Count = 0 Then
            MsgBox("Atenção, Verificar Duplicatas, selecione condição de Pagamento.", vbCritical)
            Exit Sub
        End If

        If Val(Me.NúmeroDaNota.Text) = 0 Then
            If ListaPedidos Is Nothing Then
                MsgBox("Pedido Não Encontrado.", vbOKOnly)
                Exit Sub
            End If
        End If

        ' verificar titulos gerados existentes.
        Recebimentos = ORecebimentos.ConsultarTítuloPorNúmeroOrigem(CInt(Me.codcli.Text), Trim(NúmeroDaNota.Text))

        ' Any existing title for this client and note with a non-blank NumBanco cancels the whole
        ' save.
        If Recebimentos IsNot Nothing AndAlso Recebimentos.Count > 0 Then
            For i As Integer = 0 To Recebimentos.Count - 1
                If Recebimentos(i).NumBanco.Trim <> "" Then
                    MsgBox("Atenção! existem boletos gerados para esta nota, operação cancelada.", vbCritical)
                    Exit Sub
                End If
            Next
        End If

        If DataGridView2.Rows.Count > 0 Then

            ws_totalDuplicatas = 0
            For Each Row As Object In DataGridView2.Rows
                ' Each duplicate value is rounded to two places by FormatNumber before it is added
                ' to ws_totalDuplicatas.
                ws_totalDuplicatas += FormatNumber(Me.DataGridView2.Rows(Row.index).Cells("valor").Value, 2)
            Next

            ' Duplicates must equal the note total less ValorRetorno, for example 500 + 500 = 1000
            ' passes against a total of 1100 with a ValorRetorno of 100.
            If ws_totalDuplicatas <> CDbl(TotalDaNota.Text) - ValorRetorno Then
                If ws_cfop2 = Nothing Then ' se levou valor de Cfop2 não fazer comparação da somatória dupl. com a nota..
                    MeuLog.log(String.Format(Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - verificar somatória de duplicatas: " & ws_totalDuplicatas & " Vr Nota: " & TotalDaNota.Text & " NF-e: " & Trim(Me.NúmeroDaNota.Text) & " - " & MySql), App_Path() & "LogNFeXML.dat")
                    MsgBox("Atenção!! Total da Nota Diferente da Somatória das Duplicatas, Verificar!", vbCritical)
                    Exit Sub
                End If
            End If
        End If

        ' A natureza flagged NotaRefer requires at least one row in DataGridViewNFeRef.
        If Natureza.NotaRefer = True AndAlso DataGridViewNFeRef.Rows.Count = 0 Then
            Me.Cursor = Cursors.Default
            MsgBox("Atenção! Preencher Informações Sobre a Nota Referenciada, na Aba 'Nota Referência'.", vbCritical)
            Exit Sub
        End If

        ' A finalidade starting with "4" together with a TipoDocumento starting with "1" also
        ' requires a referenced note.
        If Mid(comboFinalidade.Text, 1, 1) = "4" AndAlso Mid(TipoDocumento.Text, 1, 1) = "1" AndAlso DataGridViewNFeRef.RowCount = 0 Then
            MsgBox("Atenção! Preencher Informações Sobre a Nota Referenciada, na Aba 'Nota Referência'.", vbCritical)
            Exit Sub
        End If

        'verificar somatória do valor base de icms 
        If CDbl(BaseIcms.Text) > 0 Then
            If Fu_le_Meuini("NotaFiscal", "MostrarDiferencaBaseICMS", 3).Trim.ToUpper = "S" Then 'MEUINI
                ' The two sides are compared as two-decimal strings, for example 1000 + 50 - 20 =
                ' 1030,00 against a base of 1030,00 matches. A mismatch only warns and logs, and
                ' the save still continues.
                If FormatNumber(CDbl(ValorProdutos.Text) + CDbl(Frete.Text) - CDbl(Descontos.Text), 2) <> FormatNumber(CDbl(BaseIcms.Text), 2) Then
                    MsgBox("Atenção! Verificar somatória do valor base icms (valor de produtos + frete). ", vbExclamation)
                    MeuLog.log(String.Format(Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - verificar somatória do valor base de icms: " & BaseIcms.Text & " produto " & ValorProdutos.Text & " frete " & Frete.Text & " Nota de Saída. " & Trim(Me.NúmeroDaNota.Text) & " - " & MySql), App_Path() & "LogNFeXML.dat")
                End If
            End If
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Regravar is reset here and set True only on the confirmed update path, so an insert
        ' never inherits a True value from an earlier save.
        NotaFiscalEletronica.Regravar = False

        If Val(Me.NúmeroDaNota.Text) = 0 Then

            IncluirNotaFiscal()

        Else
            If Not Me.NúmeroDaNota.Text.Contains("A") Then
                ws_NúmeroDaNota = CDbl(Me.NúmeroDaNota.Text)
                ' Numeric numbers are normalised to 8 digits, so "125" becomes "00000125" before
                ' the lookup. Numbers containing "A" stay as typed.
                Me.NúmeroDaNota.Text = ws_NúmeroDaNota.ToString("00000000")
            End If
            If Mid(ComboModelo.Text, 1, 2) = "65" Then 'NFC-e
                Fatura = OFatura.ConsultarFaturaPorNúmeroNFCe(Me.NúmeroDaNota.Text)
            Else
                Fatura = OFatura.ConsultarFaturaPorNúmero(Me.NúmeroDaNota.Text)
            End If
            If Fatura IsNot Nothing Then
                ' A Fatura with Status "100" is refused, as the message says it is already
                ' authorised.
                If Fatura.Status = "100" Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Fatura já esta autorizada, não pode ser alterada.", vbCritical)
                    Exit Sub
                End If
                If MsgBox("Atenção! Já Existe Nota Fiscal Com Este Número, Deseja Atualizar?", vbQuestion + vbYesNo) = vbYes Then
                    ' A differing order number needs a second confirmation, and answering No
                    ' leaves without saving.
                    If (CDbl(Me.NumPedido.Text) <> Fatura.Pedido) Then
                        If MsgBox("Atenção! Pedido Emitido Anteriormente, Não Confere: " & Fatura.Pedido & ", Confirma Operação ?", vbYesNo) = vbNo Then
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                        Me.Cursor = Cursors.Default
                    End If
                    NotaFiscalEletronica.Regravar = True
                    AtualizarNotaFiscal()
                Else
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            Else
                ' A non-zero number with no matching Fatura is inserted as a new note.
                IncluirNotaFiscal()
            End If
        End If
        Me.Cursor = Cursors.Default

        ' These resets run only after an insert or update, since every refusal above exits
        ' earlier.
        ws_botão = "Novo"

        ALertaNatureza = False

        ' PerformClick raises Button18's Click handler, which runs as the final step of a
        ' successful save.
        Me.Button18.PerformClick()

    End Sub


#Region "Dados da Fatura"

#End Region

End Class
