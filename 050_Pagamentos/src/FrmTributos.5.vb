' Supplies part of the tax payment form: a lookup that turns an imported revenue code into display
' text for the tax type chosen in ComboCodTributo, and Enter-key handlers for the FGTS, GPS,
' DPVAT, DARF and GARE fields. The lookup reads the combo's current text, so the tax type must be
' selected before the lookup is called. For DOC, FGTS, IPVA and DPVAT it also sets which group
' panels and the GNRE barcode box are visible. Every KeyPress handler turns Enter into a Tab, so
' keyboard entry walks through the visible fields in TabIndex order.
Partial Public Class FrmTributos
    Inherits System.Windows.Forms.Form

#Region "VARIÁVEIS"
#End Region

#Region "CÓDIGO"




#End Region


#Region "FUNÇÕES Verificação de Código de Receita Utilizado na importação"
    ''' <summary>
    ''' Maps a revenue code to its display text for the tax type currently selected in
    ''' ComboCodTributo. For some tax types it also switches which panel is visible. The parameter
    ''' and result have no As clause, so both are Object and this file needs Option Strict Off. The
    ''' result is an empty string for DOC, for FGTS, for every DARF code, for unlisted codes, and
    ''' for combo text that matches no case.
    ''' </summary>
    Private Function VerificarComboCódigoReceita(ByVal CódigoReceita) 'Verifica o CÓDIGO APENAS USADO NA IMPORTAÇÃO DEFAULT. previne bug de exibição
        ' This variable is the one value ever returned, so callers that assign the result to a
        ' Text property or compare it with list items get a String at run time.
        Dim RetornoCódigoReceita As String = ""

        ' The branch is chosen by the combo's exact text, including the number prefix, and not by
        ' the code passed in. Under the default Option Compare Binary the match is case-sensitive,
        ' so "01 - gps" matches no case and leaves every panel as it was.
        Select Case ComboCodTributo.Text
            ' DOC hides all four panels, so no tax-specific fields stay on screen or in the Tab
            ' path.
            Case "DOC"
                GroupDARF.Visible = False
                GroupFGTS.Visible = False
                GroupGPS.Visible = False
                ' Each branch that changes visibility sets this box by itself, next to the three
                ' groups. A new branch that changes visibility therefore needs all four
                ' assignments, or a control from the previous tax type stays on screen.
                txtGNRECodBarras.Visible = False
            ' Like GPS, this branch leaves panel visibility untouched. Both inner cases yield an
            ' empty string, so "8888" and every other code give the same result.
            Case "02 - DARF"
                ' CódigoReceita is Object, so with Option Strict Off each Case is a late-bound
                ' comparison. A numeric argument is compared numerically, so an Integer 2100
                ' matches "2100". A String is compared as text, so "02100" or "2100 " matches
                ' nothing. An argument of Nothing is treated as an empty string and matches no
                ' code.
                Select Case CódigoReceita
                    Case "8888"
                        RetornoCódigoReceita = ""
                    Case Else
                        RetornoCódigoReceita = ""
                End Select
            ' This branch sets no Visible property, so under GPS the panels stay as an earlier
            ' call left them.
            Case "01 - GPS"
                ' Codes are matched as text, and each result starts with the code followed by " -
                ' ". For example, "2100" gives "2100 - Empresas em Geral – CNPJ". Some entries use
                ' an en dash instead of a hyphen, so any comparison of these strings with list
                ' items has to use the same characters.
                Select Case CódigoReceita
                    ' As a worked case, "1104" stops here and returns the quarterly
                    ' individual-contributor text. "1105" passes every Case, so the empty string
                    ' set at the start is returned.
                    Case "1007"
                        RetornoCódigoReceita = "1007 - Contribuinte Individual - Recolhimento Mensal -NIT/PIS/PASEP"
                    Case "1104"
                        RetornoCódigoReceita = "1104 - Contribuinte Individual - Recolhimento Trimestral - NIT/PIS/PASEP"
                    Case "1406"
                        RetornoCódigoReceita = "1406 - Securado Facultativo - Recolhimento Mensal -NIT/PIS/PASEP"
                    Case "1457"
                        RetornoCódigoReceita = "1457 - Securado Facultativo - Recolhimento Trimestral - NIT/PIS/PASEP"
                    Case "1503"
                        RetornoCódigoReceita = "1503 - Securado Especial - Recolhimento Mensal – NIT/PIS/PASEP"
                    Case "1554"
                        RetornoCódigoReceita = "1554 - Securado Especial - Recolhimento Trimestral - NIT/PIS/PASEP"
                    Case "2003"
                        RetornoCódigoReceita = "2003 - Empresas Optantes pelo Simples – CNPJ"
                    Case "2100"
                        RetornoCódigoReceita = "2100 - Empresas em Geral – CNPJ"
                    Case "2208"
                        RetornoCódigoReceita = "2208 - Empresas em Geral – CEI"
                    Case "2631"
                        RetornoCódigoReceita = "2631 - Contribuição retida sobre a NF / Fatura da empresa prestadora de serviço – CNPJ"
                    Case "2909"
                        RetornoCódigoReceita = "2909 - Reclamatória Trabalhista – CNPJ"
                End Select
            ' Only the FGTS panel is shown here, and no description is produced for any FGTS code.
            Case "11 - FGTS-GEFIP"
                ' No inner Select runs under FGTS, so the code argument is never read. The result
                ' stays empty whatever is passed.
                GroupDARF.Visible = False
                GroupFGTS.Visible = True
                GroupGPS.Visible = False
                txtGNRECodBarras.Visible = False

            ' IPVA and DPVAT share one panel and one code table. "0" is the DPVAT payment, and "1"
            ' and "2" are single payments with and without discount. "3" to "8" are installments 1
            ' to 6, so installment n is code n + 2 (installment 4 is "6"). Any other code returns
            ' an empty string, but the panel is still shown.
            Case "07 - IPVA", "08 - DPVAT"
                ' IPVA and DPVAT share this Case, so both get the same visibility settings and the
                ' same code table, with nothing to tell them apart.
                GroupDARF.Visible = False
                GroupFGTS.Visible = False
                GroupGPS.Visible = False
                ' The barcode box is the only one of the four left visible, and GroupDARF,
                ' GroupFGTS and GroupGPS are all hidden. This holds whether or not the code below
                ' is found.
                txtGNRECodBarras.Visible = True
                ' The table reads only the code and not which of the two types is selected. So "0"
                ' under "07 - IPVA" still returns "0 - Pagamento de DPVAT".
                Select Case CódigoReceita
                    ' Each colon puts a Case and its assignment on one line. The codes are single
                    ' characters compared as text, so "03" or " 3" matches nothing, while a
                    ' numeric 3 matches "3" through the numeric comparison noted above.
                    Case "0" : RetornoCódigoReceita = "0 - Pagamento de DPVAT"
                    Case "1" : RetornoCódigoReceita = "1 - Parcela Única com desconto"
                    Case "2" : RetornoCódigoReceita = "2 - Parcela Única sem desconto"
                    Case "3" : RetornoCódigoReceita = "3 - Parcela Nº 1"
                    Case "4" : RetornoCódigoReceita = "4 - Parcela Nº 2"
                    Case "5" : RetornoCódigoReceita = "5 - Parcela Nº 3"
                    Case "6" : RetornoCódigoReceita = "6 - Parcela Nº 4"
                    Case "7" : RetornoCódigoReceita = "7 - Parcela Nº 5"
                    Case "8" : RetornoCódigoReceita = "8 - Parcela Nº 6"
                End Select
        End Select
        ' The result starts as an empty string, so every path that assigns nothing returns ""
        ' instead of Nothing.
        Return RetornoCódigoReceita
    End Function

#End Region

#Region "DADOS PARA PAGAMENTO DE FGTS - INICIO de Eventos"

    ''' <summary>
    ''' For the same key, KeyDown is raised before KeyPress. This body leaves e unchanged, so Enter
    ''' still reaches the KeyPress handler below and is turned into a Tab there.
    ''' </summary>
    Private Sub txtFGTSCompetência_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFGTSCompetência.KeyDown

    End Sub
    Private Sub txtFGTSCompetência_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFGTSCompetência.KeyPress
        ' Enter is turned into a Tab keystroke so focus moves to the next control in TabIndex
        ' order. Every KeyPress handler below uses this same line. Keys.Enter is 13, so
        ' Convert.ToChar gives the carriage return that KeyPress reports for Enter. SendKeys
        ' queues the keystroke to the active window, so the move happens after this handler
        ' returns. e.Handled stays False, so the control still receives the Enter character
        ' itself.
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFGTSCompetência_MouseDown(sender As Object, e As MouseEventArgs) Handles txtFGTSCompetência.MouseDown

    End Sub

    ''' <summary>
    ''' TextChanged is raised for text assigned from code as well as for typing. Any logic placed
    ''' here would therefore also run when the field is filled programmatically.
    ''' </summary>
    Private Sub txtFGTSCompetência_TextChanged(sender As Object, e As EventArgs) Handles txtFGTSCompetência.TextChanged

    End Sub

    ''' <summary>
    ''' Only Enter is acted on. Every other character passes through to the box untouched, so this
    ''' handler does no digit filtering or masking of the CNPJ.
    ''' </summary>
    Private Sub txtFGTSCnpj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFGTSCnpj.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFGTSCnpj_TextChanged(sender As Object, e As EventArgs) Handles txtFGTSCnpj.TextChanged

    End Sub

    ''' <summary>
    ''' Arrow keys used to change this combo's selected item raise no KeyPress, because they are not
    ''' character keys. So only Enter is intercepted here, and list navigation works as usual.
    ''' </summary>
    Private Sub comboFGTSCodReceita_KeyPress(sender As Object, e As KeyPressEventArgs) Handles comboFGTSCodReceita.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub comboFGTSCodReceita_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboFGTSCodReceita.SelectedIndexChanged

    End Sub

    Private Sub txtFGTSID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFGTSID.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFGTSID_TextChanged(sender As Object, e As EventArgs) Handles txtFGTSID.TextChanged

    End Sub

    ''' <summary>
    ''' The Tab is sent without reading the box's text, so a partly typed value is left exactly as
    ''' typed when focus moves on.
    ''' </summary>
    Private Sub txtFGTSAliqFGTS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFGTSAliqFGTS.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFGTSAliqFGTS_TextChanged(sender As Object, e As EventArgs) Handles txtFGTSAliqFGTS.TextChanged

    End Sub

    Private Sub txtFGTSQtdeFunc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFGTSQtdeFunc.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFGTSQtdeFunc_TextChanged(sender As Object, e As EventArgs) Handles txtFGTSQtdeFunc.TextChanged

    End Sub

    Private Sub txtFGTSSimples_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFGTSSimples.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFGTSSimples_TextChanged(sender As Object, e As EventArgs) Handles txtFGTSSimples.TextChanged

    End Sub

    ''' <summary>
    ''' As with the competence field, KeyDown comes first and changes nothing, so Enter is still
    ''' seen by the KeyPress handler of this control.
    ''' </summary>
    Private Sub txtFGTSVencimento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFGTSVencimento.KeyDown

    End Sub

    ''' <summary>
    ''' This control raises ValueChanged instead of TextChanged, so it holds a value rather than
    ''' free text. The Enter check reads only e.KeyChar, so it works the same on this control as on
    ''' the text boxes.
    ''' </summary>
    Private Sub txtFGTSVencimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFGTSVencimento.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFGTSVencimento_ValueChanged(sender As Object, e As EventArgs) Handles txtFGTSVencimento.ValueChanged

    End Sub

    Private Sub txtFGTSValorPrincipal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFGTSValorPrincipal.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFGTSValorPrincipal_TextChanged(sender As Object, e As EventArgs) Handles txtFGTSValorPrincipal.TextChanged

    End Sub

    Private Sub txtFGTSMulta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFGTSMulta.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFGTSMulta_TextChanged(sender As Object, e As EventArgs) Handles txtFGTSMulta.TextChanged

    End Sub

    Private Sub txtFGTSJuros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFGTSJuros.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFGTSJuros_TextChanged(sender As Object, e As EventArgs) Handles txtFGTSJuros.TextChanged

    End Sub

    Private Sub txtFGTSValorTotal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFGTSValorTotal.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFGTSValorTotal_TextChanged(sender As Object, e As EventArgs) Handles txtFGTSValorTotal.TextChanged

    End Sub

    Private Sub txtFGTSNome_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFGTSNome.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFGTSNome_TextChanged(sender As Object, e As EventArgs) Handles txtFGTSNome.TextChanged

    End Sub

    ''' <summary>
    ''' Any input that ends with an Enter keystroke, typed or sent by a device, fills this box and
    ''' then moves focus to the next field.
    ''' </summary>
    Private Sub txtFGTSBarras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFGTSBarras.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFGTSBarras_TextChanged(sender As Object, e As EventArgs) Handles txtFGTSBarras.TextChanged

    End Sub

    Private Sub txtFGTSConectSocial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFGTSConectSocial.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFGTSConectSocial_TextChanged(sender As Object, e As EventArgs) Handles txtFGTSConectSocial.TextChanged

    End Sub

    Private Sub txtFGTSConectSocialDC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFGTSConectSocialDC.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFGTSConectSocialDC_TextChanged(sender As Object, e As EventArgs) Handles txtFGTSConectSocialDC.TextChanged

    End Sub

