' Drives the customer form: the toolbar handler turns each button's tag into an action, such as
' browsing, new, save, delete, report, e-mail, search or exit. It also toggles the person/company
' layout and moves focus forward when Enter is pressed in fields. Browsing builds a query in the
' shared MySql field from the shared code ws_CodCliente and passes it to LocalizarClienteBotão.
' New and Limpar both start from LimparCaixas, which blanks every field and grid. New then
' overrides part of that reset for insertion.
Imports System.IO
Imports System.ServiceModel
Imports System.IO.Directory

Partial Public Class CadClientes
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "


#End Region

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' The Tag text picks the action, so tags must match these literals exactly, accents
        ' included ("Próximo", "Último", "Relatório"); a tag matching no case does nothing.
        Select Case e.Button.Tag.ToString
            Case "Primeiro"
                ' Primeiro and Último take the lowest or highest codigocliente with top 1, so they
                ' don't depend on ws_CodCliente.
                MySql = "select  top 1 * from Clientes order by codigocliente asc "
                LocalizarClienteBotão(MySql)
            Case "Próximo"
                ' Próximo changes the shared code before querying, but Anterior below only queries
                ' code minus one: with ws_CodCliente = 10, Próximo stores 11 and queries 11, while
                ' Anterior queries 9 and leaves 10 stored.
                ws_CodCliente = ws_CodCliente + 1
                MySql = "select  * FROM   Clientes where codigocliente = " & ws_CodCliente
                LocalizarClienteBotão(MySql)
            Case "Anterior"
                MySql = "select  * FROM   Clientes where codigocliente = " & (ws_CodCliente - 1)
                LocalizarClienteBotão(MySql)
            Case "Último"
                MySql = "select  top 1 * from Clientes order by codigocliente desc "
                LocalizarClienteBotão(MySql)
            Case "Novo"
                ' LimparCaixas enables txtCodigoCliente and disables the address and phone
                ' buttons, so the lines after it must run afterwards to flip those for a new
                ' record.
                LimparCaixas()
                btEnderecos.Enabled = True
                btTelefones.Enabled = True
                ' Marks the shared ws_opção field as insertion mode.
                ws_opção = "Incluir"
                txtCodigoCliente.Enabled = False
                Pesquisar.Enabled = False
                Email.Enabled = False
                Fisica.Checked = False
                Juridica.Checked = False
                Fisica.Enabled = True
                Juridica.Enabled = True
                GroupBox4.Enabled = True
                GroupBox5.Enabled = True
                Masc.Enabled = True
                Fem.Enabled = True
                Masc.Checked = False
                Fem.Checked = False

                ' Log line layout: timestamp, fixed module label, user name trimmed and padded
                ' with Space to 20 characters so columns line up (a 3-letter name gets 17 spaces),
                ' then the action text, appended to LOGWALLEG.dat under App_Path.
                MeuLog.log(String.Format(Now & " - Clientes         - " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - " & "Incluindo Novo Cliente. "), App_Path() & "LOGWALLEG.dat")
            Case "Salvar"
                ' The permission check comes before any control changes, so a refused save leaves
                ' the form untouched.
                If PermissãoParaAlterar = False Then
                    MsgBox("Usuário Não tem Permissão Para Alterar.", MsgBoxStyle.Critical)
                    Exit Sub
                Else
                    Pesquisar.Enabled = True
                    Email.Enabled = True
                    ' The save button is disabled while SalvarCliente runs so a second click can't
                    ' start another save, and re-enabled once it returns.
                    ToolBar1.Buttons("salvar").Enabled = False
                    SalvarCliente()
                    ToolBar1.Buttons("salvar").Enabled = True
                End If

            Case "Excluir"
                ' Deleting is gated the same way as saving, on PermissãoParaExcluir.
                If PermissãoParaExcluir = False Then

                    MsgBox("Usuário Não tem Permissão Para Excluir.", MsgBoxStyle.Critical)
                    Exit Sub
                Else
                    ExcluirCliente()
                End If
            Case "Relatório"
                ' The report is a separate program under App_Path; it runs only if the file exists
                ' and gets the company code as its single command-line argument.
                If File.Exists(App_Path() & "\RelatorioClientes.ex") = True Then
                    Shell(App_Path() & "\RelatorioClientes.ex " & CódigoDaEmpresa, AppWinStyle.NormalFocus)
                Else
                    MsgBox("Relatório de Clientes não encontrado.", MsgBoxStyle.Critical)
                End If

            Case "Sair"
                ' End stops the whole process at once, so the shared connection is closed and its
                ' string cleared first.
                If Conexao.State = ConnectionState.Open Then

                    Conexao.Close()
                End If
                ConnectionString = Nothing
                End
            Case "Ajuda"
                ' Opens the help page in whatever handler the system has registered for web
                ' addresses.
                Process.Start("http://www.manual.example/Manual%20-%20Sistema_arquivos/Page418.htm")
            Case "Contatos"
                ContatosPeriodo.Show()
            Case "Email"
                ' Filling both the start and end of the code and name ranges with the current
                ' customer makes the e-mail form cover just this one customer.
                EnvioEmail.txtCodigoInicial.Text = txtCodigoCliente.Text
                EnvioEmail.txtCodigoFinal.Text = txtCodigoCliente.Text
                EnvioEmail.txtClienteInicial.Text = txtNome.Text
                EnvioEmail.txtClienteFinal.Text = txtNome.Text

                EnvioEmail.Show()
            Case "Pesquisar"
                ' The wait cursor shows only while the search form is being shown, since Show
                ' returns without waiting for it to close.
                Cursor = Cursors.WaitCursor
                ExplorarClientes.Show()
                Cursor = Cursors.Default
            Case "Limpar"
                LimparCaixas()
        End Select
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on unchecking as well as checking, so this company layout is applied
    ''' whenever Juridica changes state. That includes being cleared by LimparCaixas, which is why
    ''' LimparCaixas re-enables the gender controls afterwards.
    ''' </summary>
    Private Sub Juridica_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Juridica.CheckedChanged
        ' Gender doesn't apply to a company, so both choices are cleared and locked along with
        ' their group.
        Masc.Checked = False
        Fem.Checked = False
        Masc.Enabled = False
        Fem.Enabled = False
        GroupBox5.Enabled = False
        lblNome.Visible = False
        lblSobrenome.Visible = False
        lblRSocial.Visible = True
        lblFantasia.Visible = True
        lblCNPJ.Visible = True
        lblIE.Visible = True
        lblCPF.Visible = False
        lblRG.Visible = False
    End Sub

    ''' <summary>
    ''' Restores the person layout and re-enables gender choice, but leaves Masc/Fem unchecked.
    ''' </summary>
    Private Sub Fisica_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fisica.CheckedChanged
        GroupBox5.Enabled = True
        Masc.Enabled = True
        Fem.Enabled = True
        lblRSocial.Visible = False
        lblFantasia.Visible = False
        lblNome.Visible = True
        lblSobrenome.Visible = True
        lblCNPJ.Visible = False
        lblIE.Visible = False
        lblCPF.Visible = True
        lblRG.Visible = True
    End Sub

    Private Sub btEnderecos_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Without a loaded or new customer code there is nothing to attach addresses to, so the
        ' dialog isn't opened.
        If txtCodigoCliente.Text = "" Then Exit Sub
        Dim f6 As New CadEnderecos
        ' ShowDialog blocks until the address form closes; clearing the variable afterwards drops
        ' the form reference.
        f6.ShowDialog()
        f6 = Nothing
    End Sub

    Private Sub btContatos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btContatos.Click
        Dim F6 As New CadContato
        F6.ShowDialog()
        F6 = Nothing

    End Sub

    Private Sub btCEP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim frm As New ProcuraCEP
        frm.ShowDialog()
        frm = Nothing

    End Sub

    Private Sub txtCPf_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCPf.KeyPress
        ' Only Enter (character 13) triggers validation; other keys are typed normally.
        If e.KeyChar = Convert.ToChar(13) Then
            Dim s1 As String = ""
            ' Keeps only digits from the first 20 characters; Mid past the end returns an empty
            ' string, so shorter text is fine. "123.456.789-09" yields "12345678909".
            For i As Integer = 1 To 20
                If IsNumeric(Mid(txtCPf.Text, i, 1)) Then s1 = s1 & Mid(txtCPf.Text, i, 1)
            Next

            ' More than 11 digits is treated as a company number (CNPJ): 14 digits goes to
            ' testacgc, while 11 or fewer, including an empty field, goes to the CPF check.
            If Len(Trim(s1)) > 11 Then
                If testacgc(s1) = 0 Then
                    MsgBox("Número de CPF inválido ! Para Ignorar Aperte a tecla TAB", MsgBoxStyle.Critical, "Garmevio")
                    txtCPf.Focus()
                    ' Leaving without setting Handled or sending Tab keeps focus in the field. The
                    ' message tells the user Tab skips the check, and a Tab press doesn't reach
                    ' this Enter-only branch.
                    Exit Sub
                Else

                    txtCPf.Text = FormataCNPJ(s1)
                    ' Setting Juridica here fires its CheckedChanged, so the labels switch to the
                    ' company layout to match the document type.
                    Juridica.Checked = True
                End If
            Else
                If testacpf(s1) = 0 Then
                    MsgBox("Número de CPF inválido ! Para Ignorar Aperte a tecla TAB", MsgBoxStyle.Critical, "Garmevio")
                    txtCPf.Focus()
                    Exit Sub
                Else
                    txtCPf.Text = FormataCPF(s1)

                    ' Likewise, checking Fisica switches the labels to the person layout.
                    Fisica.Checked = True

                End If
            End If
            ' An empty code box gives Val("") = 0, so the lookup receives code 0 and the "CNPJ"
            ' mode.
            If e.KeyChar = Convert.ToChar(13) Then LocalizaCliente(CInt(Val(txtCodigoCliente.Text)), "CNPJ")
            ' Handled stops the Enter character from reaching the text box, and the queued Tab
            ' moves focus to the next control in tab order; the other Enter handlers below use the
            ' same pattern.
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtRG_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRG.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Same Enter-to-Tab pattern with no validation; the plain field handlers down to txtVendedor
    ''' differ only in which control they serve.
    ''' </summary>
    Private Sub txtNascimento_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtNome_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNome.KeyPress

        ' Character 39, the single quote, is refused with a message and swallowed; the Enter check
        ' below still runs for other keys.
        Select Case CShort(Asc(e.KeyChar))
            Case 39
                MsgBox("Caracter Não Permitido.")
                e.Handled = True
        End Select

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            ' Capitalisation through Maiusculas is optional, driven by the "formatarpalavras" key
            ' of section "sistema" read by Fu_le_Meuini; UCase makes "s" and "S" both turn it on.
            If UCase(Fu_le_Meuini("sistema", "formatarpalavras", 3)) = "S" Then txtNome.Text = Maiusculas(txtNome.Text)
            ' After the optional reformat, the customer lookup runs in "Nome" mode with the code
            ' box value (0 when empty).
            LocalizaCliente(CInt(Val(txtCodigoCliente.Text)), "Nome")
            System.Windows.Forms.SendKeys.Send("{TAB}")


        End If
    End Sub


    Private Sub txtEmail_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmail.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")

        End If
    End Sub
    Private Sub txtBairro_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")

        End If
    End Sub
    Private Sub txtComplemento_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")

        End If
    End Sub
    Private Sub txtNumeroEndereco_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")

        End If
    End Sub
    Private Sub txtCidade_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")

        End If
    End Sub
    Private Sub txtUF_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")

        End If
    End Sub
    Private Sub txtCep_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")

        End If
    End Sub

    Private Sub txtCodigoSuframa_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If

    End Sub
    Private Sub txtCodigoTransportadora_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtContato_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtEmailEnvioNfe_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtNomeTransportadora_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtRamal_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtRua_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")

        End If
    End Sub

    Private Sub txtSobrenome_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSobrenome.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            ' Same optional capitalisation as the name field, read from the same section; the
            ' lookup that follows uses "Fantasia" mode.
            If UCase(Fu_le_Meuini("sistema", "FormatarPalavras", 3)) = "S" Then txtSobrenome.Text = Maiusculas(txtSobrenome.Text)

            If e.KeyChar = Convert.ToChar(13) Then LocalizaCliente(CInt(Val(txtCodigoCliente.Text)), "Fantasia")
            System.Windows.Forms.SendKeys.Send("{TAB}")

        End If
    End Sub
    Private Sub ComboTipoFone_Keypress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtVendedor_Keypress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub LimparCaixas()

        ' Resets the form to browsing state: the code box is usable again, and the address and
        ' phone buttons stay off until New enables them.
        txtCodigoCliente.Enabled = True
        btEnderecos.Enabled = False
        btTelefones.Enabled = False
        Novo.Enabled = True
        Pesquisar.Enabled = True
        Email.Enabled = True
        ' Clearing Juridica can fire its handler, which disables GroupBox5, Masc and Fem;
        ' re-enabling them right after undoes that, so these lines must stay in this order.
        Fisica.Checked = False
        Juridica.Checked = False
        GroupBox5.Enabled = True
        Masc.Enabled = True
        Fem.Enabled = True
        Masc.Checked = False
        Fem.Checked = False

        txtCodigoCliente.Text = ""
        txtCPf.Text = ""
        txtRG.Text = ""
        txtNascimento.Text = ""
        txtNome.Text = ""
        txtSobrenome.Text = ""
        txtEmail.Text = ""
        txtObervaçãoInserir.Text = ""
        txtCampoObservação.Text = ""
        txtCadastro.Text = ""
        txtAlteracao.Text = ""
        CheckIPI.Checked = False
        txtCodigoSuframa.Text = ""
        txtEmailEnvioNFe.Text = ""
        TxtCódigoTransporte.Text = ""
        txtNomeTransportadora.Text = ""
        ' The credit limit goes back to "0.00" rather than blank, unlike the other text fields.
        txtLimiteCredito.Text = "0.00"
        ' Each combo is cleared in three steps: the bound value, then the selected index (-1 means
        ' no item), then any typed text left in its edit box.
        txtVendedor.SelectedValue = 0
        txtVendedor.SelectedIndex = -1
        txtVendedor.Text = ""
        txtRepresentante.SelectedValue = 0
        txtRepresentante.SelectedIndex = -1
        txtRepresentante.Text = ""
        txtCondiçãoPagamento.SelectedValue = 0
        txtCondiçãoPagamento.SelectedIndex = -1
        txtCondiçãoPagamento.Text = ""
        txtClassificação.SelectedValue = 0
        txtClassificação.SelectedIndex = -1
        txtClassificação.Text = ""
        txtSeguimento.SelectedValue = 0
        txtSeguimento.SelectedIndex = -1
        txtSeguimento.Text = ""
        txtRegiao.SelectedValue = 0
        txtRegiao.SelectedIndex = -1
        txtRegiao.Text = ""
        txtSituacao.SelectedValue = 0
        txtSituacao.SelectedIndex = -1
        txtSituacao.Text = ""
        ConsumidorFinal.Checked = False
        ' Unbinding every grid drops the previous customer's phones, orders, contacts, quotes,
        ' purchases, finance, addresses and invoices.
        DataGridViewTelefones.DataSource = Nothing
        DataGridViewPedidos.DataSource = Nothing
        DataGridViewContatos.DataSource = Nothing
        DataGridViewOrça.DataSource = Nothing
        DataGridViewCompras.DataSource = Nothing
        DataGridViewFinanceiro.DataSource = Nothing
        DataGridViewEndereços.DataSource = Nothing
        DataGridViewNotaFiscal.DataSource = Nothing
        ' Returns to the first tab and puts the caret in the code box, ready to enter or look up a
        ' customer.
        TabControl3.SelectTab(0)
        txtCodigoCliente.Select()
        TxtParâmetro1.Text = ""
        TxtParâmetro2.Text = ""
        CheckBloquearFrete.Checked = False
        CheckGerarBoleto.Checked = False
        TextHorarioRecebMercadoria.Text = ""
    End Sub
End Class
