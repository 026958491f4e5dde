' Saves the tax-payment details typed into this form as one row of Pagamento_Tributos, keyed by
' document number and supplier id. Button1_Click validates the fields and asks oTributos whether
' that row already exists. It then builds either an INSERT or an UPDATE for the selected tax type,
' passing every text value through TextoSql and the supplier id through NumeroSql. The statement
' runs on a new OleDb connection and is logged, and then the Pagamentos form's save button is
' clicked so that form stores its own record. Before an update runs, that form's txtValor first
' receives the new total; afterwards this form clears itself and closes.
Imports Pagamentos.Model

Partial Public Class FrmTributos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a '...' SQL literal, so "O'K" becomes
    ''' "O''K". It adds no surrounding quotes; each caller writes those itself.
    ''' </summary>
    Private Shared Function TextoSql(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Renders the supplier id for a WHERE or VALUES clause. A trimmed value that parses as a Long
    ''' comes back as bare digits, so " 0042 " gives 42 and "-7" gives -7. Anything else, such as
    ''' "12a", comes back escaped and wrapped in quotes as '12a', so the statement still holds a
    ''' complete literal.
    ''' </summary>
    Private Shared Function NumeroSql(ByVal valor As String) As String
        Dim numero As Long
        ' NumberStyles.Integer accepts only surrounding white space and a leading sign, so "1,000"
        ' or "1.5" fail here and take the quoted path below.
        If Long.TryParse(Trim(valor), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, numero) Then
            ' Formatting with the invariant culture keeps group separators and culture-specific
            ' signs out of the SQL, whatever the machine's regional settings.
            Return numero.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return "'" & TextoSql(Trim(valor)) & "'"
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '---- valida o conteúdo dos campos
        ValidarCampos()
        ' The click continues only when the class-level ws_erro flag is not "1" after
        ' ValidarCampos runs. When it is "1", the handler returns quietly and leaves every field
        ' as typed.
        If ws_erro <> "1" Then

            'verifica se o titulo já existe
            Tributos = oTributos.consultarTributoPorCódigo(Me.TxtNumDoc.Text, Me.txtIdFornecedor.Text)
            ' Resetting Sql here means that a tax type matching no Case leaves Sql as Nothing in
            ' either branch, which the check after the branches reports as an unknown tax code.
            Sql = Nothing
            If Tributos Is Nothing Then

                ' The insert branch compares the combo text exactly as shown, letter case
                ' included; the update branch upper-cases it before comparing.
                Select Case ComboCodTributo.Text
                    Case "DOC"
                        Sql = Sql & " where IdFornecedor = " & NumeroSql(txtIdFornecedor.Text) & " and NumeroTitulo = " & "'" & TextoSql(TxtNumDoc.Text) & "'"

                    ' Each INSERT writes the trimmed document number, the supplier id and the
                    ' two-digit code at the start of the label ('03' here) into códigoTributo,
                    ' then the form fields in the listed column order. Amounts and dates go in as
                    ' quoted text exactly as typed.
                    Case "03 - DARF SIMPLES"
                        Sql = " INSERT INTO Pagamento_Tributos(NumeroTitulo,IdFornecedor,códigoTributo,Identificador,"
                        Sql = Sql + "ValorPrincipal,Multa,jurosencargos,ValorTotal,Vencimento,NomeContribuinte,períodoapuração)"
                        Sql = Sql + " values ('" & TextoSql(TxtNumDoc.Text.Trim) & "'," & NumeroSql(txtIdFornecedor.Text) & ",'03','"
                        Sql = Sql + TextoSql(TxtDARFCNPJ.Text) + "','" + TextoSql(txtDARFValorPrincipal.Text) + "','" + TextoSql(txtDARFMulta.Text) + "','" + TextoSql(txtDARFJuros.Text) + "','" + TextoSql(txtDARFValorTotal.Text) + "','"
                        ' Mid(..., 1, 30) keeps at most the first 30 characters of the taxpayer
                        ' name; shorter names pass through unchanged.
                        Sql = Sql + TextoSql(txtDARFVencimento.Text) + "','" + TextoSql(Mid(txtDARFNome.Text, 1, 30)) + "','" + TextoSql(TxtDARFApuração.Text) + "')"

                    Case "02 - DARF"
                        Sql = " INSERT INTO Pagamento_Tributos(NumeroTitulo,IdFornecedor,códigoTributo,Códigoreceita,REFERÊNCIA,Identificador,"
                        Sql = Sql + "ValorPrincipal,Multa,jurosencargos,ValorTotal,Vencimento,NomeContribuinte,períodoapuração)"
                        ' Mid(..., 1, 4) keeps only the first four characters of the revenue code
                        ' box, so a box reading "ABCD - text" stores "ABCD".
                        Sql = Sql + " values ('" & TextoSql(TxtNumDoc.Text.Trim) & "'," & NumeroSql(txtIdFornecedor.Text) & ",'02','" + TextoSql(Mid(TxtDARFCodReceita.Text, 1, 4)) + "','" + TextoSql(TxtDARFReferência.Text) + "','"
                        Sql = Sql + TextoSql(TxtDARFCNPJ.Text) + "','" + TextoSql(txtDARFValorPrincipal.Text) + "','" + TextoSql(txtDARFMulta.Text) + "','" + TextoSql(txtDARFJuros.Text) + "','" + TextoSql(txtDARFValorTotal.Text) + "','"
                        Sql = Sql + TextoSql(txtDARFVencimento.Text) + "','" + TextoSql(Mid(txtDARFNome.Text, 1, 30)) + "','" + TextoSql(TxtDARFApuração.Text) + "')"

                    ' For GPS, txtGPSMultaJuros fills Multa and no jurosencargos column is
                    ' written. The revenue code is the first four characters of comboGPSCodPagto.
                    Case "01 - GPS"
                        Sql = " INSERT INTO Pagamento_Tributos(NumeroTitulo,IdFornecedor,códigoTributo,Códigoreceita,Competência,Identificador,"
                        Sql = Sql + "ValorPrincipal,Multa,ValorTotal,Vencimento,NomeContribuinte)"
                        Sql = Sql + " values ('" & TextoSql(TxtNumDoc.Text.Trim) & "'," & NumeroSql(txtIdFornecedor.Text) & ",'01','" + TextoSql(Mid(comboGPSCodPagto.Text, 1, 4)) + "','" + TextoSql(txtGPSCompetencia.Text) + "','"
                        Sql = Sql + TextoSql(txtGPSIdentificador.Text) + "','" + TextoSql(txtGPSValorPrincipal.Text) + "','" + TextoSql(txtGPSMultaJuros.Text) + "','" + TextoSql(txtGPSValorTotal.Text) + "','"
                        Sql = Sql + TextoSql(txtGPSVencimento.Text) + "','" + TextoSql(Mid(txtGPSNome.Text, 1, 30)) + "')"

                    ' For FGTS, the ID, barcode and both seal fields are trimmed before escaping.
                    ' txtFGTSCnpj fills inscrição, and the competence goes to competência.
                    Case "11 - FGTS-GEFIP"
                        Sql = " INSERT INTO Pagamento_Tributos(NumeroTitulo,IdFornecedor,códigoTributo,Códigoreceita,Identificador,"
                        Sql = Sql + "ValorPrincipal,Multa,jurosEncargos,ValorTotal,Vencimento,NomeContribuinte,códigobarras,inscrição,Lacre_ConectivSocial,Lacre_dc,competência)"
                        Sql = Sql + " values ('" & TextoSql(TxtNumDoc.Text.Trim) & "'," & NumeroSql(txtIdFornecedor.Text) & ",'11','" + TextoSql(Mid(comboFGTSCodReceita.Text, 1, 4)) + "','" + TextoSql(txtFGTSID.Text.Trim) + "','"
                        Sql = Sql + TextoSql(txtFGTSValorPrincipal.Text) + "','" + TextoSql(txtFGTSMulta.Text) + "','" + TextoSql(txtFGTSJuros.Text) + "','" + TextoSql(txtFGTSValorTotal.Text) + "','"
                        Sql = Sql + TextoSql(txtFGTSVencimento.Text) + "','" + TextoSql(Mid(txtFGTSNome.Text, 1, 30)) + "','" + TextoSql(txtFGTSBarras.Text.Trim) + "','" + TextoSql(txtFGTSCnpj.Text) + "','"
                        Sql = Sql + TextoSql(txtFGTSConectSocial.Text.Trim) + "','" + TextoSql(txtFGTSConectSocialDC.Text.Trim) + "','" + TextoSql(txtFGTSCompetência.Text) + "')"

                    ' IPVA and DPVAT use the same DPVAT-named controls and identical column lists
                    ' and differ only in the code '07' or '08'. TxtDPVATValorTotal fills
                    ' ValorPrincipal, txtDPVATJuros fills Multa and txtDPVATValorPago fills
                    ' ValorTotal.
                    Case "07 - IPVA"
                        Sql = " INSERT INTO Pagamento_Tributos(NumeroTitulo,IdFornecedor,códigoTributo,exercicio,Identificador,"
                        Sql = Sql + "ValorPrincipal,Multa,ValorTotal,Vencimento,NomeContribuinte,renavam,placaveículo)"
                        ' Only the first four characters of the exercise year box are stored in
                        ' exercicio.
                        Sql = Sql + " values ('" & TextoSql(TxtNumDoc.Text.Trim) & "'," & NumeroSql(txtIdFornecedor.Text) & ",'07','" + TextoSql(Mid(TxtDPVATExercicio.Text, 1, 4)) + "','"
                        Sql = Sql + TextoSql(TxtDPVATCNPJ.Text) + "','" + TextoSql(TxtDPVATValorTotal.Text) + "','" + TextoSql(txtDPVATJuros.Text) + "','" + TextoSql(txtDPVATValorPago.Text) + "','"
                        Sql = Sql + TextoSql(TxtDPVATVencimento.Text) + "','" + TextoSql(Mid(TxtDPVATNome.Text, 1, 30)) + "','" + TextoSql(TxtDPVATRenavan.Text) + "','" + TextoSql(TxtDPVATPlaca.Text) + "')"

                    Case "08 - DPVAT"
                        Sql = " INSERT INTO Pagamento_Tributos(NumeroTitulo,IdFornecedor,códigoTributo,exercicio,Identificador,"
                        Sql = Sql + "ValorPrincipal,Multa,ValorTotal,Vencimento,NomeContribuinte,renavam,placaveículo)"
                        Sql = Sql + " values ('" & TextoSql(TxtNumDoc.Text.Trim) & "'," & NumeroSql(txtIdFornecedor.Text) & ",'08','" + TextoSql(Mid(TxtDPVATExercicio.Text, 1, 4)) + "','"
                        Sql = Sql + TextoSql(TxtDPVATCNPJ.Text) + "','" + TextoSql(TxtDPVATValorTotal.Text) + "','" + TextoSql(txtDPVATJuros.Text) + "','" + TextoSql(txtDPVATValorPago.Text) + "','"
                        Sql = Sql + TextoSql(TxtDPVATVencimento.Text) + "','" + TextoSql(Mid(TxtDPVATNome.Text, 1, 30)) + "','" + TextoSql(TxtDPVATRenavan.Text) + "','" + TextoSql(TxtDPVATPlaca.Text) + "')"

                    ' For GARE the CNPJ box fills inscrição rather than Identificador. Three
                    ' GARE-only columns close the list: the active-debt label, the installment or
                    ' notice, and the state registration.
                    Case "05 - GARE"
                        Sql = " INSERT INTO Pagamento_Tributos(NumeroTitulo,IdFornecedor,códigoTributo,Códigoreceita,REFERÊNCIA,inscrição,"
                        Sql = Sql + "ValorPrincipal,Multa,jurosencargos,ValorTotal,Vencimento,NomeContribuinte,DividaAtiva_Etiqueta,Parcela_Notificação,IEstadual)"
                        Sql = Sql + " values ('" & TextoSql(TxtNumDoc.Text.Trim) & "'," & NumeroSql(txtIdFornecedor.Text) & ",'05','" + TextoSql(Mid(ComboGARECodReceita.Text, 1, 4)) + "','" + TextoSql(txtGAREReferência.Text) + "','"
                        Sql = Sql + TextoSql(txtGARECNPJ.Text) + "','" + TextoSql(txtGAREValorPrincipal.Text) + "','" + TextoSql(txtGAREMulta.Text) + "','" + TextoSql(txtGAREJuros.Text) + "','" + TextoSql(txtGAREVAlorTotal.Text) + "','"
                        Sql = Sql + TextoSql(txtGAREVencimento.Text) + "','" + TextoSql(Mid(txtGARENome.Text, 1, 30)) + "','" + TextoSql(txtGAREDivEtiqueta.Text) + "','" + TextoSql(txtGAREParcelaNotificação.Text) + "','" + TextoSql(txtGAREIEstadual.Text) + "')"

                    Case "00 - GNRE/Tributos Código de Barras"
                        Sql = " INSERT INTO Pagamento_Tributos(NumeroTitulo,IdFornecedor,códigoTributo,Códigoreceita,REFERÊNCIA,inscrição,"
                        Sql = Sql + "ValorPrincipal,Multa,jurosencargos,ValorTotal,Vencimento,NomeContribuinte)"
                        ' GNRE has no revenue code box, so Códigoreceita receives a single space
                        ' and jurosencargos a literal '0'. txtGNREMultaJuros fills Multa.
                        Sql = Sql + " values ('" & TextoSql(TxtNumDoc.Text.Trim) & "'," & NumeroSql(txtIdFornecedor.Text) & ",'00',' ','" + TextoSql(txtGNREReferência.Text) + "','"
                        Sql = Sql + TextoSql(txtGNRECNPJ.Text) + "','" + TextoSql(txtGNREValor.Text) + "','" + TextoSql(txtGNREMultaJuros.Text) + "','0','" + TextoSql(txtGNRETotal.Text) + "','"
                        Sql = Sql + TextoSql(txtGNREVencimento.Text) + "','" + TextoSql(Mid(txtGNRENome.Text, 1, 30)) + "')"
                End Select

            Else

                ' Because the text is upper-cased, any letter case in the combo matches these
                ' upper-case labels, including the GNRE label further down.
                Select Case ComboCodTributo.Text.ToUpper()
                    Case "DOC"
                        Sql = Sql & " where IdFornecedor = " & NumeroSql(txtIdFornecedor.Text) & " and NumeroTitulo = " & "'" & TextoSql(TxtNumDoc.Text) & "'"
                    Case "03 - DARF SIMPLES"
                        ' Each UPDATE rewrites only this type's columns and finds the row by
                        ' trimmed NumeroTitulo plus supplier id. The tax code and the document
                        ' number themselves are never changed.
                        Sql = "update Pagamento_Tributos set  "
                        Sql = Sql & "Identificador='" & TextoSql(TxtDARFCNPJ.Text) & "',"
                        Sql = Sql & "ValorPrincipal='" & TextoSql(txtDARFValorPrincipal.Text) & "',"
                        Sql = Sql & "Multa='" & TextoSql(txtDARFMulta.Text) & "',"
                        Sql = Sql & "jurosencargos='" & TextoSql(txtDARFJuros.Text) & "',"
                        Sql = Sql & "ValorTotal='" & TextoSql(txtDARFValorTotal.Text) & "',"
                        Sql = Sql & "Vencimento='" & TextoSql(txtDARFVencimento.Text) & "',"
                        Sql = Sql & "NomeContribuinte='" & TextoSql(Mid(txtDARFNome.Text, 1, 30)) & "'"
                        Sql = Sql & " where NumeroTitulo='" & TextoSql(TxtNumDoc.Text.Trim) & "' and  IdFornecedor=" & NumeroSql(txtIdFornecedor.Text)
                        ' Copies the total into the Pagamentos form's value box before the
                        ' statement runs, so the save clicked on that form afterwards sees the new
                        ' amount. The copy stays even if execution then fails, and the insert
                        ' branch never makes it.
                        My.Forms.Pagamentos.txtValor.Text = txtDARFValorTotal.Text

                    Case "02 - DARF"
                        Sql = "update Pagamento_Tributos set Códigoreceita='" & TextoSql(Mid(TxtDARFCodReceita.Text, 1, 4)) & "',"
                        Sql = Sql & "referência='" & TextoSql(TxtDARFReferência.Text) & "',"
                        Sql = Sql & "Identificador='" & TextoSql(TxtDARFCNPJ.Text) & "',"
                        Sql = Sql & "ValorPrincipal='" & TextoSql(txtDARFValorPrincipal.Text) & "',"
                        Sql = Sql & "Multa='" & TextoSql(txtDARFMulta.Text) & "',"
                        Sql = Sql & "jurosencargos='" & TextoSql(txtDARFJuros.Text) & "',"
                        Sql = Sql & "ValorTotal='" & TextoSql(txtDARFValorTotal.Text) & "',"
                        Sql = Sql & "Vencimento='" & TextoSql(txtDARFVencimento.Text) & "',"
                        Sql = Sql & "NomeContribuinte='" & TextoSql(Mid(txtDARFNome.Text, 1, 30)) & "'"
                        Sql = Sql & " where NumeroTitulo='" & TextoSql(TxtNumDoc.Text.Trim) & "' and  IdFornecedor=" & NumeroSql(txtIdFornecedor.Text)
                        My.Forms.Pagamentos.txtValor.Text = txtDARFValorTotal.Text

                    Case "01 - GPS"
                        Sql = "update Pagamento_Tributos set Códigoreceita='" & TextoSql(Mid(comboGPSCodPagto.Text, 1, 4)) & "',"
                        Sql = Sql & "Competência='" & TextoSql(txtGPSCompetencia.Text) & "',"
                        Sql = Sql & "Identificador='" & TextoSql(txtGPSIdentificador.Text) & "',"
                        Sql = Sql & "ValorPrincipal='" & TextoSql(txtGPSValorPrincipal.Text) & "',"
                        Sql = Sql & "Multa='" & TextoSql(txtGPSMultaJuros.Text) & "',"
                        ' ValorOutrasEntidades is written only here; the GPS insert leaves that
                        ' column out.
                        Sql = Sql & "ValorOutrasEntidades='" & TextoSql(txtGPSValorOutros.Text) & "',"
                        Sql = Sql & "ValorTotal='" & TextoSql(txtGPSValorTotal.Text) & "',"
                        Sql = Sql & "Vencimento='" & TextoSql(txtGPSVencimento.Text) & "',"
                        Sql = Sql & "NomeContribuinte='" & TextoSql(Mid(txtGPSNome.Text, 1, 30)) & "'"
                        Sql = Sql & " where NumeroTitulo='" & TextoSql(TxtNumDoc.Text.Trim) & "' and  IdFornecedor=" & NumeroSql(txtIdFornecedor.Text)
                        My.Forms.Pagamentos.txtValor.Text = txtGPSValorTotal.Text
                    Case "11 - FGTS-GEFIP"
                        Sql = "update Pagamento_Tributos set  "
                        Sql = Sql & "competência='" & TextoSql(txtFGTSCompetência.Text) & "',"
                        Sql = Sql & "inscrição='" & TextoSql(txtFGTSCnpj.Text) & "',"
                        ' Here the whole combo text is stored in códigoreceita, whereas the FGTS
                        ' insert keeps only its first four characters.
                        Sql = Sql & "códigoreceita='" & TextoSql(comboFGTSCodReceita.Text) & "',"
                        Sql = Sql & "Valortotal='" & TextoSql(txtFGTSValorTotal.Text) & "',"
                        Sql = Sql & "Multa='" & TextoSql(txtFGTSMulta.Text) & "',"
                        Sql = Sql & "jurosencargos='" & TextoSql(txtFGTSJuros.Text) & "',"
                        Sql = Sql & "Valorprincipal='" & TextoSql(txtFGTSValorPrincipal.Text) & "',"
                        Sql = Sql & "Vencimento='" & TextoSql(txtFGTSVencimento.Text) & "',"
                        Sql = Sql & "NomeContribuinte='" & TextoSql(Mid(txtFGTSNome.Text, 1, 30)) & "',"
                        Sql = Sql & "códigobarras='" & TextoSql(txtFGTSBarras.Text.Trim) & "',"
                        Sql = Sql & "Lacre_ConectivSocial='" & TextoSql(txtFGTSConectSocial.Text) & "',"
                        Sql = Sql & "Lacre_dc='" & TextoSql(txtFGTSConectSocialDC.Text.Trim) & "'"
                        Sql = Sql & " where NumeroTitulo='" & TextoSql(TxtNumDoc.Text.Trim) & "' and  IdFornecedor=" & NumeroSql(txtIdFornecedor.Text)
                        My.Forms.Pagamentos.txtValor.Text = txtFGTSValorTotal.Text

                    Case "07 - IPVA"
                        Sql = "update Pagamento_Tributos set  "
                        Sql = Sql & "exercicio='" & TextoSql(TxtDPVATExercicio.Text) & "',"
                        Sql = Sql & "Identificador='" & TextoSql(TxtDPVATCNPJ.Text) & "',"
                        ' The cross mapping from the insert still holds: txtDPVATValorPago goes to
                        ' Valortotal and TxtDPVATValorTotal goes to Valorprincipal. The update
                        ' also sets desconto, opçãopagto (first character of the combo),
                        ' codmunicípio and uf.
                        Sql = Sql & "Valortotal='" & TextoSql(txtDPVATValorPago.Text) & "',"
                        Sql = Sql & "Multa='" & TextoSql(txtDPVATJuros.Text) & "',"
                        Sql = Sql & "desconto='" & TextoSql(TxtDPVATDesconto.Text) & "',"
                        Sql = Sql & "renavam='" & TextoSql(TxtDPVATRenavan.Text) & "',"
                        Sql = Sql & "placaveículo='" & TextoSql(TxtDPVATPlaca.Text) & "',"
                        Sql = Sql & "opçãopagto='" & TextoSql(Mid(ComboDPVATPagamentos.Text, 1, 1)) & "',"
                        Sql = Sql & "codmunicípio='" & TextoSql(TxtDPVATCodMun.Text) & "',"
                        Sql = Sql & "uf='" & TextoSql(TxtDPVATUF.Text) & "',"
                        Sql = Sql & "Valorprincipal='" & TextoSql(TxtDPVATValorTotal.Text) & "',"
                        Sql = Sql & "Vencimento='" & TextoSql(TxtDPVATVencimento.Text) & "',"
                        Sql = Sql & "NomeContribuinte='" & TextoSql(Mid(TxtDPVATNome.Text, 1, 30)) & "'"
                        Sql = Sql & " where NumeroTitulo='" & TextoSql(TxtNumDoc.Text.Trim) & "' and  IdFornecedor=" & NumeroSql(txtIdFornecedor.Text)
                        ' Pagamentos receives TxtDPVATValorTotal, the value stored as
                        ' Valorprincipal, not the one stored as Valortotal.
                        My.Forms.Pagamentos.txtValor.Text = TxtDPVATValorTotal.Text

                    ' Same statement as the IPVA case above; only the selected label differs,
                    ' since the update never rewrites códigoTributo.
                    Case "08 - DPVAT"
                        Sql = "update Pagamento_Tributos set  "
                        Sql = Sql & "exercicio='" & TextoSql(TxtDPVATExercicio.Text) & "',"
                        Sql = Sql & "Identificador='" & TextoSql(TxtDPVATCNPJ.Text) & "',"
                        Sql = Sql & "Valortotal='" & TextoSql(txtDPVATValorPago.Text) & "',"
                        Sql = Sql & "Multa='" & TextoSql(txtDPVATJuros.Text) & "',"
                        Sql = Sql & "desconto='" & TextoSql(TxtDPVATDesconto.Text) & "',"
                        Sql = Sql & "renavam='" & TextoSql(TxtDPVATRenavan.Text) & "',"
                        Sql = Sql & "placaveículo='" & TextoSql(TxtDPVATPlaca.Text) & "',"
                        Sql = Sql & "opçãopagto='" & TextoSql(Mid(ComboDPVATPagamentos.Text, 1, 1)) & "',"
                        Sql = Sql & "codmunicípio='" & TextoSql(TxtDPVATCodMun.Text) & "',"
                        Sql = Sql & "uf='" & TextoSql(TxtDPVATUF.Text) & "',"
                        Sql = Sql & "Valorprincipal='" & TextoSql(TxtDPVATValorTotal.Text) & "',"
                        Sql = Sql & "Vencimento='" & TextoSql(TxtDPVATVencimento.Text) & "',"
                        Sql = Sql & "NomeContribuinte='" & TextoSql(Mid(TxtDPVATNome.Text, 1, 30)) & "'"
                        Sql = Sql & " where NumeroTitulo='" & TextoSql(TxtNumDoc.Text.Trim) & "' and  IdFornecedor=" & NumeroSql(txtIdFornecedor.Text)
                        My.Forms.Pagamentos.txtValor.Text = TxtDPVATValorTotal.Text

                    Case "05 - GARE"
                        Sql = "update Pagamento_Tributos set Códigoreceita='" & TextoSql(Mid(ComboGARECodReceita.Text, 1, 4)) & "',"
                        Sql = Sql & "referência='" & TextoSql(txtGAREReferência.Text) & "',"
                        Sql = Sql & "inscrição='" & TextoSql(txtGARECNPJ.Text) & "',"
                        Sql = Sql & "DividaAtiva_Etiqueta='" & TextoSql(txtGAREDivEtiqueta.Text) & "',"
                        Sql = Sql & "Parcela_Notificação='" & TextoSql(txtGAREParcelaNotificação.Text) & "',"
                        Sql = Sql & "ValorPrincipal='" & TextoSql(txtGAREValorPrincipal.Text) & "',"
                        Sql = Sql & "Multa='" & TextoSql(txtGAREMulta.Text) & "',"
                        Sql = Sql & "jurosencargos='" & TextoSql(txtGAREJuros.Text) & "',"
                        Sql = Sql & "ValorTotal='" & TextoSql(txtGAREVAlorTotal.Text) & "',"
                        Sql = Sql & "Vencimento='" & TextoSql(txtGAREVencimento.Text) & "',"
                        Sql = Sql & "NomeContribuinte='" & TextoSql(Mid(txtGARENome.Text, 1, 30)) & "'"
                        Sql = Sql & " where NumeroTitulo='" & TextoSql(TxtNumDoc.Text.Trim) & "' and  IdFornecedor=" & NumeroSql(txtIdFornecedor.Text)
                        My.Forms.Pagamentos.txtValor.Text = txtGAREVAlorTotal.Text

                    ' This upper-case label is what the mixed-case GNRE label from the insert
                    ' branch becomes after ToUpper.
                    Case "00 - GNRE/TRIBUTOS CÓDIGO DE BARRAS"
                        Sql = "update Pagamento_Tributos set  "
                        Sql = Sql & "referência='" & TextoSql(txtGNREReferência.Text) & "',"
                        Sql = Sql & "ValorPrincipal='" & TextoSql(txtGNREValor.Text) & "',"
                        Sql = Sql & "Multa='" & TextoSql(txtGNREMultaJuros.Text) & "',"
                        Sql = Sql & "ValorTotal='" & TextoSql(txtGNRETotal.Text) & "',"
                        Sql = Sql & "Vencimento='" & TextoSql(txtGNREVencimento.Text) & "',"
                        Sql = Sql & "NomeContribuinte='" & TextoSql(Mid(txtGNRENome.Text, 1, 30)) & "'"
                        Sql = Sql & " where NumeroTitulo='" & TextoSql(TxtNumDoc.Text.Trim) & "' and  IdFornecedor=" & NumeroSql(txtIdFornecedor.Text)
                        My.Forms.Pagamentos.txtValor.Text = txtGNRETotal.Text

                End Select
            End If

            ' Sql is still Nothing only when no Case matched the tax-type text in the chosen
            ' branch.
            If Sql IsNot Nothing Then

                '---- Grava Pagamento-----
                Conexao = New OleDb.OleDbConnection(ConnectionString)
                ' The connection opens outside the Try, so a failure to connect propagates out of
                ' this handler without the message box below.
                Conexao.Open()

                cmd = New OleDb.OleDbCommand(Sql, Conexao)

                Try
                    ' Only after the statement succeeds does the handler go on to log, save the
                    ' Pagamentos form and close.
                    cmd.ExecuteNonQuery()
                    ' The log pads the trimmed user name to 20 columns, so a 5-character name is
                    ' followed by 15 spaces. Math.Max keeps the space count from going negative,
                    ' and longer names are written in full. Val reads the leading number of the
                    ' supplier id, so "42abc" logs 42, and the full SQL text is appended.
                    MeuLog.log(String.Format("{0}", Now & " - Pagamentos - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Alterando Pagamento. " & TxtNumDoc.Text & " - " & Val(txtIdFornecedor.Text) & " - " & Sql), App_Path() & "LOGWALLEG.dat")

                    ' PerformClick runs the Click handler of the Pagamentos Salvar button
                    ' synchronously, so that form saves after this row exists and, on updates,
                    ' after txtValor holds the new total.
                    My.Forms.Pagamentos.Salvar.PerformClick()

                    ' The fields are cleared before the form closes, so a later showing of the
                    ' same instance starts empty.
                    LimparTela()

                    Conexao.Close()

                    ' comboGPSCodPagto is enabled again before Me.Close.
                    comboGPSCodPagto.Enabled = True
                    Me.Close()

                Catch ex As Exception
                    ' Any exception from execution through Conexao.Close lands here. The form
                    ' stays open with its fields intact, and the Pagamentos save is skipped when
                    ' the failure happens before that click.
                    MsgBox("Erro ao Atualizar Dados na Tabela Pagamento: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
                    Exit Sub
                End Try

            Else

                ' Reached when the tax-type text matched none of the labels handled by the insert
                ' or update branch that ran.
                MsgBox("Código de Tributo Inexistente.", MsgBoxStyle.Critical)
                Exit Sub

            End If

        End If

    End Sub

End Class