#End Region 'FINAL do Pagamento de FGTS

#Region "DADOS PARA PAGAMENTO DE GPS - INICIO de Eventos"

    ''' <summary>
    ''' Tab skips controls that are not visible, so Enter only walks through the panel being shown.
    ''' From the last visible field it goes to the next visible control in tab order. Reordering
    ''' TabIndex in the designer changes where Enter lands.
    ''' </summary>
    Private Sub txtGPSCompetencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGPSCompetencia.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGPSCompetencia_TextChanged(sender As Object, e As EventArgs) Handles txtGPSCompetencia.TextChanged

    End Sub

    Private Sub txtGPSIdentificador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGPSIdentificador.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGPSIdentificador_TextChanged(sender As Object, e As EventArgs) Handles txtGPSIdentificador.TextChanged

    End Sub

    ''' <summary>
    ''' Like the FGTS due-date control, this one reports ValueChanged, and the Enter step is the
    ''' same one-line check on e.KeyChar.
    ''' </summary>
    Private Sub txtGPSVencimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGPSVencimento.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGPSVencimento_ValueChanged(sender As Object, e As EventArgs) Handles txtGPSVencimento.ValueChanged

    End Sub

    Private Sub txtGPSValorPrincipal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGPSValorPrincipal.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGPSValorPrincipal_TextChanged(sender As Object, e As EventArgs) Handles txtGPSValorPrincipal.TextChanged

    End Sub

    Private Sub txtGPSValorOutros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGPSValorOutros.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGPSValorOutros_TextChanged(sender As Object, e As EventArgs) Handles txtGPSValorOutros.TextChanged

    End Sub

    Private Sub txtGPSMultaJuros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGPSMultaJuros.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGPSMultaJuros_TextChanged(sender As Object, e As EventArgs) Handles txtGPSMultaJuros.TextChanged

    End Sub

    Private Sub txtGPSValorTotal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGPSValorTotal.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGPSValorTotal_TextChanged(sender As Object, e As EventArgs) Handles txtGPSValorTotal.TextChanged

    End Sub

    Private Sub txtGPSNome_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGPSNome.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGPSNome_TextChanged(sender As Object, e As EventArgs) Handles txtGPSNome.TextChanged

    End Sub

#End Region 'FINAL do Pagamento de GPS

#Region "DADOS PARA PAGAMENTO DE DPVAT - INICIO de Eventos"

    ''' <summary>
    ''' Each DPVAT handler repeats the same Enter-to-Tab line. A change to that behaviour has to be
    ''' made in every KeyPress handler of this section, and of the other sections too.
    ''' </summary>
    Private Sub TxtDPVATExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDPVATExercicio.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub TxtDPVATExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtDPVATExercicio.TextChanged

    End Sub

    Private Sub TxtDPVATCNPJ_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDPVATCNPJ.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub TxtDPVATCNPJ_TextChanged(sender As Object, e As EventArgs) Handles TxtDPVATCNPJ.TextChanged

    End Sub

    ''' <summary>
    ''' Despite the Txt prefix, this control raises SelectedIndexChanged, so it is a list control.
    ''' Enter here moves focus on and leaves the chosen item as it is.
    ''' </summary>
    Private Sub TxtDPVATUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDPVATUF.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub TxtDPVATUF_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TxtDPVATUF.SelectedIndexChanged

    End Sub

    Private Sub TxtDPVATCodMun_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDPVATCodMun.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub TxtDPVATCodMun_TextChanged(sender As Object, e As EventArgs) Handles TxtDPVATCodMun.TextChanged

    End Sub

    Private Sub TxtDPVATRenavan_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDPVATRenavan.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub TxtDPVATRenavan_TextChanged(sender As Object, e As EventArgs) Handles TxtDPVATRenavan.TextChanged

    End Sub

    Private Sub TxtDPVATPlaca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDPVATPlaca.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Leave is raised when focus exits the box. That includes the exit caused by the Tab that the
    ''' KeyPress handler above sends, so anything placed here would also run after Enter.
    ''' </summary>
    Private Sub TxtDPVATPlaca_Leave(sender As Object, e As EventArgs) Handles TxtDPVATPlaca.Leave

    End Sub

    Private Sub TxtDPVATPlaca_RightToLeftChanged(sender As Object, e As EventArgs) Handles TxtDPVATPlaca.RightToLeftChanged

    End Sub

    Private Sub TxtDPVATPlaca_TextChanged(sender As Object, e As EventArgs) Handles TxtDPVATPlaca.TextChanged

    End Sub

    ''' <summary>
    ''' As with the FGTS code combo, only the Enter character is handled. Choosing a payment option
    ''' with the arrow keys raises no KeyPress.
    ''' </summary>
    Private Sub ComboDPVATPagamentos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboDPVATPagamentos.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub ComboDPVATPagamentos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboDPVATPagamentos.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The due date and payment date pickers both report ValueChanged. Enter moves from one to the
    ''' next in TabIndex order without reading either date.
    ''' </summary>
    Private Sub TxtDPVATVencimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDPVATVencimento.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub TxtDPVATVencimento_ValueChanged(sender As Object, e As EventArgs) Handles TxtDPVATVencimento.ValueChanged

    End Sub

    Private Sub TxtDPVATPagamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDPVATPagamento.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub TxtDPVATPagamento_ValueChanged(sender As Object, e As EventArgs) Handles TxtDPVATPagamento.ValueChanged

    End Sub

    Private Sub TxtDPVATValorTotal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDPVATValorTotal.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub TxtDPVATValorTotal_TextChanged(sender As Object, e As EventArgs) Handles TxtDPVATValorTotal.TextChanged

    End Sub

    Private Sub TxtDPVATDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDPVATDesconto.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub TxtDPVATDesconto_TextChanged(sender As Object, e As EventArgs) Handles TxtDPVATDesconto.TextChanged

    End Sub

    Private Sub txtDPVATJuros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDPVATJuros.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtDPVATJuros_TextChanged(sender As Object, e As EventArgs) Handles txtDPVATJuros.TextChanged

    End Sub

    Private Sub txtDPVATValorPago_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDPVATValorPago.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtDPVATValorPago_TextChanged(sender As Object, e As EventArgs) Handles txtDPVATValorPago.TextChanged

    End Sub

    Private Sub TxtDPVATNome_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDPVATNome.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub TxtDPVATNome_TextChanged(sender As Object, e As EventArgs) Handles TxtDPVATNome.TextChanged

    End Sub

#End Region 'FINAL do Pagamento de DPVAT

#Region "DADOS PARA PAGAMENTO DE DARF - INICIO de Eventos"

    Private Sub TxtDARFApuração_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDARFApuração.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub TxtDARFApuração_ValueChanged(sender As Object, e As EventArgs) Handles TxtDARFApuração.ValueChanged

    End Sub

    Private Sub TxtDARFCNPJ_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDARFCNPJ.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub TxtDARFCNPJ_TextChanged(sender As Object, e As EventArgs) Handles TxtDARFCNPJ.TextChanged

    End Sub

    ''' <summary>
    ''' The lookup above returns an empty string for every DARF code. So the text of the items in
    ''' this list does not come from that function.
    ''' </summary>
    Private Sub TxtDARFCodReceita_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDARFCodReceita.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub TxtDARFCodReceita_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TxtDARFCodReceita.SelectedIndexChanged

    End Sub

    Private Sub TxtDARFReferência_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDARFReferência.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub TxtDARFReferência_TextChanged(sender As Object, e As EventArgs) Handles TxtDARFReferência.TextChanged

    End Sub

    Private Sub txtDARFVencimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDARFVencimento.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtDARFVencimento_ValueChanged(sender As Object, e As EventArgs) Handles txtDARFVencimento.ValueChanged

    End Sub

    Private Sub txtDARFValorPrincipal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDARFValorPrincipal.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtDARFValorPrincipal_TextChanged(sender As Object, e As EventArgs) Handles txtDARFValorPrincipal.TextChanged

    End Sub

    Private Sub txtDARFMulta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDARFMulta.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtDARFMulta_TextChanged(sender As Object, e As EventArgs) Handles txtDARFMulta.TextChanged

    End Sub

    Private Sub txtDARFJuros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDARFJuros.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtDARFJuros_TextChanged(sender As Object, e As EventArgs) Handles txtDARFJuros.TextChanged

    End Sub

    Private Sub txtDARFValorTotal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDARFValorTotal.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtDARFValorTotal_TextChanged(sender As Object, e As EventArgs) Handles txtDARFValorTotal.TextChanged

    End Sub

    Private Sub txtDARFNome_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDARFNome.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtDARFNome_TextChanged(sender As Object, e As EventArgs) Handles txtDARFNome.TextChanged

    End Sub

#End Region 'FINAL do Pagamento de DARF

#Region "DADOS PARA PAGAMENTO DE IPTU (GARE) - INICIO de Eventos"

    ''' <summary>
    ''' This picker sits in the GARE section and reports ValueChanged like the other date controls.
    ''' Its Enter handling is the same single line.
    ''' </summary>
    Private Sub DateTimePicker1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged

    End Sub

    Private Sub txtGARECNPJ_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGARECNPJ.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGARECNPJ_TextChanged(sender As Object, e As EventArgs) Handles txtGARECNPJ.TextChanged

    End Sub

    Private Sub txtGAREIEstadual_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGAREIEstadual.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGAREIEstadual_TextChanged(sender As Object, e As EventArgs) Handles txtGAREIEstadual.TextChanged

    End Sub

    ''' <summary>
    ''' Only the Enter character is intercepted, so the revenue-code item can still be changed with
    ''' the arrow keys before Enter moves focus on.
    ''' </summary>
    Private Sub ComboGARECodReceita_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboGARECodReceita.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub ComboGARECodReceita_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboGARECodReceita.SelectedIndexChanged

    End Sub

    Private Sub txtGAREReferência_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGAREReferência.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGAREReferência_TextChanged(sender As Object, e As EventArgs) Handles txtGAREReferência.TextChanged

    End Sub

    Private Sub txtGAREDivEtiqueta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGAREDivEtiqueta.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGAREDivEtiqueta_TextChanged(sender As Object, e As EventArgs) Handles txtGAREDivEtiqueta.TextChanged

    End Sub

    Private Sub txtGAREParcelaNotificação_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGAREParcelaNotificação.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGAREParcelaNotificação_TextChanged(sender As Object, e As EventArgs) Handles txtGAREParcelaNotificação.TextChanged

    End Sub

    Private Sub txtGAREVencimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGAREVencimento.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGAREVencimento_ValueChanged(sender As Object, e As EventArgs) Handles txtGAREVencimento.ValueChanged

    End Sub

    Private Sub txtGAREValorPrincipal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGAREValorPrincipal.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGAREValorPrincipal_TextChanged(sender As Object, e As EventArgs) Handles txtGAREValorPrincipal.TextChanged

    End Sub

    Private Sub txtGAREMulta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGAREMulta.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGAREMulta_TextChanged(sender As Object, e As EventArgs) Handles txtGAREMulta.TextChanged

    End Sub

    Private Sub txtGAREJuros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGAREJuros.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGAREJuros_TextChanged(sender As Object, e As EventArgs) Handles txtGAREJuros.TextChanged

    End Sub

    ''' <summary>
    ''' The total box is handled like any other field. Enter moves focus on without reading or
    ''' changing the amount shown.
    ''' </summary>
    Private Sub txtGAREVAlorTotal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGAREVAlorTotal.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGAREVAlorTotal_TextChanged(sender As Object, e As EventArgs) Handles txtGAREVAlorTotal.TextChanged

    End Sub

    ''' <summary>
    ''' This is the last handler in the class. Because SendKeys sends the Tab to whichever window is
    ''' active, the focus change stays on this form only while the form keeps focus.
    ''' </summary>
    Private Sub txtGARENome_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGARENome.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtGARENome_TextChanged(sender As Object, e As EventArgs) Handles txtGARENome.TextChanged

    End Sub

#End Region 'FINAL do Pagamento de IPTU (GARE)
End Class

#Region "FUNÇÕES Criação de Arquivo REMESSA FGTS"

#End Region 'Funções de arquivo de remessa de FGTS
