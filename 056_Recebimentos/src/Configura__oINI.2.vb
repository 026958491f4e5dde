' Saves the settings form: when its save button is clicked, every check box and text field is
' written into INI sections through EscreveIni, and the three e-mail message templates are
' overwritten in text files beside the application. Check boxes are stored as the letters "S" or
' "N", and text fields are stored trimmed. Six bank sections each receive the same sixteen keys
' from their own group of fields. After the INI writes, the template files are rewritten and the
' form closes. The remaining handlers make Enter act like Tab in the first bank group's fields;
' the rest are bound to controls but hold no code.
Imports System.IO
Imports System.Data.OleDb
Imports System.Net.Mail
Partial Public Class ConfiguraçãoINI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes everything at once, with no validation of any field, in a fixed order: INI keys
    ''' first, then the three template files, then Close. Each EscreveIni call overwrites the stored
    ''' value for its key, so a field left empty is saved as an empty value rather than keeping the
    ''' old one.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Every check box handled below follows this pattern: checked stores "S" and unchecked
        ' stores "N", so flag keys only ever hold one of those two letters. LimparTela goes to the
        ' "boleto" section, not to "recebimentos" like most flags.
        If CheckLimparTela.Checked = True Then
            EscreveIni("boleto", "LimparTela", "S")
        Else
            EscreveIni("boleto", "LimparTela", "N")
        End If



        If checkExibirSaldo.Checked = True Then
            EscreveIni("recebimentos", "ExibirSaldo", "S")
        Else
            EscreveIni("recebimentos", "ExibirSaldo", "N")
        End If

        ' Both branches write the same seven mail keys, so the INI ends up with a full mail set
        ' whichever way this box is set.
        If CheckLocaweb.Checked = True Then
            EscreveIni("recebimentos", "email", Trim(txtemail.Text))
            ' With this box checked, fixed server, port and timeout values are saved, and
            ' whatever is typed in txtsmtp, txtporta and txttimeout is ignored. The account,
            ' e-mail and copy addresses still come from the form.
            EscreveIni("recebimentos", "usuario", Trim(txtusuario.Text))
            EscreveIni("recebimentos", "senha", Trim(txtsenha.Text))
            EscreveIni("recebimentos", "copia", Trim(txtcopia.Text))
            EscreveIni("recebimentos", "smtp", "smtplw.com.br")
            EscreveIni("recebimentos", "porta", "587")
            EscreveIni("recebimentos", "timeout", "60000")
        Else
            ' Server, port and timeout are taken as typed. Porta and timeout are stored as text
            ' with no numeric check, so a blank or non-numeric entry is saved unchanged.
            EscreveIni("recebimentos", "email", Trim(txtemail.Text))
            EscreveIni("recebimentos", "usuario", Trim(txtusuario.Text))
            EscreveIni("recebimentos", "senha", Trim(txtsenha.Text))
            EscreveIni("recebimentos", "copia", Trim(txtcopia.Text))
            EscreveIni("recebimentos", "smtp", Trim(txtsmtp.Text))
            EscreveIni("recebimentos", "porta", Trim(txtporta.Text))
            EscreveIni("recebimentos", "timeout", Trim(txttimeout.Text))
        End If

        ' DataAgendamento is rewritten in both branches. When checked it stores the picker's date,
        ' and when unchecked it stores today's date. CStr formats the date using the machine's
        ' regional settings, so the stored text depends on the culture it was saved under.
        If CheckVerificarAGendamentos.Checked = True Then
            EscreveIni("recebimentos", "VerificarAgendamentos", "S")
            EscreveIni("recebimentos", "DataAgendamento", CStr(DataAgendamento.Value))
        Else
            EscreveIni("recebimentos", "VerificarAgendamentos", "N")
            EscreveIni("recebimentos", "DataAgendamento", CStr(Today))
        End If

        ' The ssl and autenticar flags are written separately from the mail branch above. Even
        ' with the fixed server values, TLS and authentication come only from these two boxes.
        If CheckSSL.Checked = True Then
            EscreveIni("recebimentos", "ssl", "S")
        Else
            EscreveIni("recebimentos", "ssl", "N")
        End If
        If CheckAutenticar.Checked = True Then
            EscreveIni("recebimentos", "autenticar", "S")
        Else
            EscreveIni("recebimentos", "autenticar", "N")
        End If

        ' The default-bank value is free text saved to the "Boleto-padrao" section. Nothing here
        ' checks that it names one of the six bank sections written below.
        EscreveIni("Boleto-padrao", "Boleto", Trim(TextBoletoPadrão.Text))

        ' The key name is written with this exact casing, "UtilizarAPi".
        If CheckAPI.Checked = True Then
            EscreveIni("recebimentos", "UtilizarAPi", "S")
        Else
            EscreveIni("recebimentos", "UtilizarAPi", "N")
        End If

        If CheckContaContábil.Checked = True Then
            EscreveIni("recebimentos", "contacontabil", "S")
        Else
            EscreveIni("recebimentos", "contacontabil", "N")
        End If

        If CheckCompletarDoc.Checked = True Then
            EscreveIni("recebimentos", "CompletarAutoDocumento", "S")
        Else
            EscreveIni("recebimentos", "CompletarAutoDocumento", "N")
        End If

        If CheckExplorar.Checked = True Then
            EscreveIni("recebimentos", "ExplorarRecebimentos", "S")
        Else
            EscreveIni("recebimentos", "ExplorarRecebimentos", "N")
        End If

        If CheckExibirBoleto.Checked = True Then
            ' ExibirBoleto and ImprimirBoleto live in "Boleto-padrao", alongside the default bank,
            ' not in "recebimentos".
            EscreveIni("Boleto-padrao", "ExibirBoleto", "S")
        Else
            EscreveIni("Boleto-padrao", "ExibirBoleto", "N")
        End If

        If CheckImprimirBoleto.Checked = True Then
            EscreveIni("Boleto-padrao", "ImprimirBoleto", "S")
        Else
            EscreveIni("Boleto-padrao", "ImprimirBoleto", "N")
        End If

        ' The control name is spelled "Blequear", but the key written is "BloquearExclusao".
        If CheckBlequearExcluir.Checked = True Then
            EscreveIni("recebimentos", "BloquearExclusao", "S")
        Else
            EscreveIni("recebimentos", "BloquearExclusao", "N")
        End If

        ' A checked CheckPermiteAlterar stores "S" under the key BloquearAlteracao, so the box's
        ' state maps directly to that key as written.
        If CheckPermiteAlterar.Checked = True Then
            EscreveIni("recebimentos", "BloquearAlteracao", "S")
        Else
            EscreveIni("recebimentos", "BloquearAlteracao", "N")
        End If

        ' The section name here is spelled "Recebimentos" with a capital R, unlike the lowercase
        ' "recebimentos" used elsewhere. The folder path is stored as typed, without checking that
        ' it exists.
        EscreveIni("Recebimentos", "PastaPublica", Trim(txtPastaPúbica.Text.Trim))

        ' Each bank section receives sixteen keys: banco, agencia, digitoagencia, conta,
        ' digitoconta, carteira, instrucao1 to instrucao7, PercMulta, PercJurosMora and
        ' NossoNumero. A new bank needs the same sixteen writes under its own section name.
        EscreveIni("Boleto-Bradesco", "banco", Trim(TxtBanco.Text))
        EscreveIni("Boleto-Bradesco", "agencia", Trim(txtagencia.Text))
        EscreveIni("Boleto-Bradesco", "digitoagencia", Trim(txtdigitoagencia.Text))
        EscreveIni("Boleto-Bradesco", "conta", Trim(txtconta.Text))
        EscreveIni("Boleto-Bradesco", "digitoconta", Trim(txtdigconta.Text))
        EscreveIni("Boleto-Bradesco", "carteira", Trim(txtcarteira.Text))
        EscreveIni("Boleto-Bradesco", "instrucao1", Trim(txtInstr1.Text))
        EscreveIni("Boleto-Bradesco", "instrucao2", Trim(txtinstr2.Text))
        EscreveIni("Boleto-Bradesco", "instrucao3", Trim(txtinstr3.Text))
        EscreveIni("Boleto-Bradesco", "instrucao4", Trim(txtinstr4.Text))
        EscreveIni("Boleto-Bradesco", "instrucao5", Trim(txtinstr5.Text))
        EscreveIni("Boleto-Bradesco", "instrucao6", Trim(txtinstr6.Text))
        EscreveIni("Boleto-Bradesco", "instrucao7", Trim(txtinstr7.Text))
        ' Penalty and interest rates are stored as the typed text, so a value like "2,5" is saved
        ' exactly so. Any parsing is left to whoever reads the key.
        EscreveIni("Boleto-Bradesco", "PercMulta", Trim(txtBradPercMulta.Text))
        EscreveIni("Boleto-Bradesco", "PercJurosMora", Trim(txtBradPercJuros.Text))
        EscreveIni("Boleto-Bradesco", "NossoNumero", Trim(TxtBradescoNossoNúmero.Text))

        '*********** Boletos de Cobrança
        EscreveIni("Boleto-Itau", "banco", Trim(TxtbancoItau.Text))
        EscreveIni("Boleto-Itau", "agencia", Trim(txtagenciaItau.Text))
        EscreveIni("Boleto-Itau", "digitoagencia", Trim(txtdigitoAgenciaItau.Text))
        EscreveIni("Boleto-Itau", "conta", Trim(txtcontaItau.Text))
        EscreveIni("Boleto-Itau", "digitoconta", Trim(txtDigitoContaItau.Text))
        EscreveIni("Boleto-Itau", "carteira", Trim(txtCarteiraItau.Text))
        EscreveIni("Boleto-Itau", "instrucao1", Trim(txtInstr1Itau.Text))
        EscreveIni("Boleto-Itau", "instrucao2", Trim(txtInstr2Itau.Text))
        EscreveIni("Boleto-Itau", "instrucao3", Trim(txtInstr3Itau.Text))
        EscreveIni("Boleto-Itau", "instrucao4", Trim(txtInstr4Itau.Text))
        EscreveIni("Boleto-Itau", "instrucao5", Trim(txtInstr5Itau.Text))
        EscreveIni("Boleto-Itau", "instrucao6", Trim(txtInstr6Itau.Text))
        EscreveIni("Boleto-Itau", "instrucao7", Trim(txtInstr7Itau.Text))
        EscreveIni("Boleto-Itau", "PercMulta", Trim(txtPercMulta.Text))
        EscreveIni("Boleto-Itau", "PercJurosMora", Trim(txtPercJuros.Text))
        EscreveIni("Boleto-Itau", "NossoNumero", Trim(TxtItauNossoNúmero.Text))

        'Caixa
        EscreveIni("Boleto-caixa", "banco", Trim(TextBancoCaixa.Text))
        EscreveIni("Boleto-caixa", "agencia", Trim(TextAgenciaCaixa.Text))
        EscreveIni("Boleto-caixa", "digitoagencia", Trim(TextDigitoAgenciaCaixa.Text))
        EscreveIni("Boleto-caixa", "conta", Trim(TextContaCaixa.Text))
        EscreveIni("Boleto-caixa", "digitoconta", Trim(TextDigitoContaCaixa.Text))
        EscreveIni("Boleto-caixa", "carteira", Trim(TextCarteiraCaixa.Text))
        EscreveIni("Boleto-caixa", "instrucao1", Trim(TextInstr1Caixa.Text))
        EscreveIni("Boleto-caixa", "instrucao2", Trim(TextInstr2Caixa.Text))
        EscreveIni("Boleto-caixa", "instrucao3", Trim(TextInstr3Caixa.Text))
        EscreveIni("Boleto-caixa", "instrucao4", Trim(TextInstr4Caixa.Text))
        EscreveIni("Boleto-caixa", "instrucao5", Trim(TextInstr5Caixa.Text))
        EscreveIni("Boleto-caixa", "instrucao6", Trim(TextInstr6Caixa.Text))
        EscreveIni("Boleto-caixa", "instrucao7", Trim(TextInstr7Caixa.Text))
        EscreveIni("Boleto-caixa", "PercMulta", Trim(txtCaixaPercMulta.Text))
        EscreveIni("Boleto-caixa", "PercJurosMora", Trim(TxtCaixaPercJuros.Text))
        EscreveIni("Boleto-caixa", "NossoNumero", Trim(TxtCaixaNossoNúmero.Text))

        'Santander
        EscreveIni("Boleto-santander", "banco", Trim(TxtBancoSantander.Text))
        EscreveIni("Boleto-santander", "agencia", Trim(txtAgenciaSantander.Text))
        EscreveIni("Boleto-santander", "digitoagencia", Trim(txtdigAgenciaSantander.Text))
        EscreveIni("Boleto-santander", "conta", Trim(txtContaSantander.Text))
        EscreveIni("Boleto-santander", "digitoconta", Trim(txtdigContaSantander.Text))
        EscreveIni("Boleto-santander", "carteira", Trim(txtCarteiraSantander.Text))
        EscreveIni("Boleto-santander", "instrucao1", Trim(txtInstr1Santander.Text))
        EscreveIni("Boleto-santander", "instrucao2", Trim(txtInstr2Santander.Text))
        EscreveIni("Boleto-santander", "instrucao3", Trim(txtInstr3Santander.Text))
        EscreveIni("Boleto-santander", "instrucao4", Trim(txtInstr4Santander.Text))
        EscreveIni("Boleto-santander", "instrucao5", Trim(txtInstr5Santander.Text))
        EscreveIni("Boleto-santander", "instrucao6", Trim(txtInstr6santander.Text))
        EscreveIni("Boleto-santander", "instrucao7", Trim(txtInstr7Santander.Text))
        EscreveIni("Boleto-santander", "PercMulta", Trim(txtSantanderPercMulta.Text))
        EscreveIni("Boleto-santander", "PercJurosMora", Trim(txtSantanderPercJuros.Text))
        EscreveIni("Boleto-santander", "NossoNumero", Trim(TxtSantanderNossoNúmero.Text))

        'Banco do Brasil
        EscreveIni("Boleto-brasil", "banco", Trim(txtBancoBrasil.Text))
        EscreveIni("Boleto-brasil", "agencia", Trim(txtAgenciaBrasil.Text))
        EscreveIni("Boleto-brasil", "digitoagencia", Trim(txtDigAgenciaBrasil.Text))
        EscreveIni("Boleto-brasil", "conta", Trim(txtContaBrasil.Text))
        EscreveIni("Boleto-brasil", "digitoconta", Trim(txtdigContaBrasil.Text))
        EscreveIni("Boleto-brasil", "carteira", Trim(txtCarteiraBrasil.Text))
        EscreveIni("Boleto-brasil", "instrucao1", Trim(txtInstr1Brasil.Text))
        EscreveIni("Boleto-brasil", "instrucao2", Trim(txtInstr2Brasil.Text))
        EscreveIni("Boleto-brasil", "instrucao3", Trim(txtInstr3Brasil.Text))
        EscreveIni("Boleto-brasil", "instrucao4", Trim(txtInstr4Brasil.Text))
        EscreveIni("Boleto-brasil", "instrucao5", Trim(txtInstr5Brasil.Text))
        EscreveIni("Boleto-brasil", "instrucao6", Trim(txtInstr6Brasil.Text))
        EscreveIni("Boleto-brasil", "instrucao7", Trim(txtInstr7Brasil.Text))
        EscreveIni("Boleto-brasil", "PercMulta", Trim(txtBrasilPercMulta.Text))
        EscreveIni("Boleto-brasil", "PercJurosMora", Trim(txtBrasilPercJuros.Text))

        EscreveIni("Boleto-brasil", "NossoNumero", Trim(TxtBrasilNossoNúmero.Text))

        'Boleto-Inter
        EscreveIni("Boleto-Inter", "banco", Trim(txtbancointer.Text))
        EscreveIni("Boleto-Inter", "agencia", Trim(txtAgenciaInter.Text))
        EscreveIni("Boleto-Inter", "digitoagencia", Trim(txtDigAgenciaInter.Text))
        EscreveIni("Boleto-Inter", "conta", Trim(txtContaInter.Text))
        EscreveIni("Boleto-Inter", "digitoconta", Trim(txtdigContaInter.Text))
        EscreveIni("Boleto-Inter", "carteira", Trim(txtCarteiraInter.Text))
        EscreveIni("Boleto-Inter", "instrucao1", Trim(txtInstr1Inter.Text))
        EscreveIni("Boleto-Inter", "instrucao2", Trim(txtInstr2Inter.Text))
        EscreveIni("Boleto-Inter", "instrucao3", Trim(txtInstr3Inter.Text))
        EscreveIni("Boleto-Inter", "instrucao4", Trim(txtInstr4Inter.Text))
        EscreveIni("Boleto-Inter", "instrucao5", Trim(txtInstr5Inter.Text))
        EscreveIni("Boleto-Inter", "instrucao6", Trim(txtInstr6Inter.Text))
        EscreveIni("Boleto-Inter", "instrucao7", Trim(txtInstr7Inter.Text))
        EscreveIni("Boleto-Inter", "PercMulta", Trim(txtInterPercMulta.Text))
        EscreveIni("Boleto-Inter", "PercJurosMora", Trim(txtInterPercJuros.Text))
        EscreveIni("Boleto-Inter", "NossoNumero", Trim(TxtInterNossoNúmero.Text))

        '*********** Conta Contábil ********************
        EscreveIni("recebimentos", "ContaContabil", Trim(ComboContaContabil.Text))

        'atualizar o arquivo de msg

        If File.Exists(App_Path() & "\mensagemboleto.txt") Then
            ' StreamWriter opened on a path replaces the file's contents. WriteLine adds a line
            ' break after the box's text, so the file ends with a newline.
            Dim objReader1 As New StreamWriter(App_Path() & "\mensagemboleto.txt")
            objReader1.WriteLine(txtMsgEmail.Text)

            objReader1.Close()

        Else
            MessageBox.Show("Arquivo 'MensagemBoleto.Txt',não existe")
        End If

        ' Same pattern for the reminder template, taken from txtMsgEmailReenvio.
        If File.Exists(App_Path() & "\mensagemReenvioboleto.txt") Then
            Dim objReader1 As New StreamWriter(App_Path() & "\mensagemReenvioboleto.txt")
            objReader1.WriteLine(txtMsgEmailReenvio.Text)
            objReader1.Close()
        Else
            MessageBox.Show("Arquivo 'MensagemReenvioBoleto.Txt',não existe")
        End If

        ' Same pattern for the overdue template, taken from txtMsgEmailVencido.
        If File.Exists(App_Path() & "\mensagemAtrasoBoleto.txt") Then
            Dim objReader1 As New StreamWriter(App_Path() & "\mensagemAtrasoBoleto.txt")
            objReader1.WriteLine(txtMsgEmailVencido.Text)
            objReader1.Close()
        Else
            MessageBox.Show("Arquivo 'MensagemAtrasoBoleto.Txt',não existe")
        End If

        ' Close runs even when a template file was missing. By then all INI keys have already been
        ' written, so that part of the save is kept.
        Me.Close()


    End Sub

    ''' <summary>
    ''' Pressing Enter sends a Tab keystroke, which moves focus to the next control in tab order.
    ''' SendKeys goes to the active window, so this depends on the form having focus. e.Handled is
    ''' left unchanged.
    ''' </summary>
    Private Sub TxtBanco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBanco.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtBanco_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBanco.TextChanged

    End Sub

    ''' <summary>
    ''' Same Enter-as-Tab behaviour, for the agency field of the first bank group.
    ''' </summary>
    Private Sub txtagencia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtagencia.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtagencia_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtagencia.TextChanged

    End Sub

    Private Sub txtdigitoagencia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdigitoagencia.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtdigitoagencia_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdigitoagencia.TextChanged

    End Sub

    ''' <summary>
    ''' Same Enter-as-Tab behaviour for the account field. The Itau, Caixa, Santander, Brasil and
    ''' Inter fields have no such handler here.
    ''' </summary>
    Private Sub txtconta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtconta.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtconta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtconta.TextChanged

    End Sub

    Private Sub txtdigconta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdigconta.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtdigconta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdigconta.TextChanged

    End Sub

    Private Sub txtcarteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcarteira.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtcarteira_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtcarteira.TextChanged

    End Sub

    ''' <summary>
    ''' Same Enter-as-Tab behaviour, repeated for each of the seven instruction lines in this group.
    ''' </summary>
    Private Sub txtInstr1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInstr1.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtInstr1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInstr1.TextChanged

    End Sub

    Private Sub txtinstr2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtinstr2.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Bound to MouseLeave on txtinstr2; it runs on every pointer exit but has no statements.
    ''' </summary>
    Private Sub txtinstr2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtinstr2.MouseLeave


    End Sub

    Private Sub txtinstr2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtinstr2.TextChanged

    End Sub

    Private Sub txtinstr3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtinstr3.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtinstr3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtinstr3.TextChanged

    End Sub

    Private Sub txtinstr4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtinstr4.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtinstr4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtinstr4.TextChanged

    End Sub

    Private Sub txtinstr5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtinstr5.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtinstr5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtinstr5.TextChanged

    End Sub

    Private Sub txtinstr6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtinstr6.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtinstr6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtinstr6.TextChanged

    End Sub

    ''' <summary>
    ''' The last Enter-as-Tab handler; the tab order set on the form decides which control receives
    ''' focus after the seventh instruction line.
    ''' </summary>
    Private Sub txtinstr7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtinstr7.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtinstr7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtinstr7.TextChanged

    End Sub

    ''' <summary>
    ''' The method name does not match its control. The Handles clause binds it to
    ''' txtInstr3Itau.TextChanged, so renaming the method changes nothing, but removing the control
    ''' breaks the Handles clause.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInstr3Itau.TextChanged

    End Sub

    ''' <summary>
    ''' Bound by Handles to TxtSantanderNossoNúmero.TextChanged despite its name.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSantanderNossoNúmero.TextChanged

    End Sub

    ''' <summary>
    ''' Bound to clicks on Label36; a click currently produces no effect.
    ''' </summary>
    Private Sub Label36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label36.Click

    End Sub

    ''' <summary>
    ''' Bound to txtcopia.TextChanged despite its name. The copy address is read only at save time,
    ''' in Button1_Click.
    ''' </summary>
    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtcopia.TextChanged

    End Sub

    ''' <summary>
    ''' Bound to txtDigAgenciaInter.TextChanged despite its name.
    ''' </summary>
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDigAgenciaInter.TextChanged

    End Sub

    ''' <summary>
    ''' Bound to txtContaInter.TextChanged despite its name. Its value is saved only when Button1 is
    ''' clicked.
    ''' </summary>
    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtContaInter.TextChanged

    End Sub
End Class
