' Fills the tax-payment form when it loads, choosing which group of fields to show from the
' payment-type text on Pagamentos and then loading values into that group. The company record for
' CódigoDaEmpresa is read first, because new entries take the company name, CNPJ and other
' identifiers from it. The tax record is then looked up by the document number and supplier id
' already in TxtNumDoc and txtIdFornecedor, so those boxes must be filled before the form loads.
' With no record, fields get defaults from Pagamentos.txtValor, the current month and year, and
' zero fines and interest; with a record, fields come from its stored values.
Partial Public Class FrmTributos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both halves of this handler test the same payment-type text with InStr on a trimmed,
    ''' upper-cased copy. Matching is therefore by substring and ignores case, and the first test
    ''' that matches wins.
    ''' </summary>
    Private Sub FrmTributos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' If the company cannot be read, the handler stops here and leaves every field and group
        ' as the designer set them. The default-filling branches below read empresas, so they must
        ' not run without it.
        empresas = Oempresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If empresas Is Nothing Then
            MsgBox("Erro na leitura da empresa.", MsgBoxStyle.Critical)
            Exit Sub
        End If


        ' Nothing means no tax detail has been saved for this document and supplier pair, which
        ' selects the default-filling branches; otherwise the stored record drives the fields.
        Tributos = oTributos.consultarTributoPorCódigo(TxtNumDoc.Text, txtIdFornecedor.Text)

        'verificar se existe ou não registro para este lançamento na tabela 
        If Tributos Is Nothing Then

            ' GPS is tested first, so any payment type whose text contains GPS anywhere lands
            ' here, even if it also names another tax.
            If InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "GPS") <> 0 Then
                GroupGNRE.Visible = False
                GroupDARF.Visible = False
                GroupFGTS.Visible = False
                GroupGPS.Visible = True
                txtGNRECodBarras.Visible = False
                GroupGare.Visible = False
                ComboCodTributo.Text = "01 - GPS"

                txtGPSValorPrincipal.Text = Pagamentos.txtValor.Text
                ' Principal is copied as typed while the total is reformatted with two decimals,
                ' so an entry of 150 shows as 150 in the principal box and as 150 with two decimal
                ' places in the total, using the regional separators.
                txtGPSValorTotal.Text = FormatNumber(Pagamentos.txtValor.Text, 2)
                ' Competence is the current month padded to two digits followed by the four-digit
                ' year with no separator, so month 3 gives "03" plus the year, six characters in
                ' all.
                txtGPSCompetencia.Text = Format(Month(Today), "00") & Year(Today)
                txtGPSIdentificador.Text = empresas.cgc
                ' Zero amounts are written as literal text with a comma decimal separator rather
                ' than formatted from a number.
                txtGPSValorOutros.Text = "0,00"
                txtGPSMultaJuros.Text = "0,00"
                txtGPSNome.Text = empresas.Empresa
                ComboCodTributo.Enabled = False
            ElseIf InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "DARF SIMPLES") <> 0 Then
                GroupGNRE.Visible = False
                GroupDARF.Visible = True
                GroupFGTS.Visible = False
                GroupGPS.Visible = False
                GroupGare.Visible = False
                txtGNRECodBarras.Visible = False
                ComboCodTributo.Text = "03 - DARF SIMPLES"
                ComboCodTributo.Enabled = False
                txtDARFValorPrincipal.Text = Pagamentos.txtValor.Text
                txtDARFMulta.Text = "0,00"
                txtDARFJuros.Text = "0,00"
                txtDARFNome.Text = empresas.Empresa
                TxtDARFCNPJ.Text = empresas.cgc

                txtDARFValorTotal.Text = Pagamentos.txtValor.Text

                ' Revenue code and reference are locked for this type, and unlike the plain DARF
                ' branch no reference period is filled in.
                TxtDARFCodReceita.Enabled = False
                TxtDARFReferência.Enabled = False
            ElseIf InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "DARF") <> 0 Then
                GroupGNRE.Visible = False
                GroupDARF.Visible = True
                GroupFGTS.Visible = False
                GroupGPS.Visible = False
                GroupGare.Visible = False
                txtGNRECodBarras.Visible = False
                ComboCodTributo.Text = "02 - DARF"
                ComboCodTributo.Enabled = False
                txtDARFValorPrincipal.Text = Pagamentos.txtValor.Text
                TxtDARFReferência.Text = Format(Month(Today), "00") & Year(Today)
                txtDARFMulta.Text = "0,00"
                txtDARFJuros.Text = "0,00"
                txtDARFNome.Text = empresas.Empresa
                TxtDARFCNPJ.Text = empresas.cgc
                txtDARFValorTotal.Text = Pagamentos.txtValor.Text
                 

            ElseIf InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "GARE") <> 0 Then
                GroupGNRE.Visible = False
                GroupGare.Visible = True
                GroupFGTS.Visible = False
                GroupGPS.Visible = False
                txtGNRECodBarras.Visible = False
                ComboCodTributo.Text = "05 - GARE"
                ComboCodTributo.Enabled = False
                txtGAREReferência.Text = Format(Month(Today), "00") & Year(Today)
                txtGAREMulta.Text = "0,00"
                txtGAREJuros.Text = "0,00"
                txtGARENome.Text = empresas.Empresa
                txtGARECNPJ.Text = empresas.cgc
                txtGAREIEstadual.Text = empresas.IEstadual
                txtGAREVAlorTotal.Text = Pagamentos.txtValor.Text
                txtGAREValorPrincipal.Text = Pagamentos.txtValor.Text


            ElseIf InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "GNRE") <> 0 Then
                GroupGNRE.Visible = True
                GroupFGTS.Visible = False
                GroupGPS.Visible = False
                txtGNRECodBarras.Visible = False
                ComboCodTributo.Text = "00 - GNRE/Tributos Código de Barras"
                ComboCodTributo.Enabled = False
                txtGNREReferência.Text = Format(Month(Today), "00") & Year(Today)
                txtGNREMultaJuros.Text = "0,00"
                txtGNRENome.Text = empresas.Empresa
                txtGNRECNPJ.Text = empresas.cgc

                txtGNRETotal.Text = Pagamentos.txtValor.Text
                txtGNREValor.Text = Pagamentos.txtValor.Text


            ElseIf InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "IPVA") <> 0 Then

                GroupGNRE.Visible = False
                GroupDARF.Visible = False
                GroupFGTS.Visible = False
                GroupGPS.Visible = False
                GroupGare.Visible = False
                txtGNRECodBarras.Visible = True
                ComboCodTributo.Text = "07 - IPVA"
                ComboCodTributo.Enabled = False


                TxtDPVATValorTotal.Text = Pagamentos.txtValor.Text
                TxtDPVATExercicio.Text = Year(Today)
                TxtDPVATDesconto.Text = "0,00"
                txtDPVATJuros.Text = "0,00"
                TxtDPVATNome.Text = empresas.Empresa
                TxtDPVATCNPJ.Text = empresas.cgc
                TxtDPVATValorTotal.Text = Pagamentos.txtValor.Text


                ' Amount paid is principal plus interest minus discount, each parsed with CDbl
                ' under the current culture. Interest and discount were just set to 0,00, so a
                ' value of 200 yields 200 formatted with two decimals.
                txtDPVATValorPago.Text = FormatNumber(CDbl(Pagamentos.txtValor.Text) + CDbl(txtDPVATJuros.Text) - CDbl(TxtDPVATDesconto.Text), 2)

                TxtDPVATUF.Text = empresas.Estado
                ' The full municipality code is used here, whereas the DPVAT branch keeps only
                ' part of it.
                TxtDPVATCodMun.Text = empresas.CodMunicipio


            ElseIf InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "DPVAT") <> 0 Then

                GroupGNRE.Visible = False
                GroupDARF.Visible = False
                GroupFGTS.Visible = False
                GroupGPS.Visible = False
                GroupGare.Visible = False
                txtGNRECodBarras.Visible = True
                ComboCodTributo.Text = "08 - DPVAT"


                TxtDPVATValorTotal.Text = Pagamentos.txtValor.Text
                TxtDPVATExercicio.Text = Year(Today)
                TxtDPVATDesconto.Text = "0,00"
                txtDPVATJuros.Text = "0,00"
                TxtDPVATNome.Text = empresas.Empresa
                TxtDPVATCNPJ.Text = empresas.cgc
                TxtDPVATValorTotal.Text = Pagamentos.txtValor.Text

                txtDPVATValorPago.Text = FormatNumber(CDbl(Pagamentos.txtValor.Text) + CDbl(txtDPVATJuros.Text) - CDbl(TxtDPVATDesconto.Text), 2)

                TxtDPVATUF.Text = empresas.Estado
                ' Mid takes five characters starting at the third, so a code of 1234567 becomes
                ' 34567. A shorter code yields only what remains after the second character.
                TxtDPVATCodMun.Text = Mid(empresas.CodMunicipio, 3, 5)
                ComboCodTributo.Enabled = False

            ElseIf InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "FGTS") <> 0 Then

                GroupGNRE.Visible = False
                GroupDARF.Visible = False
                GroupFGTS.Visible = True
                GroupGPS.Visible = False
                GroupGare.Visible = False
                txtGNRECodBarras.Visible = False
                ComboCodTributo.Text = "11 - FGTS-GEFIP"
                comboFGTSCodReceita.Enabled = True

                txtFGTSValorPrincipal.Text = Pagamentos.txtValor.Text
                txtFGTSValorTotal.Text = Pagamentos.txtValor.Text
                txtFGTSMulta.Text = "0,00"
                txtFGTSJuros.Text = "0,00"
                txtFGTSNome.Text = empresas.Empresa
                txtFGTSCnpj.Text = empresas.cgc
                txtFGTSCompetência.Text = Format(Month(Today), "00") & Year(Today)


            Else
                ' A payment type that none of the tests recognise ends the load with an error,
                ' after the company was read but before any group is shown.
                MsgBox("Tipo de Tributo Não Identificado: " & Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, MsgBoxStyle.Critical)
                Exit Sub
            End If

        Else

            ' The stored-record branches repeat the same substring tests in a different order.
            ' Here GARE and GNRE are tested after FGTS, while in the default branches they come
            ' before IPVA, so a text containing more than one of these names can select different
            ' groups in the two halves.
            If InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "GPS") <> 0 Then
                GroupGNRE.Visible = False
                GroupDARF.Visible = False
                GroupFGTS.Visible = False
                GroupGPS.Visible = True
                txtGNRECodBarras.Visible = False
                ComboCodTributo.Text = "01 - GPS"
                ' The stored revenue code passes through VerificarComboCódigoReceita before being
                ' shown in the combo, rather than being assigned directly.
                comboGPSCodPagto.Text = VerificarComboCódigoReceita(Tributos.CódigoReceita)
                ' Stored amounts are formatted with two decimals and regional grouping, so 1234.5
                ' shows with a thousands separator and two decimal places.
                txtGPSValorPrincipal.Text = FormatNumber(Tributos.ValorPrincipal, 2)
                txtGPSValorTotal.Text = FormatNumber(Tributos.ValorTotal, 2)
                txtGPSCompetencia.Text = Tributos.Competência
                txtGPSIdentificador.Text = Tributos.Identificador
                txtGPSValorOutros.Text = FormatNumber(Tributos.ValorOutrasEntidades, 2)
                ' The GPS fines-and-interest box shows only the stored Multa field.
                txtGPSMultaJuros.Text = FormatNumber(Tributos.Multa, 2)

                txtGPSNome.Text = Tributos.NomeContribuinte
                ComboCodTributo.Enabled = False
            ElseIf InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "DARF SIMPLES") <> 0 Then
                GroupGNRE.Visible = False
                GroupDARF.Visible = True
                GroupFGTS.Visible = False
                GroupGPS.Visible = False
                txtGNRECodBarras.Visible = False
                ComboCodTributo.Text = "03 - DARF SIMPLES"
                ' For DARF SIMPLES the revenue code and reference are blanked rather than loaded
                ' from the record.
                TxtDARFCodReceita.Text = ""
                txtDARFValorPrincipal.Text = FormatNumber(Tributos.ValorPrincipal, 2)
                txtDARFValorTotal.Text = FormatNumber(Tributos.ValorTotal, 2)
                TxtDARFReferência.Text = ""
                TxtDARFCNPJ.Text = Tributos.Identificador
                txtDARFJuros.Text = FormatNumber(Tributos.JurosEncargos, 2)
                txtDARFMulta.Text = FormatNumber(Tributos.Multa, 2)

                txtDARFNome.Text = Tributos.NomeContribuinte
                ComboCodTributo.Enabled = False
            ElseIf InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "DARF") <> 0 Then
                GroupGNRE.Visible = False
                GroupDARF.Visible = True
                GroupFGTS.Visible = False
                GroupGPS.Visible = False
                txtGNRECodBarras.Visible = False
                ComboCodTributo.Text = "02 - DARF"
                TxtDARFCodReceita.Text = Tributos.CódigoReceita
                txtDARFValorPrincipal.Text = FormatNumber(Tributos.ValorPrincipal, 2)
                txtDARFValorTotal.Text = FormatNumber(Tributos.ValorTotal, 2)
                TxtDARFReferência.Text = Tributos.Referência
                TxtDARFCNPJ.Text = Tributos.Identificador
                txtDARFJuros.Text = FormatNumber(Tributos.JurosEncargos, 2)
                txtDARFMulta.Text = FormatNumber(Tributos.Multa, 2)

                txtDARFNome.Text = Tributos.NomeContribuinte
                ComboCodTributo.Enabled = False

            ElseIf InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "IPVA") <> 0 Then
                GroupGNRE.Visible = False
                GroupDARF.Visible = False
                GroupFGTS.Visible = False
                GroupGPS.Visible = False
                txtGNRECodBarras.Visible = True
                ComboCodTributo.Text = "07 - IPVA"
                ' The total box is first set from Pagamentos and then overwritten by the stored
                ' principal a few lines below, so the stored value is what remains.
                TxtDPVATValorTotal.Text = Pagamentos.txtValor.Text
                TxtDPVATExercicio.Text = Tributos.Exercicio
                TxtDPVATRenavan.Text = Tributos.Renavam
                TxtDPVATPlaca.Text = Tributos.PlacaVeículo
                TxtDPVATValorTotal.Text = FormatNumber(Tributos.ValorPrincipal, 2)
                ' The interest box shows the record's Multa, and the amount paid is the stored
                ' total rather than recalculated from principal, interest and discount.
                txtDPVATJuros.Text = FormatNumber(Tributos.Multa, 2)
                TxtDPVATDesconto.Text = FormatNumber(Tributos.Desconto, 2)
                txtDPVATValorPago.Text = FormatNumber(Tributos.ValorTotal, 2)
                TxtDPVATCNPJ.Text = Tributos.Identificador
                TxtDPVATNome.Text = Tributos.NomeContribuinte
                TxtDPVATUF.Text = Tributos.UF
                TxtDPVATCodMun.Text = Tributos.CodMunicípio

                ' The stored payment option is translated by the same helper used for the GPS
                ' revenue code.
                ComboDPVATPagamentos.Text = VerificarComboCódigoReceita(Tributos.OpçãoPagto)

                ComboCodTributo.Enabled = False

            ElseIf InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "DPVAT") <> 0 Then

                GroupGNRE.Visible = False
                GroupDARF.Visible = False
                GroupFGTS.Visible = False
                GroupGPS.Visible = False
                GroupGare.Visible = False
                txtGNRECodBarras.Visible = True
                ComboCodTributo.Text = "08 - DPVAT"
                TxtDPVATValorTotal.Text = Pagamentos.txtValor.Text

                TxtDPVATExercicio.Text = Tributos.Exercicio
                TxtDPVATRenavan.Text = Tributos.Renavam
                TxtDPVATPlaca.Text = Tributos.PlacaVeículo
                TxtDPVATValorTotal.Text = FormatNumber(Tributos.ValorPrincipal, 2)
                txtDPVATJuros.Text = FormatNumber(Tributos.Multa, 2)
                TxtDPVATDesconto.Text = FormatNumber(Tributos.Desconto, 2)
                txtDPVATValorPago.Text = FormatNumber(Tributos.ValorTotal, 2)
                TxtDPVATCNPJ.Text = Tributos.Identificador
                TxtDPVATNome.Text = Tributos.NomeContribuinte
                TxtDPVATUF.Text = Tributos.UF
                TxtDPVATCodMun.Text = Tributos.CodMunicípio

                ComboDPVATPagamentos.Text = VerificarComboCódigoReceita(Tributos.OpçãoPagto)

                ComboCodTributo.Enabled = False


            ElseIf InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "FGTS") <> 0 Then
                GroupGNRE.Visible = False
                GroupDARF.Visible = False
                GroupFGTS.Visible = True
                GroupGPS.Visible = False
                txtGNRECodBarras.Visible = False
                comboFGTSCodReceita.Enabled = True

                ComboCodTributo.Text = "11 - FGTS-GEFIP"
                ' FGTS amounts come from Pagamentos.txtValor rather than from the record; only
                ' codes, identifiers and barcode data are loaded from it.
                txtFGTSValorPrincipal.Text = Pagamentos.txtValor.Text
                txtFGTSValorTotal.Text = Pagamentos.txtValor.Text
                comboFGTSCodReceita.Text = Tributos.CódigoReceita
                ' The CNPJ box takes the record's Inscrição while the identifier box takes
                ' Identificador.
                txtFGTSCnpj.Text = Tributos.Inscrição
                txtFGTSID.Text = Tributos.Identificador
                txtFGTSNome.Text = Tributos.NomeContribuinte
                txtFGTSCompetência.Text = Tributos.Competência
                txtFGTSBarras.Text = Tributos.CódigoBarras
                txtFGTSID.Text = Tributos.Identificador
                txtFGTSConectSocial.Text = Tributos.Lacre_ConectivSocial
                txtFGTSConectSocialDC.Text = Tributos.Lacre_dc

            ElseIf InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "GARE") <> 0 Then
                GroupGNRE.Visible = False
                GroupDARF.Visible = False
                GroupGare.Visible = True
                GroupFGTS.Visible = False
                GroupGPS.Visible = False
                ComboCodTributo.Enabled = False
                ComboCodTributo.Text = "05 - GARE"
                ComboGARECodReceita.Text = Tributos.CódigoReceita
                txtGAREValorPrincipal.Text = FormatNumber(Tributos.ValorPrincipal, 2)
                txtGAREVAlorTotal.Text = FormatNumber(Tributos.ValorTotal, 2)
                txtGARECNPJ.Text = Tributos.Inscrição
                txtGAREIEstadual.Text = Tributos.IEstadual
                txtGAREJuros.Text = FormatNumber(Tributos.JurosEncargos, 2)
                txtGAREMulta.Text = FormatNumber(Tributos.Multa, 2)
                txtGARENome.Text = Tributos.NomeContribuinte
                ' The GARE reference is recomputed from the current month and year instead of
                ' being read from the record.
                txtGAREReferência.Text = Format(Month(Today), "00") & Year(Today)
                txtGAREDivEtiqueta.Text = Tributos.DividaAtiva_Etiqueta
                txtGAREParcelaNotificação.Text = Tributos.Parcela_Notificação


            ElseIf InStr(Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, "GNRE") <> 0 Then
                GroupGNRE.Visible = True
                GroupDARF.Visible = False
                GroupGare.Visible = False
                GroupFGTS.Visible = False
                GroupGPS.Visible = False
                ComboCodTributo.Enabled = False
                ComboCodTributo.Text = "00 - GNRE/Tributos Código de Barras"
                ComboGNRECodReceita.Text = Tributos.CódigoReceita
                txtGNREValor.Text = FormatNumber(Tributos.ValorPrincipal, 2)
                txtGNRETotal.Text = FormatNumber(Tributos.ValorTotal, 2)
                ' GNRE takes its CNPJ from Inscrição and also loads the stored due date.
                txtGNRECNPJ.Text = Tributos.Inscrição
                txtGNREMultaJuros.Text = FormatNumber(Tributos.Multa, 2)
                txtGNRENome.Text = Tributos.NomeContribuinte
                txtGNREReferência.Text = Tributos.Referência
                txtGNREVencimento.Text = Tributos.Vencimento

            Else
                ' As in the default half, an unrecognised type shows the upper-cased text and
                ' stops, leaving the groups as they were.
                MsgBox("Tipo de Tributo Não Identificado: " & Pagamentos.ComboFormaDepagamento.Text.Trim.ToUpper, MsgBoxStyle.Critical)
                Exit Sub
            End If

        End If


    End Sub


End Class
