Partial Class ConfiguraçãoINI
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfiguraçãoINI))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Diversos = New System.Windows.Forms.TabPage()
        Me.checkExibirSaldo = New System.Windows.Forms.CheckBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.txtMsgEmailVencido = New System.Windows.Forms.TextBox()
        Me.CheckLimparTela = New System.Windows.Forms.CheckBox()
        Me.DataAgendamento = New System.Windows.Forms.DateTimePicker()
        Me.CheckVerificarAGendamentos = New System.Windows.Forms.CheckBox()
        Me.CheckContaContábil = New System.Windows.Forms.CheckBox()
        Me.CheckCompletarDoc = New System.Windows.Forms.CheckBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txtMsgEmailReenvio = New System.Windows.Forms.TextBox()
        Me.CheckAPI = New System.Windows.Forms.CheckBox()
        Me.CheckPermiteAlterar = New System.Windows.Forms.CheckBox()
        Me.CheckBlequearExcluir = New System.Windows.Forms.CheckBox()
        Me.CheckExplorar = New System.Windows.Forms.CheckBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtMsgEmail = New System.Windows.Forms.TextBox()
        Me.ComboContaContabil = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.CheckImprimirBoleto = New System.Windows.Forms.CheckBox()
        Me.CheckExibirBoleto = New System.Windows.Forms.CheckBox()
        Me.TextBoletoPadrão = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.BoletoBradesco = New System.Windows.Forms.TabPage()
        Me.TxtBradescoNossoNúmero = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtBradPercJuros = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtBradPercMulta = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtinstr7 = New System.Windows.Forms.TextBox()
        Me.txtinstr6 = New System.Windows.Forms.TextBox()
        Me.txtinstr4 = New System.Windows.Forms.TextBox()
        Me.txtinstr3 = New System.Windows.Forms.TextBox()
        Me.txtinstr2 = New System.Windows.Forms.TextBox()
        Me.txtInstr1 = New System.Windows.Forms.TextBox()
        Me.txtinstr5 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtcarteira = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtdigconta = New System.Windows.Forms.TextBox()
        Me.txtdigitoagencia = New System.Windows.Forms.TextBox()
        Me.txtconta = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtagencia = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtBanco = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BoletoItau = New System.Windows.Forms.TabPage()
        Me.TxtItauNossoNúmero = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtPercJuros = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtPercMulta = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtInstr7Itau = New System.Windows.Forms.TextBox()
        Me.txtInstr6Itau = New System.Windows.Forms.TextBox()
        Me.txtInstr4Itau = New System.Windows.Forms.TextBox()
        Me.txtInstr3Itau = New System.Windows.Forms.TextBox()
        Me.txtInstr2Itau = New System.Windows.Forms.TextBox()
        Me.txtInstr1Itau = New System.Windows.Forms.TextBox()
        Me.txtInstr5Itau = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCarteiraItau = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDigitoContaItau = New System.Windows.Forms.TextBox()
        Me.txtdigitoAgenciaItau = New System.Windows.Forms.TextBox()
        Me.txtcontaItau = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtagenciaItau = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtbancoItau = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.BoletoCaixa = New System.Windows.Forms.TabPage()
        Me.TxtCaixaNossoNúmero = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtCaixaPercMulta = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtCaixaPercJuros = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TextInstr7Caixa = New System.Windows.Forms.TextBox()
        Me.TextInstr6Caixa = New System.Windows.Forms.TextBox()
        Me.TextInstr4Caixa = New System.Windows.Forms.TextBox()
        Me.TextInstr3Caixa = New System.Windows.Forms.TextBox()
        Me.TextInstr2Caixa = New System.Windows.Forms.TextBox()
        Me.TextInstr1Caixa = New System.Windows.Forms.TextBox()
        Me.TextInstr5Caixa = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextCarteiraCaixa = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextDigitoContaCaixa = New System.Windows.Forms.TextBox()
        Me.TextDigitoAgenciaCaixa = New System.Windows.Forms.TextBox()
        Me.TextContaCaixa = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextAgenciaCaixa = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBancoCaixa = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Santander = New System.Windows.Forms.TabPage()
        Me.txtSantanderPercMulta = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtSantanderPercJuros = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TxtSantanderNossoNúmero = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtInstr7Santander = New System.Windows.Forms.TextBox()
        Me.txtInstr6santander = New System.Windows.Forms.TextBox()
        Me.txtInstr4Santander = New System.Windows.Forms.TextBox()
        Me.txtInstr3Santander = New System.Windows.Forms.TextBox()
        Me.txtInstr2Santander = New System.Windows.Forms.TextBox()
        Me.txtInstr1Santander = New System.Windows.Forms.TextBox()
        Me.txtInstr5Santander = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtCarteiraSantander = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtdigContaSantander = New System.Windows.Forms.TextBox()
        Me.txtdigAgenciaSantander = New System.Windows.Forms.TextBox()
        Me.txtContaSantander = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtAgenciaSantander = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtBancoSantander = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.BoletoBrasil = New System.Windows.Forms.TabPage()
        Me.txtBrasilPercMulta = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtBrasilPercJuros = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TxtBrasilNossoNúmero = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtInstr7Brasil = New System.Windows.Forms.TextBox()
        Me.txtInstr6Brasil = New System.Windows.Forms.TextBox()
        Me.txtInstr4Brasil = New System.Windows.Forms.TextBox()
        Me.txtInstr3Brasil = New System.Windows.Forms.TextBox()
        Me.txtInstr2Brasil = New System.Windows.Forms.TextBox()
        Me.txtInstr1Brasil = New System.Windows.Forms.TextBox()
        Me.txtInstr5Brasil = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtCarteiraBrasil = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtdigContaBrasil = New System.Windows.Forms.TextBox()
        Me.txtDigAgenciaBrasil = New System.Windows.Forms.TextBox()
        Me.txtContaBrasil = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtAgenciaBrasil = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtBancoBrasil = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Inter = New System.Windows.Forms.TabPage()
        Me.txtInstr7Inter = New System.Windows.Forms.TextBox()
        Me.txtInstr6Inter = New System.Windows.Forms.TextBox()
        Me.txtInstr4Inter = New System.Windows.Forms.TextBox()
        Me.txtInstr3Inter = New System.Windows.Forms.TextBox()
        Me.txtInstr2Inter = New System.Windows.Forms.TextBox()
        Me.txtInstr1Inter = New System.Windows.Forms.TextBox()
        Me.txtInstr5Inter = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txtInterPercMulta = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txtInterPercJuros = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TxtInterNossoNúmero = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txtCarteiraInter = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtdigContaInter = New System.Windows.Forms.TextBox()
        Me.txtDigAgenciaInter = New System.Windows.Forms.TextBox()
        Me.txtContaInter = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txtAgenciaInter = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txtbancointer = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.email = New System.Windows.Forms.TabPage()
        Me.CheckAutenticar = New System.Windows.Forms.CheckBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txttimeout = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtporta = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtcopia = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtsenha = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtusuario = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtsmtp = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.CheckSSL = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtPastaPúbica = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtemail = New System.Windows.Forms.TextBox()
        Me.CheckLocaweb = New System.Windows.Forms.CheckBox()
        Me.TabControl1.SuspendLayout()
        Me.Diversos.SuspendLayout()
        Me.BoletoBradesco.SuspendLayout()
        Me.BoletoItau.SuspendLayout()
        Me.BoletoCaixa.SuspendLayout()
        Me.Santander.SuspendLayout()
        Me.BoletoBrasil.SuspendLayout()
        Me.Inter.SuspendLayout()
        Me.email.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Diversos)
        Me.TabControl1.Controls.Add(Me.BoletoBradesco)
        Me.TabControl1.Controls.Add(Me.BoletoItau)
        Me.TabControl1.Controls.Add(Me.BoletoCaixa)
        Me.TabControl1.Controls.Add(Me.Santander)
        Me.TabControl1.Controls.Add(Me.BoletoBrasil)
        Me.TabControl1.Controls.Add(Me.Inter)
        Me.TabControl1.Controls.Add(Me.email)
        Me.TabControl1.Location = New System.Drawing.Point(12, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(496, 467)
        Me.TabControl1.TabIndex = 0
        '
        'Diversos
        '
        Me.Diversos.Controls.Add(Me.checkExibirSaldo)
        Me.Diversos.Controls.Add(Me.Label61)
        Me.Diversos.Controls.Add(Me.txtMsgEmailVencido)
        Me.Diversos.Controls.Add(Me.CheckLimparTela)
        Me.Diversos.Controls.Add(Me.DataAgendamento)
        Me.Diversos.Controls.Add(Me.CheckVerificarAGendamentos)
        Me.Diversos.Controls.Add(Me.CheckContaContábil)
        Me.Diversos.Controls.Add(Me.CheckCompletarDoc)
        Me.Diversos.Controls.Add(Me.Label60)
        Me.Diversos.Controls.Add(Me.txtMsgEmailReenvio)
        Me.Diversos.Controls.Add(Me.CheckAPI)
        Me.Diversos.Controls.Add(Me.CheckPermiteAlterar)
        Me.Diversos.Controls.Add(Me.CheckBlequearExcluir)
        Me.Diversos.Controls.Add(Me.CheckExplorar)
        Me.Diversos.Controls.Add(Me.Label43)
        Me.Diversos.Controls.Add(Me.txtMsgEmail)
        Me.Diversos.Controls.Add(Me.ComboContaContabil)
        Me.Diversos.Controls.Add(Me.Label42)
        Me.Diversos.Controls.Add(Me.CheckImprimirBoleto)
        Me.Diversos.Controls.Add(Me.CheckExibirBoleto)
        Me.Diversos.Controls.Add(Me.TextBoletoPadrão)
        Me.Diversos.Controls.Add(Me.Label16)
        Me.Diversos.Location = New System.Drawing.Point(4, 22)
        Me.Diversos.Name = "Diversos"
        Me.Diversos.Size = New System.Drawing.Size(488, 441)
        Me.Diversos.TabIndex = 3
        Me.Diversos.Text = "Diversos"
        Me.Diversos.UseVisualStyleBackColor = True
        '
        'checkExibirSaldo
        '
        Me.checkExibirSaldo.AutoSize = True
        Me.checkExibirSaldo.Location = New System.Drawing.Point(304, 60)
        Me.checkExibirSaldo.Name = "checkExibirSaldo"
        Me.checkExibirSaldo.Size = New System.Drawing.Size(128, 17)
        Me.checkExibirSaldo.TabIndex = 58
        Me.checkExibirSaldo.Text = "Exibir saldo financeiro"
        Me.checkExibirSaldo.UseVisualStyleBackColor = True
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(8, 323)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(155, 13)
        Me.Label61.TabIndex = 57
        Me.Label61.Text = "mensagem para boleto vencido"
        '
        'txtMsgEmailVencido
        '
        Me.txtMsgEmailVencido.Location = New System.Drawing.Point(11, 339)
        Me.txtMsgEmailVencido.Multiline = True
        Me.txtMsgEmailVencido.Name = "txtMsgEmailVencido"
        Me.txtMsgEmailVencido.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMsgEmailVencido.Size = New System.Drawing.Size(461, 80)
        Me.txtMsgEmailVencido.TabIndex = 56
        '
        'CheckLimparTela
        '
        Me.CheckLimparTela.AutoSize = True
        Me.CheckLimparTela.Location = New System.Drawing.Point(304, 28)
        Me.CheckLimparTela.Name = "CheckLimparTela"
        Me.CheckLimparTela.Size = New System.Drawing.Size(134, 17)
        Me.CheckLimparTela.TabIndex = 55
        Me.CheckLimparTela.Text = "Limpar tela após salvar"
        Me.CheckLimparTela.UseVisualStyleBackColor = True
        '
        'DataAgendamento
        '
        Me.DataAgendamento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataAgendamento.Location = New System.Drawing.Point(396, 6)
        Me.DataAgendamento.Name = "DataAgendamento"
        Me.DataAgendamento.Size = New System.Drawing.Size(83, 20)
        Me.DataAgendamento.TabIndex = 54
        '
        'CheckVerificarAGendamentos
        '
        Me.CheckVerificarAGendamentos.AutoSize = True
        Me.CheckVerificarAGendamentos.Location = New System.Drawing.Point(304, 12)
        Me.CheckVerificarAGendamentos.Name = "CheckVerificarAGendamentos"
        Me.CheckVerificarAGendamentos.Size = New System.Drawing.Size(97, 17)
        Me.CheckVerificarAGendamentos.TabIndex = 51
        Me.CheckVerificarAGendamentos.Text = "Agendamentos"
        Me.CheckVerificarAGendamentos.UseVisualStyleBackColor = True
        '
        'CheckContaContábil
        '
        Me.CheckContaContábil.AutoSize = True
        Me.CheckContaContábil.Location = New System.Drawing.Point(158, 90)
        Me.CheckContaContábil.Name = "CheckContaContábil"
        Me.CheckContaContábil.Size = New System.Drawing.Size(128, 17)
        Me.CheckContaContábil.TabIndex = 50
        Me.CheckContaContábil.Text = "Utilizar Conta contábil"
        Me.CheckContaContábil.UseVisualStyleBackColor = True
        '
        'CheckCompletarDoc
        '
        Me.CheckCompletarDoc.AutoSize = True
        Me.CheckCompletarDoc.Location = New System.Drawing.Point(158, 73)
        Me.CheckCompletarDoc.Name = "CheckCompletarDoc"
        Me.CheckCompletarDoc.Size = New System.Drawing.Size(127, 17)
        Me.CheckCompletarDoc.TabIndex = 49
        Me.CheckCompletarDoc.Text = "Auto completar docto"
        Me.CheckCompletarDoc.UseVisualStyleBackColor = True
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(8, 219)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(167, 13)
        Me.Label60.TabIndex = 48
        Me.Label60.Text = "mensagem para reenvio do boleto"
        '
        'txtMsgEmailReenvio
        '
        Me.txtMsgEmailReenvio.Location = New System.Drawing.Point(11, 235)
        Me.txtMsgEmailReenvio.Multiline = True
        Me.txtMsgEmailReenvio.Name = "txtMsgEmailReenvio"
        Me.txtMsgEmailReenvio.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMsgEmailReenvio.Size = New System.Drawing.Size(461, 80)
        Me.txtMsgEmailReenvio.TabIndex = 47
        '
        'CheckAPI
        '
        Me.CheckAPI.AutoSize = True
        Me.CheckAPI.Location = New System.Drawing.Point(158, 55)
        Me.CheckAPI.Name = "CheckAPI"
        Me.CheckAPI.Size = New System.Drawing.Size(77, 17)
        Me.CheckAPI.TabIndex = 46
        Me.CheckAPI.Text = "Utilizar API"
        Me.CheckAPI.UseVisualStyleBackColor = True
        '
        'CheckPermiteAlterar
        '
        Me.CheckPermiteAlterar.AutoSize = True
        Me.CheckPermiteAlterar.Location = New System.Drawing.Point(304, 93)
        Me.CheckPermiteAlterar.Name = "CheckPermiteAlterar"
        Me.CheckPermiteAlterar.Size = New System.Drawing.Size(116, 17)
        Me.CheckPermiteAlterar.TabIndex = 45
        Me.CheckPermiteAlterar.Text = "Bloquear Alteração"
        Me.CheckPermiteAlterar.UseVisualStyleBackColor = True
        '
        'CheckBlequearExcluir
        '
        Me.CheckBlequearExcluir.AutoSize = True
        Me.CheckBlequearExcluir.Location = New System.Drawing.Point(304, 76)
        Me.CheckBlequearExcluir.Name = "CheckBlequearExcluir"
        Me.CheckBlequearExcluir.Size = New System.Drawing.Size(113, 17)
        Me.CheckBlequearExcluir.TabIndex = 44
        Me.CheckBlequearExcluir.Text = "Bloquear exclusão"
        Me.CheckBlequearExcluir.UseVisualStyleBackColor = True
        '
        'CheckExplorar
        '
        Me.CheckExplorar.AutoSize = True
        Me.CheckExplorar.Location = New System.Drawing.Point(304, 44)
        Me.CheckExplorar.Name = "CheckExplorar"
        Me.CheckExplorar.Size = New System.Drawing.Size(130, 17)
        Me.CheckExplorar.TabIndex = 41
        Me.CheckExplorar.Text = "Explorar recebimentos"
        Me.CheckExplorar.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(8, 97)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(134, 13)
        Me.Label43.TabIndex = 40
        Me.Label43.Text = "mensagem envio de boleto"
        '
        'txtMsgEmail
        '
        Me.txtMsgEmail.Location = New System.Drawing.Point(11, 113)
        Me.txtMsgEmail.Multiline = True
        Me.txtMsgEmail.Name = "txtMsgEmail"
        Me.txtMsgEmail.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMsgEmail.Size = New System.Drawing.Size(461, 98)
        Me.txtMsgEmail.TabIndex = 39
        '
        'ComboContaContabil
        '
        Me.ComboContaContabil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboContaContabil.FormattingEnabled = True
        Me.ComboContaContabil.Items.AddRange(New Object() {"Boleto-Bradesco", "Boleto_Brasil", "Boleto-Caixa", "Boleto-Itau", "Boleto-Santander"})
        Me.ComboContaContabil.Location = New System.Drawing.Point(158, 28)
        Me.ComboContaContabil.Name = "ComboContaContabil"
        Me.ComboContaContabil.Size = New System.Drawing.Size(128, 21)
        Me.ComboContaContabil.TabIndex = 38
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(155, 12)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(113, 13)
        Me.Label42.TabIndex = 37
        Me.Label42.Text = "Conta Contábil Padrão"
        '
        'CheckImprimirBoleto
        '
        Me.CheckImprimirBoleto.AutoSize = True
        Me.CheckImprimirBoleto.Location = New System.Drawing.Point(19, 78)
        Me.CheckImprimirBoleto.Name = "CheckImprimirBoleto"
        Me.CheckImprimirBoleto.Size = New System.Drawing.Size(94, 17)
        Me.CheckImprimirBoleto.TabIndex = 36
        Me.CheckImprimirBoleto.Text = "Imprimir Boleto"
        Me.CheckImprimirBoleto.UseVisualStyleBackColor = True
        '
        'CheckExibirBoleto
        '
        Me.CheckExibirBoleto.AutoSize = True
        Me.CheckExibirBoleto.Location = New System.Drawing.Point(19, 55)
        Me.CheckExibirBoleto.Name = "CheckExibirBoleto"
        Me.CheckExibirBoleto.Size = New System.Drawing.Size(84, 17)
        Me.CheckExibirBoleto.TabIndex = 35
        Me.CheckExibirBoleto.Text = "Exibir Boleto"
        Me.CheckExibirBoleto.UseVisualStyleBackColor = True
        '
        'TextBoletoPadrão
        '
        Me.TextBoletoPadrão.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TextBoletoPadrão.FormattingEnabled = True
        Me.TextBoletoPadrão.Items.AddRange(New Object() {"Boleto-Bradesco", "Boleto-Brasil", "Boleto-Caixa", "Boleto-Itau", "Boleto-Santander", "Boleto-Inter"})
        Me.TextBoletoPadrão.Location = New System.Drawing.Point(19, 28)
        Me.TextBoletoPadrão.Name = "TextBoletoPadrão"
        Me.TextBoletoPadrão.Size = New System.Drawing.Size(123, 21)
        Me.TextBoletoPadrão.TabIndex = 34
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(16, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(74, 13)
        Me.Label16.TabIndex = 33
        Me.Label16.Text = "Boleto Padrão"
        '
        'BoletoBradesco
        '
        Me.BoletoBradesco.Controls.Add(Me.TxtBradescoNossoNúmero)
        Me.BoletoBradesco.Controls.Add(Me.Label33)
        Me.BoletoBradesco.Controls.Add(Me.txtBradPercJuros)
        Me.BoletoBradesco.Controls.Add(Me.Label30)
        Me.BoletoBradesco.Controls.Add(Me.txtBradPercMulta)
        Me.BoletoBradesco.Controls.Add(Me.Label29)
        Me.BoletoBradesco.Controls.Add(Me.txtinstr7)
        Me.BoletoBradesco.Controls.Add(Me.txtinstr6)
        Me.BoletoBradesco.Controls.Add(Me.txtinstr4)
        Me.BoletoBradesco.Controls.Add(Me.txtinstr3)
        Me.BoletoBradesco.Controls.Add(Me.txtinstr2)
        Me.BoletoBradesco.Controls.Add(Me.txtInstr1)
        Me.BoletoBradesco.Controls.Add(Me.txtinstr5)
        Me.BoletoBradesco.Controls.Add(Me.Label5)
        Me.BoletoBradesco.Controls.Add(Me.txtcarteira)
        Me.BoletoBradesco.Controls.Add(Me.Label4)
        Me.BoletoBradesco.Controls.Add(Me.txtdigconta)
        Me.BoletoBradesco.Controls.Add(Me.txtdigitoagencia)
        Me.BoletoBradesco.Controls.Add(Me.txtconta)
        Me.BoletoBradesco.Controls.Add(Me.Label3)
        Me.BoletoBradesco.Controls.Add(Me.txtagencia)
        Me.BoletoBradesco.Controls.Add(Me.Label2)
        Me.BoletoBradesco.Controls.Add(Me.TxtBanco)
        Me.BoletoBradesco.Controls.Add(Me.Label1)
        Me.BoletoBradesco.Location = New System.Drawing.Point(4, 22)
        Me.BoletoBradesco.Name = "BoletoBradesco"
        Me.BoletoBradesco.Padding = New System.Windows.Forms.Padding(3)
        Me.BoletoBradesco.Size = New System.Drawing.Size(488, 441)
        Me.BoletoBradesco.TabIndex = 0
        Me.BoletoBradesco.Text = "Bradesco"
        Me.BoletoBradesco.UseVisualStyleBackColor = True
        '
        'TxtBradescoNossoNúmero
        '
        Me.TxtBradescoNossoNúmero.Location = New System.Drawing.Point(99, 58)
        Me.TxtBradescoNossoNúmero.Name = "TxtBradescoNossoNúmero"
        Me.TxtBradescoNossoNúmero.Size = New System.Drawing.Size(127, 20)
        Me.TxtBradescoNossoNúmero.TabIndex = 17
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(5, 65)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(77, 13)
        Me.Label33.TabIndex = 18
        Me.Label33.Text = "Nosso Número"
        '
        'txtBradPercJuros
        '
        Me.txtBradPercJuros.Location = New System.Drawing.Point(302, 32)
        Me.txtBradPercJuros.Name = "txtBradPercJuros"
        Me.txtBradPercJuros.Size = New System.Drawing.Size(48, 20)
        Me.txtBradPercJuros.TabIndex = 15
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(239, 39)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(56, 13)
        Me.Label30.TabIndex = 16
        Me.Label30.Text = "perc Juros"
        '
        'txtBradPercMulta
        '
        Me.txtBradPercMulta.Location = New System.Drawing.Point(178, 32)
        Me.txtBradPercMulta.Name = "txtBradPercMulta"
        Me.txtBradPercMulta.Size = New System.Drawing.Size(48, 20)
        Me.txtBradPercMulta.TabIndex = 13
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(104, 39)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(58, 13)
        Me.Label29.TabIndex = 14
        Me.Label29.Text = "Perc Multa"
        '
        'txtinstr7
        '
        Me.txtinstr7.Location = New System.Drawing.Point(9, 264)
        Me.txtinstr7.Name = "txtinstr7"
        Me.txtinstr7.Size = New System.Drawing.Size(461, 20)
        Me.txtinstr7.TabIndex = 12
        '
        'txtinstr6
        '
        Me.txtinstr6.Location = New System.Drawing.Point(9, 241)
        Me.txtinstr6.Name = "txtinstr6"
        Me.txtinstr6.Size = New System.Drawing.Size(461, 20)
        Me.txtinstr6.TabIndex = 11
        '
        'txtinstr4
        '
        Me.txtinstr4.Location = New System.Drawing.Point(9, 197)
        Me.txtinstr4.Name = "txtinstr4"
        Me.txtinstr4.Size = New System.Drawing.Size(461, 20)
        Me.txtinstr4.TabIndex = 9
        '
        'txtinstr3
        '
        Me.txtinstr3.Location = New System.Drawing.Point(9, 174)
        Me.txtinstr3.Name = "txtinstr3"
        Me.txtinstr3.Size = New System.Drawing.Size(461, 20)
        Me.txtinstr3.TabIndex = 8
        '
        'txtinstr2
        '
        Me.txtinstr2.Location = New System.Drawing.Point(9, 152)
        Me.txtinstr2.Name = "txtinstr2"
        Me.txtinstr2.Size = New System.Drawing.Size(461, 20)
        Me.txtinstr2.TabIndex = 7
        '
        'txtInstr1
        '
        Me.txtInstr1.Location = New System.Drawing.Point(9, 129)
        Me.txtInstr1.Name = "txtInstr1"
        Me.txtInstr1.Size = New System.Drawing.Size(461, 20)
        Me.txtInstr1.TabIndex = 6
        '
        'txtinstr5
        '
        Me.txtinstr5.Location = New System.Drawing.Point(9, 219)
        Me.txtinstr5.Name = "txtinstr5"
        Me.txtinstr5.Size = New System.Drawing.Size(461, 20)
        Me.txtinstr5.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Instrução "
        '
        'txtcarteira
        '
        Me.txtcarteira.Location = New System.Drawing.Point(50, 32)
        Me.txtcarteira.Name = "txtcarteira"
        Me.txtcarteira.Size = New System.Drawing.Size(48, 20)
        Me.txtcarteira.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Carteira"
        '
        'txtdigconta
        '
        Me.txtdigconta.Location = New System.Drawing.Point(334, 6)
        Me.txtdigconta.Name = "txtdigconta"
        Me.txtdigconta.Size = New System.Drawing.Size(16, 20)
        Me.txtdigconta.TabIndex = 4
        '
        'txtdigitoagencia
        '
        Me.txtdigitoagencia.Location = New System.Drawing.Point(210, 6)
        Me.txtdigitoagencia.Name = "txtdigitoagencia"
        Me.txtdigitoagencia.Size = New System.Drawing.Size(16, 20)
        Me.txtdigitoagencia.TabIndex = 2
        '
        'txtconta
        '
        Me.txtconta.Location = New System.Drawing.Point(280, 6)
        Me.txtconta.Name = "txtconta"
        Me.txtconta.Size = New System.Drawing.Size(48, 20)
        Me.txtconta.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(239, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Conta"
        '
        'txtagencia
        '
        Me.txtagencia.Location = New System.Drawing.Point(156, 6)
        Me.txtagencia.Name = "txtagencia"
        Me.txtagencia.Size = New System.Drawing.Size(48, 20)
        Me.txtagencia.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(104, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Agência"
        '
        'TxtBanco
        '
        Me.TxtBanco.Location = New System.Drawing.Point(50, 6)
        Me.TxtBanco.Name = "TxtBanco"
        Me.TxtBanco.Size = New System.Drawing.Size(48, 20)
        Me.TxtBanco.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Banco"
        '
        'BoletoItau
        '
        Me.BoletoItau.Controls.Add(Me.TxtItauNossoNúmero)
        Me.BoletoItau.Controls.Add(Me.Label34)
        Me.BoletoItau.Controls.Add(Me.txtPercJuros)
        Me.BoletoItau.Controls.Add(Me.Label28)
        Me.BoletoItau.Controls.Add(Me.txtPercMulta)
        Me.BoletoItau.Controls.Add(Me.Label27)
        Me.BoletoItau.Controls.Add(Me.txtInstr7Itau)
        Me.BoletoItau.Controls.Add(Me.txtInstr6Itau)
        Me.BoletoItau.Controls.Add(Me.txtInstr4Itau)
        Me.BoletoItau.Controls.Add(Me.txtInstr3Itau)
        Me.BoletoItau.Controls.Add(Me.txtInstr2Itau)
        Me.BoletoItau.Controls.Add(Me.txtInstr1Itau)
        Me.BoletoItau.Controls.Add(Me.txtInstr5Itau)
        Me.BoletoItau.Controls.Add(Me.Label6)
        Me.BoletoItau.Controls.Add(Me.txtCarteiraItau)
        Me.BoletoItau.Controls.Add(Me.Label7)
        Me.BoletoItau.Controls.Add(Me.txtDigitoContaItau)
        Me.BoletoItau.Controls.Add(Me.txtdigitoAgenciaItau)
        Me.BoletoItau.Controls.Add(Me.txtcontaItau)
        Me.BoletoItau.Controls.Add(Me.Label8)
        Me.BoletoItau.Controls.Add(Me.txtagenciaItau)
        Me.BoletoItau.Controls.Add(Me.Label9)
        Me.BoletoItau.Controls.Add(Me.TxtbancoItau)
        Me.BoletoItau.Controls.Add(Me.Label10)
        Me.BoletoItau.Location = New System.Drawing.Point(4, 22)
        Me.BoletoItau.Name = "BoletoItau"
        Me.BoletoItau.Padding = New System.Windows.Forms.Padding(3)
        Me.BoletoItau.Size = New System.Drawing.Size(488, 441)
        Me.BoletoItau.TabIndex = 1
        Me.BoletoItau.Text = "Itaú"
        Me.BoletoItau.UseVisualStyleBackColor = True
        '
        'TxtItauNossoNúmero
        '
        Me.TxtItauNossoNúmero.Location = New System.Drawing.Point(98, 62)
        Me.TxtItauNossoNúmero.Name = "TxtItauNossoNúmero"
        Me.TxtItauNossoNúmero.Size = New System.Drawing.Size(128, 20)
        Me.TxtItauNossoNúmero.TabIndex = 35
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(5, 69)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(77, 13)
        Me.Label34.TabIndex = 36
        Me.Label34.Text = "Nosso Número"
        '
        'txtPercJuros
        '
        Me.txtPercJuros.Location = New System.Drawing.Point(302, 36)
        Me.txtPercJuros.Name = "txtPercJuros"
        Me.txtPercJuros.Size = New System.Drawing.Size(48, 20)
        Me.txtPercJuros.TabIndex = 33
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(236, 43)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(57, 13)
        Me.Label28.TabIndex = 34
        Me.Label28.Text = "Perc Juros"
        '
        'txtPercMulta
        '
        Me.txtPercMulta.Location = New System.Drawing.Point(178, 36)
        Me.txtPercMulta.Name = "txtPercMulta"
        Me.txtPercMulta.Size = New System.Drawing.Size(48, 20)
        Me.txtPercMulta.TabIndex = 31
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(104, 43)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(58, 13)
        Me.Label27.TabIndex = 32
        Me.Label27.Text = "Perc Multa"
        '
        'txtInstr7Itau
        '
        Me.txtInstr7Itau.Location = New System.Drawing.Point(9, 263)
        Me.txtInstr7Itau.Name = "txtInstr7Itau"
        Me.txtInstr7Itau.Size = New System.Drawing.Size(466, 20)
        Me.txtInstr7Itau.TabIndex = 30
        '
        'txtInstr6Itau
        '
        Me.txtInstr6Itau.Location = New System.Drawing.Point(9, 240)
        Me.txtInstr6Itau.Name = "txtInstr6Itau"
        Me.txtInstr6Itau.Size = New System.Drawing.Size(466, 20)
        Me.txtInstr6Itau.TabIndex = 29
        '
        'txtInstr4Itau
        '
        Me.txtInstr4Itau.Location = New System.Drawing.Point(9, 196)
        Me.txtInstr4Itau.Name = "txtInstr4Itau"
        Me.txtInstr4Itau.Size = New System.Drawing.Size(466, 20)
        Me.txtInstr4Itau.TabIndex = 26
        '
        'txtInstr3Itau
        '
        Me.txtInstr3Itau.Location = New System.Drawing.Point(9, 173)
        Me.txtInstr3Itau.Name = "txtInstr3Itau"
        Me.txtInstr3Itau.Size = New System.Drawing.Size(466, 20)
        Me.txtInstr3Itau.TabIndex = 25
        '
        'txtInstr2Itau
        '
        Me.txtInstr2Itau.Location = New System.Drawing.Point(9, 151)
        Me.txtInstr2Itau.Name = "txtInstr2Itau"
        Me.txtInstr2Itau.Size = New System.Drawing.Size(466, 20)
        Me.txtInstr2Itau.TabIndex = 23
        '
        'txtInstr1Itau
        '
        Me.txtInstr1Itau.Location = New System.Drawing.Point(9, 128)
        Me.txtInstr1Itau.Name = "txtInstr1Itau"
        Me.txtInstr1Itau.Size = New System.Drawing.Size(466, 20)
        Me.txtInstr1Itau.TabIndex = 22
        '
        'txtInstr5Itau
        '
        Me.txtInstr5Itau.Location = New System.Drawing.Point(9, 218)
        Me.txtInstr5Itau.Name = "txtInstr5Itau"
        Me.txtInstr5Itau.Size = New System.Drawing.Size(466, 20)
        Me.txtInstr5Itau.TabIndex = 27
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 115)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 13)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "Instrução "
        '
        'txtCarteiraItau
        '
        Me.txtCarteiraItau.Location = New System.Drawing.Point(50, 36)
        Me.txtCarteiraItau.Name = "txtCarteiraItau"
        Me.txtCarteiraItau.Size = New System.Drawing.Size(48, 20)
        Me.txtCarteiraItau.TabIndex = 21
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Carteira"
        '
        'txtDigitoContaItau
        '
        Me.txtDigitoContaItau.Location = New System.Drawing.Point(334, 10)
        Me.txtDigitoContaItau.Name = "txtDigitoContaItau"
        Me.txtDigitoContaItau.Size = New System.Drawing.Size(16, 20)
        Me.txtDigitoContaItau.TabIndex = 20
        '
        'txtdigitoAgenciaItau
        '
        Me.txtdigitoAgenciaItau.Location = New System.Drawing.Point(210, 10)
        Me.txtdigitoAgenciaItau.Name = "txtdigitoAgenciaItau"
        Me.txtdigitoAgenciaItau.Size = New System.Drawing.Size(16, 20)
        Me.txtdigitoAgenciaItau.TabIndex = 17
        '
        'txtcontaItau
        '
        Me.txtcontaItau.Location = New System.Drawing.Point(280, 10)
        Me.txtcontaItau.Name = "txtcontaItau"
        Me.txtcontaItau.Size = New System.Drawing.Size(48, 20)
        Me.txtcontaItau.TabIndex = 18
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(239, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Conta"
        '
        'txtagenciaItau
        '
        Me.txtagenciaItau.Location = New System.Drawing.Point(156, 10)
        Me.txtagenciaItau.Name = "txtagenciaItau"
        Me.txtagenciaItau.Size = New System.Drawing.Size(48, 20)
        Me.txtagenciaItau.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(104, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Agência"
        '
        'TxtbancoItau
        '
        Me.TxtbancoItau.Location = New System.Drawing.Point(50, 10)
        Me.TxtbancoItau.Name = "TxtbancoItau"
        Me.TxtbancoItau.Size = New System.Drawing.Size(48, 20)
        Me.TxtbancoItau.TabIndex = 14
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Banco"
        '
        'BoletoCaixa
        '
        Me.BoletoCaixa.Controls.Add(Me.TxtCaixaNossoNúmero)
        Me.BoletoCaixa.Controls.Add(Me.Label35)
        Me.BoletoCaixa.Controls.Add(Me.txtCaixaPercMulta)
        Me.BoletoCaixa.Controls.Add(Me.Label32)
        Me.BoletoCaixa.Controls.Add(Me.TxtCaixaPercJuros)
        Me.BoletoCaixa.Controls.Add(Me.Label31)
        Me.BoletoCaixa.Controls.Add(Me.TextInstr7Caixa)
        Me.BoletoCaixa.Controls.Add(Me.TextInstr6Caixa)
        Me.BoletoCaixa.Controls.Add(Me.TextInstr4Caixa)
        Me.BoletoCaixa.Controls.Add(Me.TextInstr3Caixa)
        Me.BoletoCaixa.Controls.Add(Me.TextInstr2Caixa)
        Me.BoletoCaixa.Controls.Add(Me.TextInstr1Caixa)
        Me.BoletoCaixa.Controls.Add(Me.TextInstr5Caixa)
        Me.BoletoCaixa.Controls.Add(Me.Label11)
        Me.BoletoCaixa.Controls.Add(Me.TextCarteiraCaixa)
        Me.BoletoCaixa.Controls.Add(Me.Label12)
        Me.BoletoCaixa.Controls.Add(Me.TextDigitoContaCaixa)
        Me.BoletoCaixa.Controls.Add(Me.TextDigitoAgenciaCaixa)
        Me.BoletoCaixa.Controls.Add(Me.TextContaCaixa)
        Me.BoletoCaixa.Controls.Add(Me.Label13)
        Me.BoletoCaixa.Controls.Add(Me.TextAgenciaCaixa)
        Me.BoletoCaixa.Controls.Add(Me.Label14)
        Me.BoletoCaixa.Controls.Add(Me.TextBancoCaixa)
        Me.BoletoCaixa.Controls.Add(Me.Label15)
        Me.BoletoCaixa.Location = New System.Drawing.Point(4, 22)
        Me.BoletoCaixa.Name = "BoletoCaixa"
        Me.BoletoCaixa.Size = New System.Drawing.Size(488, 441)
        Me.BoletoCaixa.TabIndex = 2
        Me.BoletoCaixa.Text = "Caixa"
        Me.BoletoCaixa.UseVisualStyleBackColor = True
        '
        'TxtCaixaNossoNúmero
        '
        Me.TxtCaixaNossoNúmero.Location = New System.Drawing.Point(99, 62)
        Me.TxtCaixaNossoNúmero.Name = "TxtCaixaNossoNúmero"
        Me.TxtCaixaNossoNúmero.Size = New System.Drawing.Size(127, 20)
        Me.TxtCaixaNossoNúmero.TabIndex = 53
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(5, 69)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(77, 13)
        Me.Label35.TabIndex = 54
        Me.Label35.Text = "Nosso Número"
        '
        'txtCaixaPercMulta
        '
        Me.txtCaixaPercMulta.Location = New System.Drawing.Point(303, 36)
        Me.txtCaixaPercMulta.Name = "txtCaixaPercMulta"
        Me.txtCaixaPercMulta.Size = New System.Drawing.Size(48, 20)
        Me.txtCaixaPercMulta.TabIndex = 51
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(239, 43)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(58, 13)
        Me.Label32.TabIndex = 52
        Me.Label32.Text = "Perc Multa"
        '
        'TxtCaixaPercJuros
        '
        Me.TxtCaixaPercJuros.Location = New System.Drawing.Point(178, 36)
        Me.TxtCaixaPercJuros.Name = "TxtCaixaPercJuros"
        Me.TxtCaixaPercJuros.Size = New System.Drawing.Size(48, 20)
        Me.TxtCaixaPercJuros.TabIndex = 49
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(104, 43)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(56, 13)
        Me.Label31.TabIndex = 50
        Me.Label31.Text = "perc Juros"
        '
        'TextInstr7Caixa
        '
        Me.TextInstr7Caixa.Location = New System.Drawing.Point(8, 265)
        Me.TextInstr7Caixa.Name = "TextInstr7Caixa"
        Me.TextInstr7Caixa.Size = New System.Drawing.Size(466, 20)
        Me.TextInstr7Caixa.TabIndex = 48
        '
        'TextInstr6Caixa
        '
        Me.TextInstr6Caixa.Location = New System.Drawing.Point(8, 242)
        Me.TextInstr6Caixa.Name = "TextInstr6Caixa"
        Me.TextInstr6Caixa.Size = New System.Drawing.Size(466, 20)
        Me.TextInstr6Caixa.TabIndex = 47
        '
        'TextInstr4Caixa
        '
        Me.TextInstr4Caixa.Location = New System.Drawing.Point(8, 198)
        Me.TextInstr4Caixa.Name = "TextInstr4Caixa"
        Me.TextInstr4Caixa.Size = New System.Drawing.Size(466, 20)
        Me.TextInstr4Caixa.TabIndex = 44
        '
        'TextInstr3Caixa
        '
        Me.TextInstr3Caixa.Location = New System.Drawing.Point(8, 175)
        Me.TextInstr3Caixa.Name = "TextInstr3Caixa"
        Me.TextInstr3Caixa.Size = New System.Drawing.Size(466, 20)
        Me.TextInstr3Caixa.TabIndex = 43
        '
        'TextInstr2Caixa
        '
        Me.TextInstr2Caixa.Location = New System.Drawing.Point(8, 153)
        Me.TextInstr2Caixa.Name = "TextInstr2Caixa"
        Me.TextInstr2Caixa.Size = New System.Drawing.Size(466, 20)
        Me.TextInstr2Caixa.TabIndex = 41
        '
        'TextInstr1Caixa
        '
        Me.TextInstr1Caixa.Location = New System.Drawing.Point(8, 130)
        Me.TextInstr1Caixa.Name = "TextInstr1Caixa"
        Me.TextInstr1Caixa.Size = New System.Drawing.Size(466, 20)
        Me.TextInstr1Caixa.TabIndex = 40
        '
        'TextInstr5Caixa
        '
        Me.TextInstr5Caixa.Location = New System.Drawing.Point(8, 220)
        Me.TextInstr5Caixa.Name = "TextInstr5Caixa"
        Me.TextInstr5Caixa.Size = New System.Drawing.Size(466, 20)
        Me.TextInstr5Caixa.TabIndex = 45
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(5, 117)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(54, 13)
        Me.Label11.TabIndex = 46
        Me.Label11.Text = "Instrução "
        '
        'TextCarteiraCaixa
        '
        Me.TextCarteiraCaixa.Location = New System.Drawing.Point(50, 36)
        Me.TextCarteiraCaixa.Name = "TextCarteiraCaixa"
        Me.TextCarteiraCaixa.Size = New System.Drawing.Size(48, 20)
        Me.TextCarteiraCaixa.TabIndex = 39
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 43)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 13)
        Me.Label12.TabIndex = 42
        Me.Label12.Text = "Carteira"
        '
        'TextDigitoContaCaixa
        '
        Me.TextDigitoContaCaixa.Location = New System.Drawing.Point(334, 10)
        Me.TextDigitoContaCaixa.Name = "TextDigitoContaCaixa"
        Me.TextDigitoContaCaixa.Size = New System.Drawing.Size(16, 20)
        Me.TextDigitoContaCaixa.TabIndex = 38
        '
        'TextDigitoAgenciaCaixa
        '
        Me.TextDigitoAgenciaCaixa.Location = New System.Drawing.Point(210, 10)
        Me.TextDigitoAgenciaCaixa.Name = "TextDigitoAgenciaCaixa"
        Me.TextDigitoAgenciaCaixa.Size = New System.Drawing.Size(16, 20)
        Me.TextDigitoAgenciaCaixa.TabIndex = 35
        '
        'TextContaCaixa
        '
        Me.TextContaCaixa.Location = New System.Drawing.Point(280, 10)
        Me.TextContaCaixa.Name = "TextContaCaixa"
        Me.TextContaCaixa.Size = New System.Drawing.Size(48, 20)
        Me.TextContaCaixa.TabIndex = 36
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(239, 17)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(35, 13)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "Conta"
        '
        'TextAgenciaCaixa
        '
        Me.TextAgenciaCaixa.Location = New System.Drawing.Point(156, 10)
        Me.TextAgenciaCaixa.Name = "TextAgenciaCaixa"
        Me.TextAgenciaCaixa.Size = New System.Drawing.Size(48, 20)
        Me.TextAgenciaCaixa.TabIndex = 33
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(104, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 13)
        Me.Label14.TabIndex = 34
        Me.Label14.Text = "Agência"
        '
        'TextBancoCaixa
        '
        Me.TextBancoCaixa.Location = New System.Drawing.Point(50, 10)
        Me.TextBancoCaixa.Name = "TextBancoCaixa"
        Me.TextBancoCaixa.Size = New System.Drawing.Size(48, 20)
        Me.TextBancoCaixa.TabIndex = 32
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 17)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(38, 13)
        Me.Label15.TabIndex = 31
        Me.Label15.Text = "Banco"
        '
        'Santander
        '
        Me.Santander.Controls.Add(Me.txtSantanderPercMulta)
        Me.Santander.Controls.Add(Me.Label37)
        Me.Santander.Controls.Add(Me.txtSantanderPercJuros)
        Me.Santander.Controls.Add(Me.Label38)
        Me.Santander.Controls.Add(Me.TxtSantanderNossoNúmero)
        Me.Santander.Controls.Add(Me.Label36)
        Me.Santander.Controls.Add(Me.txtInstr7Santander)
        Me.Santander.Controls.Add(Me.txtInstr6santander)
        Me.Santander.Controls.Add(Me.txtInstr4Santander)
        Me.Santander.Controls.Add(Me.txtInstr3Santander)
        Me.Santander.Controls.Add(Me.txtInstr2Santander)
        Me.Santander.Controls.Add(Me.txtInstr1Santander)
        Me.Santander.Controls.Add(Me.txtInstr5Santander)
        Me.Santander.Controls.Add(Me.Label17)
        Me.Santander.Controls.Add(Me.txtCarteiraSantander)
        Me.Santander.Controls.Add(Me.Label18)
        Me.Santander.Controls.Add(Me.txtdigContaSantander)
        Me.Santander.Controls.Add(Me.txtdigAgenciaSantander)
        Me.Santander.Controls.Add(Me.txtContaSantander)
        Me.Santander.Controls.Add(Me.Label19)
        Me.Santander.Controls.Add(Me.txtAgenciaSantander)
        Me.Santander.Controls.Add(Me.Label20)
        Me.Santander.Controls.Add(Me.TxtBancoSantander)
        Me.Santander.Controls.Add(Me.Label21)
        Me.Santander.Location = New System.Drawing.Point(4, 22)
        Me.Santander.Name = "Santander"
        Me.Santander.Size = New System.Drawing.Size(488, 441)
        Me.Santander.TabIndex = 4
        Me.Santander.Text = "Santander"
        Me.Santander.UseVisualStyleBackColor = True
        '
        'txtSantanderPercMulta
        '
        Me.txtSantanderPercMulta.Location = New System.Drawing.Point(323, 36)
        Me.txtSantanderPercMulta.Name = "txtSantanderPercMulta"
        Me.txtSantanderPercMulta.Size = New System.Drawing.Size(57, 20)
        Me.txtSantanderPercMulta.TabIndex = 71
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(260, 43)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(58, 13)
        Me.Label37.TabIndex = 72
        Me.Label37.Text = "Perc Multa"
        '
        'txtSantanderPercJuros
        '
        Me.txtSantanderPercJuros.Location = New System.Drawing.Point(166, 36)
        Me.txtSantanderPercJuros.Name = "txtSantanderPercJuros"
        Me.txtSantanderPercJuros.Size = New System.Drawing.Size(59, 20)
        Me.txtSantanderPercJuros.TabIndex = 69
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(104, 43)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(56, 13)
        Me.Label38.TabIndex = 70
        Me.Label38.Text = "perc Juros"
        '
        'TxtSantanderNossoNúmero
        '
        Me.TxtSantanderNossoNúmero.Location = New System.Drawing.Point(98, 62)
        Me.TxtSantanderNossoNúmero.Name = "TxtSantanderNossoNúmero"
        Me.TxtSantanderNossoNúmero.Size = New System.Drawing.Size(127, 20)
        Me.TxtSantanderNossoNúmero.TabIndex = 67
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(4, 69)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(77, 13)
        Me.Label36.TabIndex = 68
        Me.Label36.Text = "Nosso Número"
        '
        'txtInstr7Santander
        '
        Me.txtInstr7Santander.Location = New System.Drawing.Point(9, 267)
        Me.txtInstr7Santander.Name = "txtInstr7Santander"
        Me.txtInstr7Santander.Size = New System.Drawing.Size(460, 20)
        Me.txtInstr7Santander.TabIndex = 66
        '
        'txtInstr6santander
        '
        Me.txtInstr6santander.Location = New System.Drawing.Point(9, 244)
        Me.txtInstr6santander.Name = "txtInstr6santander"
        Me.txtInstr6santander.Size = New System.Drawing.Size(460, 20)
        Me.txtInstr6santander.TabIndex = 65
        '
        'txtInstr4Santander
        '
        Me.txtInstr4Santander.Location = New System.Drawing.Point(9, 200)
        Me.txtInstr4Santander.Name = "txtInstr4Santander"
        Me.txtInstr4Santander.Size = New System.Drawing.Size(460, 20)
        Me.txtInstr4Santander.TabIndex = 62
        '
        'txtInstr3Santander
        '
        Me.txtInstr3Santander.Location = New System.Drawing.Point(9, 177)
        Me.txtInstr3Santander.Name = "txtInstr3Santander"
        Me.txtInstr3Santander.Size = New System.Drawing.Size(460, 20)
        Me.txtInstr3Santander.TabIndex = 61
        '
        'txtInstr2Santander
        '
        Me.txtInstr2Santander.Location = New System.Drawing.Point(9, 155)
        Me.txtInstr2Santander.Name = "txtInstr2Santander"
        Me.txtInstr2Santander.Size = New System.Drawing.Size(460, 20)
        Me.txtInstr2Santander.TabIndex = 59
        '
        'txtInstr1Santander
        '
        Me.txtInstr1Santander.Location = New System.Drawing.Point(9, 132)
        Me.txtInstr1Santander.Name = "txtInstr1Santander"
        Me.txtInstr1Santander.Size = New System.Drawing.Size(460, 20)
        Me.txtInstr1Santander.TabIndex = 58
        '
        'txtInstr5Santander
        '
        Me.txtInstr5Santander.Location = New System.Drawing.Point(9, 222)
        Me.txtInstr5Santander.Name = "txtInstr5Santander"
        Me.txtInstr5Santander.Size = New System.Drawing.Size(460, 20)
        Me.txtInstr5Santander.TabIndex = 63
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 119)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(54, 13)
        Me.Label17.TabIndex = 64
        Me.Label17.Text = "Instrução "
        '
        'txtCarteiraSantander
        '
        Me.txtCarteiraSantander.Location = New System.Drawing.Point(50, 36)
        Me.txtCarteiraSantander.Name = "txtCarteiraSantander"
        Me.txtCarteiraSantander.Size = New System.Drawing.Size(48, 20)
        Me.txtCarteiraSantander.TabIndex = 57
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 43)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(43, 13)
        Me.Label18.TabIndex = 60
        Me.Label18.Text = "Carteira"
        '
        'txtdigContaSantander
        '
        Me.txtdigContaSantander.Location = New System.Drawing.Point(362, 10)
        Me.txtdigContaSantander.Name = "txtdigContaSantander"
        Me.txtdigContaSantander.Size = New System.Drawing.Size(16, 20)
        Me.txtdigContaSantander.TabIndex = 56
        '
        'txtdigAgenciaSantander
        '
        Me.txtdigAgenciaSantander.Location = New System.Drawing.Point(209, 10)
        Me.txtdigAgenciaSantander.Name = "txtdigAgenciaSantander"
        Me.txtdigAgenciaSantander.Size = New System.Drawing.Size(16, 20)
        Me.txtdigAgenciaSantander.TabIndex = 53
        '
        'txtContaSantander
        '
        Me.txtContaSantander.Location = New System.Drawing.Point(284, 10)
        Me.txtContaSantander.Name = "txtContaSantander"
        Me.txtContaSantander.Size = New System.Drawing.Size(72, 20)
        Me.txtContaSantander.TabIndex = 54
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(243, 17)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(35, 13)
        Me.Label19.TabIndex = 55
        Me.Label19.Text = "Conta"
        '
        'txtAgenciaSantander
        '
        Me.txtAgenciaSantander.Location = New System.Drawing.Point(156, 10)
        Me.txtAgenciaSantander.Name = "txtAgenciaSantander"
        Me.txtAgenciaSantander.Size = New System.Drawing.Size(50, 20)
        Me.txtAgenciaSantander.TabIndex = 51
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(104, 17)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(46, 13)
        Me.Label20.TabIndex = 52
        Me.Label20.Text = "Agência"
        '
        'TxtBancoSantander
        '
        Me.TxtBancoSantander.Location = New System.Drawing.Point(50, 10)
        Me.TxtBancoSantander.Name = "TxtBancoSantander"
        Me.TxtBancoSantander.Size = New System.Drawing.Size(48, 20)
        Me.TxtBancoSantander.TabIndex = 50
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 17)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(38, 13)
        Me.Label21.TabIndex = 49
        Me.Label21.Text = "Banco"
        '
        'BoletoBrasil
        '
        Me.BoletoBrasil.Controls.Add(Me.txtBrasilPercMulta)
        Me.BoletoBrasil.Controls.Add(Me.Label39)
        Me.BoletoBrasil.Controls.Add(Me.txtBrasilPercJuros)
        Me.BoletoBrasil.Controls.Add(Me.Label40)
        Me.BoletoBrasil.Controls.Add(Me.TxtBrasilNossoNúmero)
        Me.BoletoBrasil.Controls.Add(Me.Label41)
        Me.BoletoBrasil.Controls.Add(Me.txtInstr7Brasil)
        Me.BoletoBrasil.Controls.Add(Me.txtInstr6Brasil)
        Me.BoletoBrasil.Controls.Add(Me.txtInstr4Brasil)
        Me.BoletoBrasil.Controls.Add(Me.txtInstr3Brasil)
        Me.BoletoBrasil.Controls.Add(Me.txtInstr2Brasil)
        Me.BoletoBrasil.Controls.Add(Me.txtInstr1Brasil)
        Me.BoletoBrasil.Controls.Add(Me.txtInstr5Brasil)
        Me.BoletoBrasil.Controls.Add(Me.Label22)
        Me.BoletoBrasil.Controls.Add(Me.txtCarteiraBrasil)
        Me.BoletoBrasil.Controls.Add(Me.Label23)
        Me.BoletoBrasil.Controls.Add(Me.txtdigContaBrasil)
        Me.BoletoBrasil.Controls.Add(Me.txtDigAgenciaBrasil)
        Me.BoletoBrasil.Controls.Add(Me.txtContaBrasil)
        Me.BoletoBrasil.Controls.Add(Me.Label24)
        Me.BoletoBrasil.Controls.Add(Me.txtAgenciaBrasil)
        Me.BoletoBrasil.Controls.Add(Me.Label25)
        Me.BoletoBrasil.Controls.Add(Me.txtBancoBrasil)
        Me.BoletoBrasil.Controls.Add(Me.Label26)
        Me.BoletoBrasil.Location = New System.Drawing.Point(4, 22)
        Me.BoletoBrasil.Name = "BoletoBrasil"
        Me.BoletoBrasil.Size = New System.Drawing.Size(488, 441)
        Me.BoletoBrasil.TabIndex = 5
        Me.BoletoBrasil.Text = "Brasil"
        Me.BoletoBrasil.UseVisualStyleBackColor = True
        '
        'txtBrasilPercMulta
        '
        Me.txtBrasilPercMulta.Location = New System.Drawing.Point(329, 36)
        Me.txtBrasilPercMulta.Name = "txtBrasilPercMulta"
        Me.txtBrasilPercMulta.Size = New System.Drawing.Size(57, 20)
        Me.txtBrasilPercMulta.TabIndex = 89
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(266, 43)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(58, 13)
        Me.Label39.TabIndex = 90
        Me.Label39.Text = "Perc Multa"
        '
        'txtBrasilPercJuros
        '
        Me.txtBrasilPercJuros.Location = New System.Drawing.Point(172, 36)
        Me.txtBrasilPercJuros.Name = "txtBrasilPercJuros"
        Me.txtBrasilPercJuros.Size = New System.Drawing.Size(59, 20)
        Me.txtBrasilPercJuros.TabIndex = 87
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(110, 43)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(56, 13)
        Me.Label40.TabIndex = 88
        Me.Label40.Text = "perc Juros"
        '
        'TxtBrasilNossoNúmero
        '
        Me.TxtBrasilNossoNúmero.Location = New System.Drawing.Point(104, 62)
        Me.TxtBrasilNossoNúmero.Name = "TxtBrasilNossoNúmero"
        Me.TxtBrasilNossoNúmero.Size = New System.Drawing.Size(127, 20)
        Me.TxtBrasilNossoNúmero.TabIndex = 85
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(10, 69)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(77, 13)
        Me.Label41.TabIndex = 86
        Me.Label41.Text = "Nosso Número"
        '
        'txtInstr7Brasil
        '
        Me.txtInstr7Brasil.Location = New System.Drawing.Point(14, 267)
        Me.txtInstr7Brasil.Name = "txtInstr7Brasil"
        Me.txtInstr7Brasil.Size = New System.Drawing.Size(451, 20)
        Me.txtInstr7Brasil.TabIndex = 84
        '
        'txtInstr6Brasil
        '
        Me.txtInstr6Brasil.Location = New System.Drawing.Point(14, 244)
        Me.txtInstr6Brasil.Name = "txtInstr6Brasil"
        Me.txtInstr6Brasil.Size = New System.Drawing.Size(451, 20)
        Me.txtInstr6Brasil.TabIndex = 83
        '
        'txtInstr4Brasil
        '
        Me.txtInstr4Brasil.Location = New System.Drawing.Point(14, 200)
        Me.txtInstr4Brasil.Name = "txtInstr4Brasil"
        Me.txtInstr4Brasil.Size = New System.Drawing.Size(451, 20)
        Me.txtInstr4Brasil.TabIndex = 80
        '
        'txtInstr3Brasil
        '
        Me.txtInstr3Brasil.Location = New System.Drawing.Point(14, 177)
        Me.txtInstr3Brasil.Name = "txtInstr3Brasil"
        Me.txtInstr3Brasil.Size = New System.Drawing.Size(451, 20)
        Me.txtInstr3Brasil.TabIndex = 79
        '
        'txtInstr2Brasil
        '
        Me.txtInstr2Brasil.Location = New System.Drawing.Point(14, 155)
        Me.txtInstr2Brasil.Name = "txtInstr2Brasil"
        Me.txtInstr2Brasil.Size = New System.Drawing.Size(451, 20)
        Me.txtInstr2Brasil.TabIndex = 77
        '
        'txtInstr1Brasil
        '
        Me.txtInstr1Brasil.Location = New System.Drawing.Point(14, 132)
        Me.txtInstr1Brasil.Name = "txtInstr1Brasil"
        Me.txtInstr1Brasil.Size = New System.Drawing.Size(451, 20)
        Me.txtInstr1Brasil.TabIndex = 76
        '
        'txtInstr5Brasil
        '
        Me.txtInstr5Brasil.Location = New System.Drawing.Point(14, 222)
        Me.txtInstr5Brasil.Name = "txtInstr5Brasil"
        Me.txtInstr5Brasil.Size = New System.Drawing.Size(451, 20)
        Me.txtInstr5Brasil.TabIndex = 81
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(11, 119)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(54, 13)
        Me.Label22.TabIndex = 82
        Me.Label22.Text = "Instrução "
        '
        'txtCarteiraBrasil
        '
        Me.txtCarteiraBrasil.Location = New System.Drawing.Point(55, 36)
        Me.txtCarteiraBrasil.Name = "txtCarteiraBrasil"
        Me.txtCarteiraBrasil.Size = New System.Drawing.Size(48, 20)
        Me.txtCarteiraBrasil.TabIndex = 75
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(11, 43)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(43, 13)
        Me.Label23.TabIndex = 78
        Me.Label23.Text = "Carteira"
        '
        'txtdigContaBrasil
        '
        Me.txtdigContaBrasil.Location = New System.Drawing.Point(339, 10)
        Me.txtdigContaBrasil.Name = "txtdigContaBrasil"
        Me.txtdigContaBrasil.Size = New System.Drawing.Size(16, 20)
        Me.txtdigContaBrasil.TabIndex = 74
        '
        'txtDigAgenciaBrasil
        '
        Me.txtDigAgenciaBrasil.Location = New System.Drawing.Point(215, 10)
        Me.txtDigAgenciaBrasil.Name = "txtDigAgenciaBrasil"
        Me.txtDigAgenciaBrasil.Size = New System.Drawing.Size(16, 20)
        Me.txtDigAgenciaBrasil.TabIndex = 71
        '
        'txtContaBrasil
        '
        Me.txtContaBrasil.Location = New System.Drawing.Point(285, 10)
        Me.txtContaBrasil.Name = "txtContaBrasil"
        Me.txtContaBrasil.Size = New System.Drawing.Size(48, 20)
        Me.txtContaBrasil.TabIndex = 72
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(244, 17)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(35, 13)
        Me.Label24.TabIndex = 73
        Me.Label24.Text = "Conta"
        '
        'txtAgenciaBrasil
        '
        Me.txtAgenciaBrasil.Location = New System.Drawing.Point(161, 10)
        Me.txtAgenciaBrasil.Name = "txtAgenciaBrasil"
        Me.txtAgenciaBrasil.Size = New System.Drawing.Size(48, 20)
        Me.txtAgenciaBrasil.TabIndex = 69
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(109, 17)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(46, 13)
        Me.Label25.TabIndex = 70
        Me.Label25.Text = "Agência"
        '
        'txtBancoBrasil
        '
        Me.txtBancoBrasil.Location = New System.Drawing.Point(55, 10)
        Me.txtBancoBrasil.Name = "txtBancoBrasil"
        Me.txtBancoBrasil.Size = New System.Drawing.Size(48, 20)
        Me.txtBancoBrasil.TabIndex = 68
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(11, 17)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(38, 13)
        Me.Label26.TabIndex = 67
        Me.Label26.Text = "Banco"
        '
        'Inter
        '
        Me.Inter.Controls.Add(Me.txtInstr7Inter)
        Me.Inter.Controls.Add(Me.txtInstr6Inter)
        Me.Inter.Controls.Add(Me.txtInstr4Inter)
        Me.Inter.Controls.Add(Me.txtInstr3Inter)
        Me.Inter.Controls.Add(Me.txtInstr2Inter)
        Me.Inter.Controls.Add(Me.txtInstr1Inter)
        Me.Inter.Controls.Add(Me.txtInstr5Inter)
        Me.Inter.Controls.Add(Me.Label59)
        Me.Inter.Controls.Add(Me.txtInterPercMulta)
        Me.Inter.Controls.Add(Me.Label52)
        Me.Inter.Controls.Add(Me.txtInterPercJuros)
        Me.Inter.Controls.Add(Me.Label53)
        Me.Inter.Controls.Add(Me.TxtInterNossoNúmero)
        Me.Inter.Controls.Add(Me.Label54)
        Me.Inter.Controls.Add(Me.txtCarteiraInter)
        Me.Inter.Controls.Add(Me.Label55)
        Me.Inter.Controls.Add(Me.txtdigContaInter)
        Me.Inter.Controls.Add(Me.txtDigAgenciaInter)
        Me.Inter.Controls.Add(Me.txtContaInter)
        Me.Inter.Controls.Add(Me.Label56)
        Me.Inter.Controls.Add(Me.txtAgenciaInter)
        Me.Inter.Controls.Add(Me.Label57)
        Me.Inter.Controls.Add(Me.txtbancointer)
        Me.Inter.Controls.Add(Me.Label58)
        Me.Inter.Location = New System.Drawing.Point(4, 22)
        Me.Inter.Name = "Inter"
        Me.Inter.Padding = New System.Windows.Forms.Padding(3)
        Me.Inter.Size = New System.Drawing.Size(488, 441)
        Me.Inter.TabIndex = 7
        Me.Inter.Tag = "Inter"
        Me.Inter.Text = "Inter"
        Me.Inter.UseVisualStyleBackColor = True
        '
        'txtInstr7Inter
        '
        Me.txtInstr7Inter.Location = New System.Drawing.Point(16, 260)
        Me.txtInstr7Inter.Name = "txtInstr7Inter"
        Me.txtInstr7Inter.Size = New System.Drawing.Size(451, 20)
        Me.txtInstr7Inter.TabIndex = 114
        '
        'txtInstr6Inter
        '
        Me.txtInstr6Inter.Location = New System.Drawing.Point(16, 237)
        Me.txtInstr6Inter.Name = "txtInstr6Inter"
        Me.txtInstr6Inter.Size = New System.Drawing.Size(451, 20)
        Me.txtInstr6Inter.TabIndex = 113
        '
        'txtInstr4Inter
        '
        Me.txtInstr4Inter.Location = New System.Drawing.Point(16, 193)
        Me.txtInstr4Inter.Name = "txtInstr4Inter"
        Me.txtInstr4Inter.Size = New System.Drawing.Size(451, 20)
        Me.txtInstr4Inter.TabIndex = 110
        '
        'txtInstr3Inter
        '
        Me.txtInstr3Inter.Location = New System.Drawing.Point(16, 170)
        Me.txtInstr3Inter.Name = "txtInstr3Inter"
        Me.txtInstr3Inter.Size = New System.Drawing.Size(451, 20)
        Me.txtInstr3Inter.TabIndex = 109
        '
        'txtInstr2Inter
        '
        Me.txtInstr2Inter.Location = New System.Drawing.Point(16, 148)
        Me.txtInstr2Inter.Name = "txtInstr2Inter"
        Me.txtInstr2Inter.Size = New System.Drawing.Size(451, 20)
        Me.txtInstr2Inter.TabIndex = 108
        '
        'txtInstr1Inter
        '
        Me.txtInstr1Inter.Location = New System.Drawing.Point(16, 125)
        Me.txtInstr1Inter.Name = "txtInstr1Inter"
        Me.txtInstr1Inter.Size = New System.Drawing.Size(451, 20)
        Me.txtInstr1Inter.TabIndex = 107
        '
        'txtInstr5Inter
        '
        Me.txtInstr5Inter.Location = New System.Drawing.Point(16, 215)
        Me.txtInstr5Inter.Name = "txtInstr5Inter"
        Me.txtInstr5Inter.Size = New System.Drawing.Size(451, 20)
        Me.txtInstr5Inter.TabIndex = 111
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(13, 112)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(54, 13)
        Me.Label59.TabIndex = 112
        Me.Label59.Text = "Instrução "
        '
        'txtInterPercMulta
        '
        Me.txtInterPercMulta.Location = New System.Drawing.Point(348, 32)
        Me.txtInterPercMulta.Name = "txtInterPercMulta"
        Me.txtInterPercMulta.Size = New System.Drawing.Size(57, 20)
        Me.txtInterPercMulta.TabIndex = 105
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(285, 39)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(58, 13)
        Me.Label52.TabIndex = 106
        Me.Label52.Text = "Perc Multa"
        '
        'txtInterPercJuros
        '
        Me.txtInterPercJuros.Location = New System.Drawing.Point(191, 32)
        Me.txtInterPercJuros.Name = "txtInterPercJuros"
        Me.txtInterPercJuros.Size = New System.Drawing.Size(59, 20)
        Me.txtInterPercJuros.TabIndex = 103
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(129, 39)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(56, 13)
        Me.Label53.TabIndex = 104
        Me.Label53.Text = "perc Juros"
        '
        'TxtInterNossoNúmero
        '
        Me.TxtInterNossoNúmero.Location = New System.Drawing.Point(123, 58)
        Me.TxtInterNossoNúmero.Name = "TxtInterNossoNúmero"
        Me.TxtInterNossoNúmero.Size = New System.Drawing.Size(127, 20)
        Me.TxtInterNossoNúmero.TabIndex = 101
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(29, 65)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(77, 13)
        Me.Label54.TabIndex = 102
        Me.Label54.Text = "Nosso Número"
        '
        'txtCarteiraInter
        '
        Me.txtCarteiraInter.Location = New System.Drawing.Point(74, 32)
        Me.txtCarteiraInter.Name = "txtCarteiraInter"
        Me.txtCarteiraInter.Size = New System.Drawing.Size(48, 20)
        Me.txtCarteiraInter.TabIndex = 99
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(30, 39)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(43, 13)
        Me.Label55.TabIndex = 100
        Me.Label55.Text = "Carteira"
        '
        'txtdigContaInter
        '
        Me.txtdigContaInter.Location = New System.Drawing.Point(358, 6)
        Me.txtdigContaInter.Name = "txtdigContaInter"
        Me.txtdigContaInter.Size = New System.Drawing.Size(16, 20)
        Me.txtdigContaInter.TabIndex = 98
        '
        'txtDigAgenciaInter
        '
        Me.txtDigAgenciaInter.Location = New System.Drawing.Point(234, 6)
        Me.txtDigAgenciaInter.Name = "txtDigAgenciaInter"
        Me.txtDigAgenciaInter.Size = New System.Drawing.Size(16, 20)
        Me.txtDigAgenciaInter.TabIndex = 95
        '
        'txtContaInter
        '
        Me.txtContaInter.Location = New System.Drawing.Point(304, 6)
        Me.txtContaInter.Name = "txtContaInter"
        Me.txtContaInter.Size = New System.Drawing.Size(48, 20)
        Me.txtContaInter.TabIndex = 96
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(263, 13)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(35, 13)
        Me.Label56.TabIndex = 97
        Me.Label56.Text = "Conta"
        '
        'txtAgenciaInter
        '
        Me.txtAgenciaInter.Location = New System.Drawing.Point(180, 6)
        Me.txtAgenciaInter.Name = "txtAgenciaInter"
        Me.txtAgenciaInter.Size = New System.Drawing.Size(48, 20)
        Me.txtAgenciaInter.TabIndex = 93
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(128, 13)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(46, 13)
        Me.Label57.TabIndex = 94
        Me.Label57.Text = "Agência"
        '
        'txtbancointer
        '
        Me.txtbancointer.Location = New System.Drawing.Point(74, 6)
        Me.txtbancointer.Name = "txtbancointer"
        Me.txtbancointer.Size = New System.Drawing.Size(48, 20)
        Me.txtbancointer.TabIndex = 92
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(30, 13)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(38, 13)
        Me.Label58.TabIndex = 91
        Me.Label58.Text = "Banco"
        '
        'email
        '
        Me.email.Controls.Add(Me.CheckLocaweb)
        Me.email.Controls.Add(Me.txtemail)
        Me.email.Controls.Add(Me.CheckAutenticar)
        Me.email.Controls.Add(Me.Label51)
        Me.email.Controls.Add(Me.txttimeout)
        Me.email.Controls.Add(Me.Label50)
        Me.email.Controls.Add(Me.txtporta)
        Me.email.Controls.Add(Me.Label49)
        Me.email.Controls.Add(Me.txtcopia)
        Me.email.Controls.Add(Me.Label48)
        Me.email.Controls.Add(Me.txtsenha)
        Me.email.Controls.Add(Me.Label47)
        Me.email.Controls.Add(Me.txtusuario)
        Me.email.Controls.Add(Me.Label46)
        Me.email.Controls.Add(Me.txtsmtp)
        Me.email.Controls.Add(Me.Label45)
        Me.email.Controls.Add(Me.CheckSSL)
        Me.email.Location = New System.Drawing.Point(4, 22)
        Me.email.Name = "email"
        Me.email.Padding = New System.Windows.Forms.Padding(3)
        Me.email.Size = New System.Drawing.Size(488, 441)
        Me.email.TabIndex = 6
        Me.email.Tag = "email"
        Me.email.Text = "e-mail"
        Me.email.UseVisualStyleBackColor = True
        '
        'CheckAutenticar
        '
        Me.CheckAutenticar.AutoSize = True
        Me.CheckAutenticar.Location = New System.Drawing.Point(231, 181)
        Me.CheckAutenticar.Name = "CheckAutenticar"
        Me.CheckAutenticar.Size = New System.Drawing.Size(74, 17)
        Me.CheckAutenticar.TabIndex = 15
        Me.CheckAutenticar.Text = "Autenticar"
        Me.CheckAutenticar.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(228, 112)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(50, 13)
        Me.Label51.TabIndex = 14
        Me.Label51.Text = "Time Out"
        '
        'txttimeout
        '
        Me.txttimeout.Location = New System.Drawing.Point(231, 128)
        Me.txttimeout.Name = "txttimeout"
        Me.txttimeout.Size = New System.Drawing.Size(192, 20)
        Me.txttimeout.TabIndex = 13
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(228, 66)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(32, 13)
        Me.Label50.TabIndex = 12
        Me.Label50.Text = "Porta"
        '
        'txtporta
        '
        Me.txtporta.Location = New System.Drawing.Point(231, 82)
        Me.txtporta.Name = "txtporta"
        Me.txtporta.Size = New System.Drawing.Size(192, 20)
        Me.txtporta.TabIndex = 11
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(228, 22)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(34, 13)
        Me.Label49.TabIndex = 10
        Me.Label49.Text = "Cópia"
        '
        'txtcopia
        '
        Me.txtcopia.Location = New System.Drawing.Point(231, 38)
        Me.txtcopia.Name = "txtcopia"
        Me.txtcopia.Size = New System.Drawing.Size(192, 20)
        Me.txtcopia.TabIndex = 9
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(16, 163)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(38, 13)
        Me.Label48.TabIndex = 8
        Me.Label48.Text = "Senha"
        '
        'txtsenha
        '
        Me.txtsenha.Location = New System.Drawing.Point(19, 179)
        Me.txtsenha.Name = "txtsenha"
        Me.txtsenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtsenha.Size = New System.Drawing.Size(192, 20)
        Me.txtsenha.TabIndex = 7
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(16, 112)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(43, 13)
        Me.Label47.TabIndex = 6
        Me.Label47.Text = "Usuário"
        '
        'txtusuario
        '
        Me.txtusuario.Location = New System.Drawing.Point(19, 128)
        Me.txtusuario.Name = "txtusuario"
        Me.txtusuario.Size = New System.Drawing.Size(192, 20)
        Me.txtusuario.TabIndex = 5
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(16, 66)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(37, 13)
        Me.Label46.TabIndex = 4
        Me.Label46.Text = "SMTP"
        '
        'txtsmtp
        '
        Me.txtsmtp.Location = New System.Drawing.Point(19, 82)
        Me.txtsmtp.Name = "txtsmtp"
        Me.txtsmtp.Size = New System.Drawing.Size(192, 20)
        Me.txtsmtp.TabIndex = 3
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(16, 22)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(34, 13)
        Me.Label45.TabIndex = 2
        Me.Label45.Text = "e-mail"
        '
        'CheckSSL
        '
        Me.CheckSSL.AutoSize = True
        Me.CheckSSL.Location = New System.Drawing.Point(311, 182)
        Me.CheckSSL.Name = "CheckSSL"
        Me.CheckSSL.Size = New System.Drawing.Size(46, 17)
        Me.CheckSSL.TabIndex = 0
        Me.CheckSSL.Text = "SSL"
        Me.CheckSSL.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(433, 509)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 50)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = " "
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(16, 509)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 50)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = " "
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtPastaPúbica
        '
        Me.txtPastaPúbica.Location = New System.Drawing.Point(16, 483)
        Me.txtPastaPúbica.Name = "txtPastaPúbica"
        Me.txtPastaPúbica.Size = New System.Drawing.Size(492, 20)
        Me.txtPastaPúbica.TabIndex = 14
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(13, 470)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(136, 13)
        Me.Label44.TabIndex = 15
        Me.Label44.Text = "Pasta pública(GoogleDrive)"
        '
        'txtemail
        '
        Me.txtemail.Location = New System.Drawing.Point(19, 38)
        Me.txtemail.Name = "txtemail"
        Me.txtemail.Size = New System.Drawing.Size(192, 20)
        Me.txtemail.TabIndex = 16
        '
        'CheckLocaweb
        '
        Me.CheckLocaweb.AutoSize = True
        Me.CheckLocaweb.Location = New System.Drawing.Point(19, 205)
        Me.CheckLocaweb.Name = "CheckLocaweb"
        Me.CheckLocaweb.Size = New System.Drawing.Size(135, 17)
        Me.CheckLocaweb.TabIndex = 17
        Me.CheckLocaweb.Text = "utilizar SMTP Locaweb"
        Me.CheckLocaweb.UseVisualStyleBackColor = True
        '
        'ConfiguraçãoINI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 571)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtPastaPúbica)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "ConfiguraçãoINI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuração"
        Me.TabControl1.ResumeLayout(False)
        Me.Diversos.ResumeLayout(False)
        Me.Diversos.PerformLayout()
        Me.BoletoBradesco.ResumeLayout(False)
        Me.BoletoBradesco.PerformLayout()
        Me.BoletoItau.ResumeLayout(False)
        Me.BoletoItau.PerformLayout()
        Me.BoletoCaixa.ResumeLayout(False)
        Me.BoletoCaixa.PerformLayout()
        Me.Santander.ResumeLayout(False)
        Me.Santander.PerformLayout()
        Me.BoletoBrasil.ResumeLayout(False)
        Me.BoletoBrasil.PerformLayout()
        Me.Inter.ResumeLayout(False)
        Me.Inter.PerformLayout()
        Me.email.ResumeLayout(False)
        Me.email.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
