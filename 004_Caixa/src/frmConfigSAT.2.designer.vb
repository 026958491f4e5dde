Partial Class frmConfigSAT
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigSAT))
        Me.tabcontrolConfigSAT = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.rdioHomologacaoSAT = New System.Windows.Forms.RadioButton()
        Me.rdioProducaoSAT = New System.Windows.Forms.RadioButton()
        Me.rtxtRetornoGeral = New System.Windows.Forms.RichTextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdExtrairLogs = New System.Windows.Forms.Button()
        Me.cmdExportarLogs = New System.Windows.Forms.Button()
        Me.txtNumSessao = New System.Windows.Forms.TextBox()
        Me.cmdConsultarSessao = New System.Windows.Forms.Button()
        Me.cmdStatusOperacional = New System.Windows.Forms.Button()
        Me.cmdStatusSat = New System.Windows.Forms.Button()
        Me.gbBloquearDesbloquear = New System.Windows.Forms.GroupBox()
        Me.cmdDesbloquear = New System.Windows.Forms.Button()
        Me.cmdBloquear = New System.Windows.Forms.Button()
        Me.tbAtivarSAT = New System.Windows.Forms.TabPage()
        Me.rtxtRetornoAtivacao = New System.Windows.Forms.RichTextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtCNPJAtivacao = New System.Windows.Forms.TextBox()
        Me.txtCodAtivacao = New System.Windows.Forms.TextBox()
        Me.cboxUF = New System.Windows.Forms.ComboBox()
        Me.cboxTipoCerti = New System.Windows.Forms.ComboBox()
        Me.cmdAtivarSAT = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.rtxtRetornoAssinatura = New System.Windows.Forms.RichTextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.labelTotalChars = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmdEnviarAssinatura = New System.Windows.Forms.Button()
        Me.rtxtChaveGerada = New System.Windows.Forms.RichTextBox()
        Me.cmdGeraAssinatura = New System.Windows.Forms.Button()
        Me.txtCNPJSoftwareHouse = New System.Windows.Forms.TextBox()
        Me.txtCNPJEmpresa = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.rtxtRetornoFimAFim = New System.Windows.Forms.RichTextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.wbFimAFim = New System.Windows.Forms.WebBrowser()
        Me.cmdTesteFimAFim = New System.Windows.Forms.Button()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.rtxtRetornoCertificadoICP = New System.Windows.Forms.RichTextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmdComunicarCertICP = New System.Windows.Forms.Button()
        Me.rtxtCertificadoICP = New System.Windows.Forms.RichTextBox()
        Me.tabConfigRede = New System.Windows.Forms.TabPage()
        Me.rtxtRetornoREDE = New System.Windows.Forms.RichTextBox()
        Me.WebBrowser2 = New System.Windows.Forms.WebBrowser()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.cmdAplicarConfigRede = New System.Windows.Forms.Button()
        Me.cmdGerarXMLRede = New System.Windows.Forms.Button()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.mtxtPortaProxy = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.mtxtEnderecoIPProxy = New System.Windows.Forms.MaskedTextBox()
        Me.txtSenhaProxy = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtUsuarioProxy = New System.Windows.Forms.TextBox()
        Me.cboxProxySelect = New System.Windows.Forms.ComboBox()
        Me.rdbIPManual = New System.Windows.Forms.RadioButton()
        Me.checkboxRedeSemFio = New System.Windows.Forms.CheckBox()
        Me.gpIPManual = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.mtxtDNS2 = New System.Windows.Forms.MaskedTextBox()
        Me.mtxtDNS1 = New System.Windows.Forms.MaskedTextBox()
        Me.mtxtGateway = New System.Windows.Forms.MaskedTextBox()
        Me.mtxtMascaraRede = New System.Windows.Forms.MaskedTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.mtxtEnderecoIP = New System.Windows.Forms.MaskedTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.rdbIPAutomatico = New System.Windows.Forms.RadioButton()
        Me.gpIPAutomatico = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSenhaIPAuto = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtUsuarioIPAuto = New System.Windows.Forms.TextBox()
        Me.gpRedeSemFio = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSenhaRedeSemFio = New System.Windows.Forms.TextBox()
        Me.cboxTipoSegurancaRede = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNomeRedeSemFio = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmdAtualizaFirmware = New System.Windows.Forms.Button()
        Me.rtxtRetornoOutros = New System.Windows.Forms.RichTextBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtConfirmaSenha = New System.Windows.Forms.TextBox()
        Me.txtNovaSenha = New System.Windows.Forms.TextBox()
        Me.txtSenhaAtual = New System.Windows.Forms.TextBox()
        Me.cmdAlterarSenha = New System.Windows.Forms.Button()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cmdProcuraLogo = New System.Windows.Forms.Button()
        Me.cmdSalvaLogo = New System.Windows.Forms.Button()
        Me.txtCaminhoLogo = New System.Windows.Forms.TextBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.erroTotalCharsOK = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.erroTotalCharsDif = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.erroSenhaAtual = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtIECrontribuinte = New System.Windows.Forms.TextBox()
        Me.label = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtIMContribuinte = New System.Windows.Forms.TextBox()
        Me.txtSerialSAT = New System.Windows.Forms.TextBox()
        Me.rtxtAssinaturaAC = New System.Windows.Forms.RichTextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtCNPJContribuinte = New System.Windows.Forms.MaskedTextBox()
        Me.cmdSalvaDadosContribuinte = New System.Windows.Forms.Button()
        Me.tabcontrolConfigSAT.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbBloquearDesbloquear.SuspendLayout()
        Me.tbAtivarSAT.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.tabConfigRede.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.gpIPManual.SuspendLayout()
        Me.gpIPAutomatico.SuspendLayout()
        Me.gpRedeSemFio.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.erroTotalCharsOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.erroTotalCharsDif, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.erroSenhaAtual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox13.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabcontrolConfigSAT
        '
        Me.tabcontrolConfigSAT.Controls.Add(Me.TabPage1)
        Me.tabcontrolConfigSAT.Controls.Add(Me.tbAtivarSAT)
        Me.tabcontrolConfigSAT.Controls.Add(Me.TabPage3)
        Me.tabcontrolConfigSAT.Controls.Add(Me.TabPage4)
        Me.tabcontrolConfigSAT.Controls.Add(Me.TabPage5)
        Me.tabcontrolConfigSAT.Controls.Add(Me.tabConfigRede)
        Me.tabcontrolConfigSAT.Controls.Add(Me.TabPage2)
        Me.tabcontrolConfigSAT.Controls.Add(Me.TabPage6)
        Me.tabcontrolConfigSAT.Location = New System.Drawing.Point(-4, -2)
        Me.tabcontrolConfigSAT.Name = "tabcontrolConfigSAT"
        Me.tabcontrolConfigSAT.SelectedIndex = 0
        Me.tabcontrolConfigSAT.Size = New System.Drawing.Size(643, 601)
        Me.tabcontrolConfigSAT.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.DimGray
        Me.TabPage1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage1.Controls.Add(Me.GroupBox12)
        Me.TabPage1.Controls.Add(Me.rtxtRetornoGeral)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.gbBloquearDesbloquear)
        Me.TabPage1.ForeColor = System.Drawing.Color.Black
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(635, 575)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Status"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.rdioHomologacaoSAT)
        Me.GroupBox12.Controls.Add(Me.rdioProducaoSAT)
        Me.GroupBox12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox12.ForeColor = System.Drawing.Color.White
        Me.GroupBox12.Location = New System.Drawing.Point(9, 165)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(599, 80)
        Me.GroupBox12.TabIndex = 3
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "MODO SAT"
        '
        'rdioHomologacaoSAT
        '
        Me.rdioHomologacaoSAT.AutoSize = True
        Me.rdioHomologacaoSAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdioHomologacaoSAT.ForeColor = System.Drawing.Color.White
        Me.rdioHomologacaoSAT.Location = New System.Drawing.Point(310, 35)
        Me.rdioHomologacaoSAT.Name = "rdioHomologacaoSAT"
        Me.rdioHomologacaoSAT.Size = New System.Drawing.Size(102, 17)
        Me.rdioHomologacaoSAT.TabIndex = 0
        Me.rdioHomologacaoSAT.TabStop = True
        Me.rdioHomologacaoSAT.Text = "Homologação"
        Me.rdioHomologacaoSAT.UseVisualStyleBackColor = True
        '
        'rdioProducaoSAT
        '
        Me.rdioProducaoSAT.AutoSize = True
        Me.rdioProducaoSAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdioProducaoSAT.ForeColor = System.Drawing.Color.White
        Me.rdioProducaoSAT.Location = New System.Drawing.Point(187, 35)
        Me.rdioProducaoSAT.Name = "rdioProducaoSAT"
        Me.rdioProducaoSAT.Size = New System.Drawing.Size(79, 17)
        Me.rdioProducaoSAT.TabIndex = 0
        Me.rdioProducaoSAT.TabStop = True
        Me.rdioProducaoSAT.Text = "Produção"
        Me.rdioProducaoSAT.UseVisualStyleBackColor = True
        '
        'rtxtRetornoGeral
        '
        Me.rtxtRetornoGeral.AcceptsTab = True
        Me.rtxtRetornoGeral.BackColor = System.Drawing.Color.Black
        Me.rtxtRetornoGeral.ForeColor = System.Drawing.Color.Yellow
        Me.rtxtRetornoGeral.Location = New System.Drawing.Point(9, 437)
        Me.rtxtRetornoGeral.Name = "rtxtRetornoGeral"
        Me.rtxtRetornoGeral.Size = New System.Drawing.Size(599, 124)
        Me.rtxtRetornoGeral.TabIndex = 2
        Me.rtxtRetornoGeral.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdExtrairLogs)
        Me.GroupBox1.Controls.Add(Me.cmdExportarLogs)
        Me.GroupBox1.Controls.Add(Me.txtNumSessao)
        Me.GroupBox1.Controls.Add(Me.cmdConsultarSessao)
        Me.GroupBox1.Controls.Add(Me.cmdStatusOperacional)
        Me.GroupBox1.Controls.Add(Me.cmdStatusSat)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(9, 261)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(599, 170)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Status"
        '
        'cmdExtrairLogs
        '
        Me.cmdExtrairLogs.ForeColor = System.Drawing.Color.Black
        Me.cmdExtrairLogs.Location = New System.Drawing.Point(458, 33)
        Me.cmdExtrairLogs.Name = "cmdExtrairLogs"
        Me.cmdExtrairLogs.Size = New System.Drawing.Size(112, 37)
        Me.cmdExtrairLogs.TabIndex = 6
        Me.cmdExtrairLogs.Text = "Extrair Logs"
        Me.cmdExtrairLogs.UseVisualStyleBackColor = True
        '
        'cmdExportarLogs
        '
        Me.cmdExportarLogs.ForeColor = System.Drawing.Color.Black
        Me.cmdExportarLogs.Location = New System.Drawing.Point(458, 108)
        Me.cmdExportarLogs.Name = "cmdExportarLogs"
        Me.cmdExportarLogs.Size = New System.Drawing.Size(112, 37)
        Me.cmdExportarLogs.TabIndex = 4
        Me.cmdExportarLogs.Text = "Exportar Logs"
        Me.cmdExportarLogs.UseVisualStyleBackColor = True
        '
        'txtNumSessao
        '
        Me.txtNumSessao.ForeColor = System.Drawing.Color.Black
        Me.txtNumSessao.Location = New System.Drawing.Point(244, 74)
        Me.txtNumSessao.Name = "txtNumSessao"
        Me.txtNumSessao.Size = New System.Drawing.Size(111, 20)
        Me.txtNumSessao.TabIndex = 3
        '
        'cmdConsultarSessao
        '
        Me.cmdConsultarSessao.ForeColor = System.Drawing.Color.Black
        Me.cmdConsultarSessao.Location = New System.Drawing.Point(244, 33)
        Me.cmdConsultarSessao.Name = "cmdConsultarSessao"
        Me.cmdConsultarSessao.Size = New System.Drawing.Size(112, 37)
        Me.cmdConsultarSessao.TabIndex = 2
        Me.cmdConsultarSessao.Text = "Consultar Sessão"
        Me.cmdConsultarSessao.UseVisualStyleBackColor = True
        '
        'cmdStatusOperacional
        '
        Me.cmdStatusOperacional.ForeColor = System.Drawing.Color.Black
        Me.cmdStatusOperacional.Location = New System.Drawing.Point(30, 108)
        Me.cmdStatusOperacional.Name = "cmdStatusOperacional"
        Me.cmdStatusOperacional.Size = New System.Drawing.Size(112, 37)
        Me.cmdStatusOperacional.TabIndex = 1
        Me.cmdStatusOperacional.Text = "Status Operação"
        Me.cmdStatusOperacional.UseVisualStyleBackColor = True
        '
        'cmdStatusSat
        '
        Me.cmdStatusSat.ForeColor = System.Drawing.Color.Black
        Me.cmdStatusSat.Location = New System.Drawing.Point(30, 33)
        Me.cmdStatusSat.Name = "cmdStatusSat"
        Me.cmdStatusSat.Size = New System.Drawing.Size(112, 37)
        Me.cmdStatusSat.TabIndex = 0
        Me.cmdStatusSat.Text = "Status"
        Me.cmdStatusSat.UseVisualStyleBackColor = True
        '
        'gbBloquearDesbloquear
        '
        Me.gbBloquearDesbloquear.Controls.Add(Me.cmdDesbloquear)
        Me.gbBloquearDesbloquear.Controls.Add(Me.cmdBloquear)
        Me.gbBloquearDesbloquear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbBloquearDesbloquear.ForeColor = System.Drawing.Color.White
        Me.gbBloquearDesbloquear.Location = New System.Drawing.Point(9, 10)
        Me.gbBloquearDesbloquear.Name = "gbBloquearDesbloquear"
        Me.gbBloquearDesbloquear.Size = New System.Drawing.Size(599, 141)
        Me.gbBloquearDesbloquear.TabIndex = 0
        Me.gbBloquearDesbloquear.TabStop = False
        Me.gbBloquearDesbloquear.Text = "Bloquear e Desbloquer SAT"
        '
        'cmdDesbloquear
        '
        Me.cmdDesbloquear.ForeColor = System.Drawing.Color.Black
        Me.cmdDesbloquear.Location = New System.Drawing.Point(355, 52)
        Me.cmdDesbloquear.Name = "cmdDesbloquear"
        Me.cmdDesbloquear.Size = New System.Drawing.Size(146, 43)
        Me.cmdDesbloquear.TabIndex = 6
        Me.cmdDesbloquear.Text = "Desbloquear"
        Me.cmdDesbloquear.UseVisualStyleBackColor = True
        '
        'cmdBloquear
        '
        Me.cmdBloquear.ForeColor = System.Drawing.Color.Black
        Me.cmdBloquear.Location = New System.Drawing.Point(108, 52)
        Me.cmdBloquear.Name = "cmdBloquear"
        Me.cmdBloquear.Size = New System.Drawing.Size(146, 43)
        Me.cmdBloquear.TabIndex = 5
        Me.cmdBloquear.Text = "Bloquear"
        Me.cmdBloquear.UseVisualStyleBackColor = True
        '
        'tbAtivarSAT
        '
        Me.tbAtivarSAT.BackColor = System.Drawing.Color.DimGray
        Me.tbAtivarSAT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tbAtivarSAT.Controls.Add(Me.rtxtRetornoAtivacao)
        Me.tbAtivarSAT.Controls.Add(Me.GroupBox2)
        Me.tbAtivarSAT.ForeColor = System.Drawing.Color.Black
        Me.tbAtivarSAT.Location = New System.Drawing.Point(4, 22)
        Me.tbAtivarSAT.Name = "tbAtivarSAT"
        Me.tbAtivarSAT.Padding = New System.Windows.Forms.Padding(3)
        Me.tbAtivarSAT.Size = New System.Drawing.Size(635, 575)
        Me.tbAtivarSAT.TabIndex = 1
        Me.tbAtivarSAT.Text = "Ativar SAT"
        '
        'rtxtRetornoAtivacao
        '
        Me.rtxtRetornoAtivacao.BackColor = System.Drawing.Color.Black
        Me.rtxtRetornoAtivacao.ForeColor = System.Drawing.Color.Yellow
        Me.rtxtRetornoAtivacao.Location = New System.Drawing.Point(11, 415)
        Me.rtxtRetornoAtivacao.Name = "rtxtRetornoAtivacao"
        Me.rtxtRetornoAtivacao.Size = New System.Drawing.Size(600, 147)
        Me.rtxtRetornoAtivacao.TabIndex = 1
        Me.rtxtRetornoAtivacao.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.txtCNPJAtivacao)
        Me.GroupBox2.Controls.Add(Me.txtCodAtivacao)
        Me.GroupBox2.Controls.Add(Me.cboxUF)
        Me.GroupBox2.Controls.Add(Me.cboxTipoCerti)
        Me.GroupBox2.Controls.Add(Me.cmdAtivarSAT)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.White
        Me.GroupBox2.Location = New System.Drawing.Point(11, 50)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(600, 308)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ativando SAT-CFe"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(221, 187)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(46, 13)
        Me.Label19.TabIndex = 8
        Me.Label19.Text = "Estado"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(221, 134)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(108, 13)
        Me.Label18.TabIndex = 7
        Me.Label18.Text = "Certificado Digital"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(167, 82)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(143, 13)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "Senha SAT de Ativação"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(168, 29)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 13)
        Me.Label16.TabIndex = 5
        Me.Label16.Text = "CNPJ Contribuinte"
        '
        'txtCNPJAtivacao
        '
        Me.txtCNPJAtivacao.Location = New System.Drawing.Point(170, 45)
        Me.txtCNPJAtivacao.Name = "txtCNPJAtivacao"
        Me.txtCNPJAtivacao.Size = New System.Drawing.Size(263, 20)
        Me.txtCNPJAtivacao.TabIndex = 4
        '
        'txtCodAtivacao
        '
        Me.txtCodAtivacao.Location = New System.Drawing.Point(170, 97)
        Me.txtCodAtivacao.Name = "txtCodAtivacao"
        Me.txtCodAtivacao.Size = New System.Drawing.Size(262, 20)
        Me.txtCodAtivacao.TabIndex = 3
        '
        'cboxUF
        '
        Me.cboxUF.FormattingEnabled = True
        Me.cboxUF.Location = New System.Drawing.Point(224, 202)
        Me.cboxUF.Name = "cboxUF"
        Me.cboxUF.Size = New System.Drawing.Size(155, 21)
        Me.cboxUF.TabIndex = 2
        '
        'cboxTipoCerti
        '
        Me.cboxTipoCerti.FormattingEnabled = True
        Me.cboxTipoCerti.Location = New System.Drawing.Point(224, 149)
        Me.cboxTipoCerti.Name = "cboxTipoCerti"
        Me.cboxTipoCerti.Size = New System.Drawing.Size(155, 21)
        Me.cboxTipoCerti.TabIndex = 1
        '
        'cmdAtivarSAT
        '
        Me.cmdAtivarSAT.ForeColor = System.Drawing.Color.Black
        Me.cmdAtivarSAT.Location = New System.Drawing.Point(224, 243)
        Me.cmdAtivarSAT.Name = "cmdAtivarSAT"
        Me.cmdAtivarSAT.Size = New System.Drawing.Size(155, 35)
        Me.cmdAtivarSAT.TabIndex = 0
        Me.cmdAtivarSAT.Text = "Ativar SAT"
        Me.cmdAtivarSAT.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.DimGray
        Me.TabPage3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage3.Controls.Add(Me.rtxtRetornoAssinatura)
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.ForeColor = System.Drawing.Color.Black
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(635, 575)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Associar Assinatura Digital"
        '
        'rtxtRetornoAssinatura
        '
        Me.rtxtRetornoAssinatura.BackColor = System.Drawing.Color.Black
        Me.rtxtRetornoAssinatura.ForeColor = System.Drawing.Color.Yellow
        Me.rtxtRetornoAssinatura.Location = New System.Drawing.Point(6, 423)
        Me.rtxtRetornoAssinatura.Name = "rtxtRetornoAssinatura"
        Me.rtxtRetornoAssinatura.Size = New System.Drawing.Size(606, 139)
        Me.rtxtRetornoAssinatura.TabIndex = 2
        Me.rtxtRetornoAssinatura.Text = ""
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.labelTotalChars)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.cmdEnviarAssinatura)
        Me.GroupBox3.Controls.Add(Me.rtxtChaveGerada)
        Me.GroupBox3.Controls.Add(Me.cmdGeraAssinatura)
        Me.GroupBox3.Controls.Add(Me.txtCNPJSoftwareHouse)
        Me.GroupBox3.Controls.Add(Me.txtCNPJEmpresa)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(606, 411)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Associar Assinatura"
        '
        'labelTotalChars
        '
        Me.labelTotalChars.AutoSize = True
        Me.labelTotalChars.Location = New System.Drawing.Point(353, 317)
        Me.labelTotalChars.Name = "labelTotalChars"
        Me.labelTotalChars.Size = New System.Drawing.Size(14, 13)
        Me.labelTotalChars.TabIndex = 3
        Me.labelTotalChars.Text = "0"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(393, 317)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(46, 13)
        Me.Label23.TabIndex = 7
        Me.Label23.Text = " /  344"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(161, 133)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(88, 13)
        Me.Label22.TabIndex = 6
        Me.Label22.Text = "Chave Gerada"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(161, 83)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(132, 13)
        Me.Label21.TabIndex = 5
        Me.Label21.Text = "CNPJ Software House"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(161, 31)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(110, 13)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "CNPJ Contribuinte"
        '
        'cmdEnviarAssinatura
        '
        Me.cmdEnviarAssinatura.ForeColor = System.Drawing.Color.Black
        Me.cmdEnviarAssinatura.Location = New System.Drawing.Point(319, 345)
        Me.cmdEnviarAssinatura.Name = "cmdEnviarAssinatura"
        Me.cmdEnviarAssinatura.Size = New System.Drawing.Size(152, 39)
        Me.cmdEnviarAssinatura.TabIndex = 3
        Me.cmdEnviarAssinatura.Text = "Enviar Assinatura"
        Me.cmdEnviarAssinatura.UseVisualStyleBackColor = True
        '
        'rtxtChaveGerada
        '
        Me.rtxtChaveGerada.Location = New System.Drawing.Point(161, 149)
        Me.rtxtChaveGerada.Name = "rtxtChaveGerada"
        Me.rtxtChaveGerada.Size = New System.Drawing.Size(278, 165)
        Me.rtxtChaveGerada.TabIndex = 2
        Me.rtxtChaveGerada.Text = ""
        '
        'cmdGeraAssinatura
        '
        Me.cmdGeraAssinatura.ForeColor = System.Drawing.Color.Black
        Me.cmdGeraAssinatura.Location = New System.Drawing.Point(139, 345)
        Me.cmdGeraAssinatura.Name = "cmdGeraAssinatura"
        Me.cmdGeraAssinatura.Size = New System.Drawing.Size(152, 39)
        Me.cmdGeraAssinatura.TabIndex = 1
        Me.cmdGeraAssinatura.Text = "Gera Assinatura "
        Me.cmdGeraAssinatura.UseVisualStyleBackColor = True
        '
        'txtCNPJSoftwareHouse
        '
        Me.txtCNPJSoftwareHouse.Location = New System.Drawing.Point(161, 99)
        Me.txtCNPJSoftwareHouse.Name = "txtCNPJSoftwareHouse"
        Me.txtCNPJSoftwareHouse.Size = New System.Drawing.Size(278, 20)
        Me.txtCNPJSoftwareHouse.TabIndex = 0
        '
        'txtCNPJEmpresa
        '
        Me.txtCNPJEmpresa.Location = New System.Drawing.Point(161, 50)
        Me.txtCNPJEmpresa.Name = "txtCNPJEmpresa"
        Me.txtCNPJEmpresa.Size = New System.Drawing.Size(278, 20)
        Me.txtCNPJEmpresa.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.DimGray
        Me.TabPage4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage4.Controls.Add(Me.rtxtRetornoFimAFim)
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.ForeColor = System.Drawing.Color.Black
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(635, 575)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Teste FimAFim"
        '
        'rtxtRetornoFimAFim
        '
        Me.rtxtRetornoFimAFim.BackColor = System.Drawing.Color.Black
        Me.rtxtRetornoFimAFim.ForeColor = System.Drawing.Color.Yellow
        Me.rtxtRetornoFimAFim.Location = New System.Drawing.Point(8, 467)
        Me.rtxtRetornoFimAFim.Name = "rtxtRetornoFimAFim"
        Me.rtxtRetornoFimAFim.Size = New System.Drawing.Size(609, 102)
        Me.rtxtRetornoFimAFim.TabIndex = 2
        Me.rtxtRetornoFimAFim.Text = ""
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.wbFimAFim)
        Me.GroupBox4.Controls.Add(Me.cmdTesteFimAFim)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.White
        Me.GroupBox4.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(607, 455)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Fim A Fim"
        '
        'wbFimAFim
        '
        Me.wbFimAFim.Location = New System.Drawing.Point(7, 57)
        Me.wbFimAFim.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbFimAFim.Name = "wbFimAFim"
        Me.wbFimAFim.Size = New System.Drawing.Size(594, 390)
        Me.wbFimAFim.TabIndex = 1
        '
        'cmdTesteFimAFim
        '
        Me.cmdTesteFimAFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTesteFimAFim.ForeColor = System.Drawing.Color.Black
        Me.cmdTesteFimAFim.Location = New System.Drawing.Point(231, 15)
        Me.cmdTesteFimAFim.Name = "cmdTesteFimAFim"
        Me.cmdTesteFimAFim.Size = New System.Drawing.Size(144, 32)
        Me.cmdTesteFimAFim.TabIndex = 0
        Me.cmdTesteFimAFim.Text = "Enviar Teste"
        Me.cmdTesteFimAFim.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.DimGray
        Me.TabPage5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage5.Controls.Add(Me.rtxtRetornoCertificadoICP)
        Me.TabPage5.Controls.Add(Me.GroupBox5)
        Me.TabPage5.ForeColor = System.Drawing.Color.Black
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(635, 575)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Comunicar Certificado ICP"
        '
        'rtxtRetornoCertificadoICP
        '
        Me.rtxtRetornoCertificadoICP.BackColor = System.Drawing.Color.Black
        Me.rtxtRetornoCertificadoICP.ForeColor = System.Drawing.Color.Yellow
        Me.rtxtRetornoCertificadoICP.Location = New System.Drawing.Point(12, 442)
        Me.rtxtRetornoCertificadoICP.Name = "rtxtRetornoCertificadoICP"
        Me.rtxtRetornoCertificadoICP.Size = New System.Drawing.Size(600, 121)
        Me.rtxtRetornoCertificadoICP.TabIndex = 2
        Me.rtxtRetornoCertificadoICP.Text = ""
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label24)
        Me.GroupBox5.Controls.Add(Me.cmdComunicarCertICP)
        Me.GroupBox5.Controls.Add(Me.rtxtCertificadoICP)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.White
        Me.GroupBox5.Location = New System.Drawing.Point(12, 25)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(600, 383)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Comunicar Certificado ICP-Brasil"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(101, 59)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(177, 13)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Informar Certificado ICP-Brasil"
        '
        'cmdComunicarCertICP
        '
        Me.cmdComunicarCertICP.ForeColor = System.Drawing.Color.Black
        Me.cmdComunicarCertICP.Location = New System.Drawing.Point(222, 295)
        Me.cmdComunicarCertICP.Name = "cmdComunicarCertICP"
        Me.cmdComunicarCertICP.Size = New System.Drawing.Size(143, 33)
        Me.cmdComunicarCertICP.TabIndex = 1
        Me.cmdComunicarCertICP.Text = "Enviar Certificado"
        Me.cmdComunicarCertICP.UseVisualStyleBackColor = True
        '
        'rtxtCertificadoICP
        '
        Me.rtxtCertificadoICP.Location = New System.Drawing.Point(104, 75)
        Me.rtxtCertificadoICP.Name = "rtxtCertificadoICP"
        Me.rtxtCertificadoICP.Size = New System.Drawing.Size(379, 170)
        Me.rtxtCertificadoICP.TabIndex = 0
        Me.rtxtCertificadoICP.Text = ""
        '
        'tabConfigRede
        '
        Me.tabConfigRede.BackColor = System.Drawing.Color.DimGray
        Me.tabConfigRede.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tabConfigRede.Controls.Add(Me.rtxtRetornoREDE)
        Me.tabConfigRede.Controls.Add(Me.WebBrowser2)
        Me.tabConfigRede.Controls.Add(Me.GroupBox6)
        Me.tabConfigRede.Controls.Add(Me.GroupBox7)
        Me.tabConfigRede.Controls.Add(Me.rdbIPManual)
        Me.tabConfigRede.Controls.Add(Me.checkboxRedeSemFio)
        Me.tabConfigRede.Controls.Add(Me.gpIPManual)
        Me.tabConfigRede.Controls.Add(Me.rdbIPAutomatico)
        Me.tabConfigRede.Controls.Add(Me.gpIPAutomatico)
        Me.tabConfigRede.Controls.Add(Me.gpRedeSemFio)
        Me.tabConfigRede.ForeColor = System.Drawing.Color.Black
        Me.tabConfigRede.Location = New System.Drawing.Point(4, 22)
        Me.tabConfigRede.Name = "tabConfigRede"
        Me.tabConfigRede.Padding = New System.Windows.Forms.Padding(3)
        Me.tabConfigRede.Size = New System.Drawing.Size(635, 575)
        Me.tabConfigRede.TabIndex = 5
        Me.tabConfigRede.Text = "REDE"
        '
        'rtxtRetornoREDE
        '
        Me.rtxtRetornoREDE.BackColor = System.Drawing.Color.Black
        Me.rtxtRetornoREDE.ForeColor = System.Drawing.Color.Yellow
        Me.rtxtRetornoREDE.Location = New System.Drawing.Point(8, 503)
        Me.rtxtRetornoREDE.Name = "rtxtRetornoREDE"
        Me.rtxtRetornoREDE.Size = New System.Drawing.Size(606, 62)
        Me.rtxtRetornoREDE.TabIndex = 24
        Me.rtxtRetornoREDE.Text = ""
        '
        'WebBrowser2
        '
        Me.WebBrowser2.Location = New System.Drawing.Point(276, 73)
        Me.WebBrowser2.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser2.Name = "WebBrowser2"
        Me.WebBrowser2.Size = New System.Drawing.Size(338, 421)
        Me.WebBrowser2.TabIndex = 23
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.cmdAplicarConfigRede)
        Me.GroupBox6.Controls.Add(Me.cmdGerarXMLRede)
        Me.GroupBox6.ForeColor = System.Drawing.Color.White
        Me.GroupBox6.Location = New System.Drawing.Point(274, 9)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(338, 57)
        Me.GroupBox6.TabIndex = 22
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "SAT-CFe"
        '
        'cmdAplicarConfigRede
        '
        Me.cmdAplicarConfigRede.ForeColor = System.Drawing.Color.Black
        Me.cmdAplicarConfigRede.Location = New System.Drawing.Point(239, 21)
        Me.cmdAplicarConfigRede.Name = "cmdAplicarConfigRede"
        Me.cmdAplicarConfigRede.Size = New System.Drawing.Size(75, 23)
        Me.cmdAplicarConfigRede.TabIndex = 2
        Me.cmdAplicarConfigRede.Text = "Aplicar"
        Me.cmdAplicarConfigRede.UseVisualStyleBackColor = True
        '
        'cmdGerarXMLRede
        '
        Me.cmdGerarXMLRede.ForeColor = System.Drawing.Color.Black
        Me.cmdGerarXMLRede.Location = New System.Drawing.Point(19, 21)
        Me.cmdGerarXMLRede.Name = "cmdGerarXMLRede"
        Me.cmdGerarXMLRede.Size = New System.Drawing.Size(75, 23)
        Me.cmdGerarXMLRede.TabIndex = 1
        Me.cmdGerarXMLRede.Text = "Gerar XML"
        Me.cmdGerarXMLRede.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.Label15)
        Me.GroupBox7.Controls.Add(Me.Label14)
        Me.GroupBox7.Controls.Add(Me.mtxtPortaProxy)
        Me.GroupBox7.Controls.Add(Me.Label12)
        Me.GroupBox7.Controls.Add(Me.mtxtEnderecoIPProxy)
        Me.GroupBox7.Controls.Add(Me.txtSenhaProxy)
        Me.GroupBox7.Controls.Add(Me.Label11)
        Me.GroupBox7.Controls.Add(Me.Label13)
        Me.GroupBox7.Controls.Add(Me.txtUsuarioProxy)
        Me.GroupBox7.Controls.Add(Me.cboxProxySelect)
        Me.GroupBox7.ForeColor = System.Drawing.Color.White
        Me.GroupBox7.Location = New System.Drawing.Point(8, 350)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(256, 144)
        Me.GroupBox7.TabIndex = 21
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Servidor Proxy"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(24, 21)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(33, 13)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "Proxy"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(24, 72)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 13)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "Porta"
        '
        'mtxtPortaProxy
        '
        Me.mtxtPortaProxy.Location = New System.Drawing.Point(134, 65)
        Me.mtxtPortaProxy.Name = "mtxtPortaProxy"
        Me.mtxtPortaProxy.Size = New System.Drawing.Size(100, 20)
        Me.mtxtPortaProxy.TabIndex = 27
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(24, 122)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(38, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Senha"
        '
        'mtxtEnderecoIPProxy
        '
        Me.mtxtEnderecoIPProxy.Location = New System.Drawing.Point(134, 39)
        Me.mtxtEnderecoIPProxy.Mask = "000.000.000.000"
        Me.mtxtEnderecoIPProxy.Name = "mtxtEnderecoIPProxy"
        Me.mtxtEnderecoIPProxy.Size = New System.Drawing.Size(100, 20)
        Me.mtxtEnderecoIPProxy.TabIndex = 24
        Me.mtxtEnderecoIPProxy.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSenhaProxy
        '
        Me.txtSenhaProxy.Location = New System.Drawing.Point(134, 115)
        Me.txtSenhaProxy.Name = "txtSenhaProxy"
        Me.txtSenhaProxy.Size = New System.Drawing.Size(100, 20)
        Me.txtSenhaProxy.TabIndex = 15
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(24, 46)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(81, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Endereço de IP"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(24, 97)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(43, 13)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Usuário"
        '
        'txtUsuarioProxy
        '
        Me.txtUsuarioProxy.Location = New System.Drawing.Point(134, 90)
        Me.txtUsuarioProxy.Name = "txtUsuarioProxy"
        Me.txtUsuarioProxy.Size = New System.Drawing.Size(100, 20)
        Me.txtUsuarioProxy.TabIndex = 13
        '
        'cboxProxySelect
        '
        Me.cboxProxySelect.FormattingEnabled = True
        Me.cboxProxySelect.Location = New System.Drawing.Point(113, 13)
        Me.cboxProxySelect.Name = "cboxProxySelect"
        Me.cboxProxySelect.Size = New System.Drawing.Size(121, 21)
        Me.cboxProxySelect.TabIndex = 0
        '
        'rdbIPManual
        '
        Me.rdbIPManual.AutoSize = True
        Me.rdbIPManual.BackColor = System.Drawing.Color.Transparent
        Me.rdbIPManual.ForeColor = System.Drawing.Color.White
        Me.rdbIPManual.Location = New System.Drawing.Point(12, 215)
        Me.rdbIPManual.Name = "rdbIPManual"
        Me.rdbIPManual.Size = New System.Drawing.Size(72, 17)
        Me.rdbIPManual.TabIndex = 20
        Me.rdbIPManual.TabStop = True
        Me.rdbIPManual.Text = "Usar o IP:"
        Me.rdbIPManual.UseVisualStyleBackColor = False
        '
        'checkboxRedeSemFio
        '
        Me.checkboxRedeSemFio.AutoSize = True
        Me.checkboxRedeSemFio.BackColor = System.Drawing.Color.Transparent
        Me.checkboxRedeSemFio.Location = New System.Drawing.Point(12, 6)
        Me.checkboxRedeSemFio.Name = "checkboxRedeSemFio"
        Me.checkboxRedeSemFio.Size = New System.Drawing.Size(15, 14)
        Me.checkboxRedeSemFio.TabIndex = 17
        Me.checkboxRedeSemFio.UseVisualStyleBackColor = False
        '
        'gpIPManual
        '
        Me.gpIPManual.BackColor = System.Drawing.Color.Transparent
        Me.gpIPManual.Controls.Add(Me.Label10)
        Me.gpIPManual.Controls.Add(Me.Label9)
        Me.gpIPManual.Controls.Add(Me.Label8)
        Me.gpIPManual.Controls.Add(Me.mtxtDNS2)
        Me.gpIPManual.Controls.Add(Me.mtxtDNS1)
        Me.gpIPManual.Controls.Add(Me.mtxtGateway)
        Me.gpIPManual.Controls.Add(Me.mtxtMascaraRede)
        Me.gpIPManual.Controls.Add(Me.Label7)
        Me.gpIPManual.Controls.Add(Me.mtxtEnderecoIP)
        Me.gpIPManual.Controls.Add(Me.Label6)
        Me.gpIPManual.Location = New System.Drawing.Point(7, 216)
        Me.gpIPManual.Name = "gpIPManual"
        Me.gpIPManual.Size = New System.Drawing.Size(257, 133)
        Me.gpIPManual.TabIndex = 18
        Me.gpIPManual.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(24, 109)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 13)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "DNS2"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(24, 86)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "DNS1"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(24, 63)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 13)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Gateway Padrão"
        '
        'mtxtDNS2
        '
        Me.mtxtDNS2.Location = New System.Drawing.Point(134, 106)
        Me.mtxtDNS2.Mask = "000.000.000.000"
        Me.mtxtDNS2.Name = "mtxtDNS2"
        Me.mtxtDNS2.Size = New System.Drawing.Size(100, 20)
        Me.mtxtDNS2.TabIndex = 19
        Me.mtxtDNS2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mtxtDNS1
        '
        Me.mtxtDNS1.Location = New System.Drawing.Point(134, 83)
        Me.mtxtDNS1.Mask = "000.000.000.000"
        Me.mtxtDNS1.Name = "mtxtDNS1"
        Me.mtxtDNS1.Size = New System.Drawing.Size(100, 20)
        Me.mtxtDNS1.TabIndex = 18
        Me.mtxtDNS1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mtxtGateway
        '
        Me.mtxtGateway.Location = New System.Drawing.Point(134, 60)
        Me.mtxtGateway.Mask = "000.000.000.000"
        Me.mtxtGateway.Name = "mtxtGateway"
        Me.mtxtGateway.Size = New System.Drawing.Size(100, 20)
        Me.mtxtGateway.TabIndex = 17
        Me.mtxtGateway.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mtxtMascaraRede
        '
        Me.mtxtMascaraRede.Location = New System.Drawing.Point(134, 37)
        Me.mtxtMascaraRede.Mask = "000.000.000.000"
        Me.mtxtMascaraRede.Name = "mtxtMascaraRede"
        Me.mtxtMascaraRede.Size = New System.Drawing.Size(100, 20)
        Me.mtxtMascaraRede.TabIndex = 16
        Me.mtxtMascaraRede.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(24, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(99, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Mascara Sub-Rede"
        '
        'mtxtEnderecoIP
        '
        Me.mtxtEnderecoIP.Location = New System.Drawing.Point(134, 14)
        Me.mtxtEnderecoIP.Mask = "000.000.000.000"
        Me.mtxtEnderecoIP.Name = "mtxtEnderecoIP"
        Me.mtxtEnderecoIP.Size = New System.Drawing.Size(100, 20)
        Me.mtxtEnderecoIP.TabIndex = 14
        Me.mtxtEnderecoIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(24, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Endereço de IP"
        '
        'rdbIPAutomatico
        '
        Me.rdbIPAutomatico.AutoSize = True
        Me.rdbIPAutomatico.BackColor = System.Drawing.Color.Transparent
        Me.rdbIPAutomatico.ForeColor = System.Drawing.Color.White
        Me.rdbIPAutomatico.Location = New System.Drawing.Point(12, 143)
        Me.rdbIPAutomatico.Name = "rdbIPAutomatico"
        Me.rdbIPAutomatico.Size = New System.Drawing.Size(139, 17)
        Me.rdbIPAutomatico.TabIndex = 19
        Me.rdbIPAutomatico.TabStop = True
        Me.rdbIPAutomatico.Text = "Obter Um IP Automático"
        Me.rdbIPAutomatico.UseVisualStyleBackColor = False
        '
        'gpIPAutomatico
        '
        Me.gpIPAutomatico.BackColor = System.Drawing.Color.Transparent
        Me.gpIPAutomatico.Controls.Add(Me.Label5)
        Me.gpIPAutomatico.Controls.Add(Me.txtSenhaIPAuto)
        Me.gpIPAutomatico.Controls.Add(Me.Label1)
        Me.gpIPAutomatico.Controls.Add(Me.txtUsuarioIPAuto)
        Me.gpIPAutomatico.Location = New System.Drawing.Point(7, 143)
        Me.gpIPAutomatico.Name = "gpIPAutomatico"
        Me.gpIPAutomatico.Size = New System.Drawing.Size(257, 71)
        Me.gpIPAutomatico.TabIndex = 16
        Me.gpIPAutomatico.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(24, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Senha"
        '
        'txtSenhaIPAuto
        '
        Me.txtSenhaIPAuto.Location = New System.Drawing.Point(67, 40)
        Me.txtSenhaIPAuto.Name = "txtSenhaIPAuto"
        Me.txtSenhaIPAuto.Size = New System.Drawing.Size(167, 20)
        Me.txtSenhaIPAuto.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(24, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Usuário"
        '
        'txtUsuarioIPAuto
        '
        Me.txtUsuarioIPAuto.Location = New System.Drawing.Point(67, 16)
        Me.txtUsuarioIPAuto.Name = "txtUsuarioIPAuto"
        Me.txtUsuarioIPAuto.Size = New System.Drawing.Size(167, 20)
        Me.txtUsuarioIPAuto.TabIndex = 9
        '
        'gpRedeSemFio
        '
        Me.gpRedeSemFio.BackColor = System.Drawing.Color.Transparent
        Me.gpRedeSemFio.Controls.Add(Me.Label4)
        Me.gpRedeSemFio.Controls.Add(Me.txtSenhaRedeSemFio)
        Me.gpRedeSemFio.Controls.Add(Me.cboxTipoSegurancaRede)
        Me.gpRedeSemFio.Controls.Add(Me.Label3)
        Me.gpRedeSemFio.Controls.Add(Me.Label2)
        Me.gpRedeSemFio.Controls.Add(Me.txtNomeRedeSemFio)
        Me.gpRedeSemFio.ForeColor = System.Drawing.Color.White
        Me.gpRedeSemFio.Location = New System.Drawing.Point(7, 6)
        Me.gpRedeSemFio.Name = "gpRedeSemFio"
        Me.gpRedeSemFio.Size = New System.Drawing.Size(257, 133)
        Me.gpRedeSemFio.TabIndex = 15
        Me.gpRedeSemFio.TabStop = False
        Me.gpRedeSemFio.Text = "    REDE SEM FIO"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(24, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Senha da Rede Sem Fio"
        '
        'txtSenhaRedeSemFio
        '
        Me.txtSenhaRedeSemFio.Location = New System.Drawing.Point(27, 106)
        Me.txtSenhaRedeSemFio.Name = "txtSenhaRedeSemFio"
        Me.txtSenhaRedeSemFio.Size = New System.Drawing.Size(207, 20)
        Me.txtSenhaRedeSemFio.TabIndex = 6
        '
        'cboxTipoSegurancaRede
        '
        Me.cboxTipoSegurancaRede.FormattingEnabled = True
        Me.cboxTipoSegurancaRede.Location = New System.Drawing.Point(27, 67)
        Me.cboxTipoSegurancaRede.Name = "cboxTipoSegurancaRede"
        Me.cboxTipoSegurancaRede.Size = New System.Drawing.Size(207, 21)
        Me.cboxTipoSegurancaRede.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(24, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Tipo de Segurança Da Rede"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(24, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Nome da Rede Sem Fio"
        '
        'txtNomeRedeSemFio
        '
        Me.txtNomeRedeSemFio.Location = New System.Drawing.Point(27, 29)
        Me.txtNomeRedeSemFio.Name = "txtNomeRedeSemFio"
        Me.txtNomeRedeSemFio.Size = New System.Drawing.Size(207, 20)
        Me.txtNomeRedeSemFio.TabIndex = 2
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.DimGray
        Me.TabPage2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage2.Controls.Add(Me.GroupBox9)
        Me.TabPage2.Controls.Add(Me.rtxtRetornoOutros)
        Me.TabPage2.Controls.Add(Me.GroupBox8)
        Me.TabPage2.ForeColor = System.Drawing.Color.Black
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(635, 575)
        Me.TabPage2.TabIndex = 6
        Me.TabPage2.Text = "Atualizações"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.GroupBox10)
        Me.GroupBox9.Controls.Add(Me.cmdAtualizaFirmware)
        Me.GroupBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox9.ForeColor = System.Drawing.Color.White
        Me.GroupBox9.Location = New System.Drawing.Point(11, 253)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(611, 236)
        Me.GroupBox9.TabIndex = 2
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Atualização Firmware SAT"
        '
        'GroupBox10
        '
        Me.GroupBox10.BackColor = System.Drawing.Color.Black
        Me.GroupBox10.Controls.Add(Me.Label28)
        Me.GroupBox10.Controls.Add(Me.Label29)
        Me.GroupBox10.Location = New System.Drawing.Point(153, 39)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(326, 100)
        Me.GroupBox10.TabIndex = 1
        Me.GroupBox10.TabStop = False
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Black
        Me.Label28.ForeColor = System.Drawing.Color.Yellow
        Me.Label28.Location = New System.Drawing.Point(3, 21)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(319, 63)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "   Este processo pode demorar vários minutos dependendo da velocidade da sua cone" & _
    "xão. Durante este período o Sofware de Ativação permanecerá bloqueado."
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Red
        Me.Label29.Location = New System.Drawing.Point(132, 1)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(65, 13)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "ATENÇÃO"
        '
        'cmdAtualizaFirmware
        '
        Me.cmdAtualizaFirmware.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAtualizaFirmware.ForeColor = System.Drawing.Color.Black
        Me.cmdAtualizaFirmware.Location = New System.Drawing.Point(247, 166)
        Me.cmdAtualizaFirmware.Name = "cmdAtualizaFirmware"
        Me.cmdAtualizaFirmware.Size = New System.Drawing.Size(139, 40)
        Me.cmdAtualizaFirmware.TabIndex = 0
        Me.cmdAtualizaFirmware.Text = "Atualizar"
        Me.cmdAtualizaFirmware.UseVisualStyleBackColor = True
        '
        'rtxtRetornoOutros
        '
        Me.rtxtRetornoOutros.BackColor = System.Drawing.Color.Black
        Me.rtxtRetornoOutros.ForeColor = System.Drawing.Color.Yellow
        Me.rtxtRetornoOutros.Location = New System.Drawing.Point(11, 498)
        Me.rtxtRetornoOutros.Name = "rtxtRetornoOutros"
        Me.rtxtRetornoOutros.Size = New System.Drawing.Size(611, 67)
        Me.rtxtRetornoOutros.TabIndex = 1
        Me.rtxtRetornoOutros.Text = ""
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label27)
        Me.GroupBox8.Controls.Add(Me.Label26)
        Me.GroupBox8.Controls.Add(Me.Label25)
        Me.GroupBox8.Controls.Add(Me.txtConfirmaSenha)
        Me.GroupBox8.Controls.Add(Me.txtNovaSenha)
        Me.GroupBox8.Controls.Add(Me.txtSenhaAtual)
        Me.GroupBox8.Controls.Add(Me.cmdAlterarSenha)
        Me.GroupBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.ForeColor = System.Drawing.Color.White
        Me.GroupBox8.Location = New System.Drawing.Point(11, 18)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(611, 217)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Alterar Senha SAT"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(268, 106)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(96, 13)
        Me.Label27.TabIndex = 4
        Me.Label27.Text = "Confirma Senha"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(278, 62)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(77, 13)
        Me.Label26.TabIndex = 3
        Me.Label26.Text = "Senha Nova"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(278, 18)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(76, 13)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "Senha Atual"
        '
        'txtConfirmaSenha
        '
        Me.txtConfirmaSenha.Location = New System.Drawing.Point(219, 122)
        Me.txtConfirmaSenha.Name = "txtConfirmaSenha"
        Me.txtConfirmaSenha.Size = New System.Drawing.Size(195, 20)
        Me.txtConfirmaSenha.TabIndex = 1
        '
        'txtNovaSenha
        '
        Me.txtNovaSenha.Location = New System.Drawing.Point(219, 78)
        Me.txtNovaSenha.Name = "txtNovaSenha"
        Me.txtNovaSenha.Size = New System.Drawing.Size(195, 20)
        Me.txtNovaSenha.TabIndex = 1
        '
        'txtSenhaAtual
        '
        Me.txtSenhaAtual.Location = New System.Drawing.Point(219, 34)
        Me.txtSenhaAtual.Name = "txtSenhaAtual"
        Me.txtSenhaAtual.Size = New System.Drawing.Size(195, 20)
        Me.txtSenhaAtual.TabIndex = 1
        '
        'cmdAlterarSenha
        '
        Me.cmdAlterarSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAlterarSenha.ForeColor = System.Drawing.Color.Black
        Me.cmdAlterarSenha.Location = New System.Drawing.Point(247, 159)
        Me.cmdAlterarSenha.Name = "cmdAlterarSenha"
        Me.cmdAlterarSenha.Size = New System.Drawing.Size(139, 40)
        Me.cmdAlterarSenha.TabIndex = 0
        Me.cmdAlterarSenha.Text = "Alterar Senha"
        Me.cmdAlterarSenha.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.DimGray
        Me.TabPage6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage6.Controls.Add(Me.GroupBox13)
        Me.TabPage6.Controls.Add(Me.GroupBox11)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(635, 575)
        Me.TabPage6.TabIndex = 7
        Me.TabPage6.Text = "Dados SAT"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.PictureBox1)
        Me.GroupBox11.Controls.Add(Me.Label30)
        Me.GroupBox11.Controls.Add(Me.cmdProcuraLogo)
        Me.GroupBox11.Controls.Add(Me.cmdSalvaLogo)
        Me.GroupBox11.Controls.Add(Me.txtCaminhoLogo)
        Me.GroupBox11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox11.ForeColor = System.Drawing.Color.White
        Me.GroupBox11.Location = New System.Drawing.Point(28, 329)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(579, 234)
        Me.GroupBox11.TabIndex = 0
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Logo Relatório"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Gray
        Me.PictureBox1.Location = New System.Drawing.Point(148, 58)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(283, 143)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(58, 16)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(126, 13)
        Me.Label30.TabIndex = 3
        Me.Label30.Text = "Caminho LogoMarca:"
        '
        'cmdProcuraLogo
        '
        Me.cmdProcuraLogo.ForeColor = System.Drawing.Color.Black
        Me.cmdProcuraLogo.Location = New System.Drawing.Point(61, 202)
        Me.cmdProcuraLogo.Name = "cmdProcuraLogo"
        Me.cmdProcuraLogo.Size = New System.Drawing.Size(75, 23)
        Me.cmdProcuraLogo.TabIndex = 2
        Me.cmdProcuraLogo.Text = "Procurar"
        Me.cmdProcuraLogo.UseVisualStyleBackColor = True
        '
        'cmdSalvaLogo
        '
        Me.cmdSalvaLogo.ForeColor = System.Drawing.Color.Black
        Me.cmdSalvaLogo.Location = New System.Drawing.Point(443, 202)
        Me.cmdSalvaLogo.Name = "cmdSalvaLogo"
        Me.cmdSalvaLogo.Size = New System.Drawing.Size(75, 23)
        Me.cmdSalvaLogo.TabIndex = 1
        Me.cmdSalvaLogo.Text = "Salvar"
        Me.cmdSalvaLogo.UseVisualStyleBackColor = True
        '
        'txtCaminhoLogo
        '
        Me.txtCaminhoLogo.Location = New System.Drawing.Point(61, 32)
        Me.txtCaminhoLogo.Name = "txtCaminhoLogo"
        Me.txtCaminhoLogo.Size = New System.Drawing.Size(457, 20)
        Me.txtCaminhoLogo.TabIndex = 0
        '
        'erroTotalCharsOK
        '
        Me.erroTotalCharsOK.ContainerControl = Me
        Me.erroTotalCharsOK.Icon = CType(resources.GetObject("erroTotalCharsOK.Icon"), System.Drawing.Icon)
        '
        'erroTotalCharsDif
        '
        Me.erroTotalCharsDif.ContainerControl = Me
        '
        'erroSenhaAtual
        '
        Me.erroSenhaAtual.ContainerControl = Me
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.cmdSalvaDadosContribuinte)
        Me.GroupBox13.Controls.Add(Me.txtCNPJContribuinte)
        Me.GroupBox13.Controls.Add(Me.Label35)
        Me.GroupBox13.Controls.Add(Me.rtxtAssinaturaAC)
        Me.GroupBox13.Controls.Add(Me.txtSerialSAT)
        Me.GroupBox13.Controls.Add(Me.txtIMContribuinte)
        Me.GroupBox13.Controls.Add(Me.Label34)
        Me.GroupBox13.Controls.Add(Me.Label33)
        Me.GroupBox13.Controls.Add(Me.label)
        Me.GroupBox13.Controls.Add(Me.txtIECrontribuinte)
        Me.GroupBox13.Controls.Add(Me.Label31)
        Me.GroupBox13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox13.ForeColor = System.Drawing.Color.White
        Me.GroupBox13.Location = New System.Drawing.Point(28, 19)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(579, 238)
        Me.GroupBox13.TabIndex = 1
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Dados Contribuinte"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(50, 30)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(110, 13)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "CNPJ Contribuinte"
        '
        'txtIECrontribuinte
        '
        Me.txtIECrontribuinte.Location = New System.Drawing.Point(215, 46)
        Me.txtIECrontribuinte.Name = "txtIECrontribuinte"
        Me.txtIECrontribuinte.Size = New System.Drawing.Size(154, 20)
        Me.txtIECrontribuinte.TabIndex = 2
        '
        'label
        '
        Me.label.AutoSize = True
        Me.label.Location = New System.Drawing.Point(236, 30)
        Me.label.Name = "label"
        Me.label.Size = New System.Drawing.Size(112, 13)
        Me.label.TabIndex = 3
        Me.label.Text = "Inscrição Estadual"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(72, 70)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(67, 13)
        Me.Label33.TabIndex = 4
        Me.Label33.Text = "Serial SAT"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(421, 29)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(117, 13)
        Me.Label34.TabIndex = 5
        Me.Label34.Text = "Inscrição Municipal"
        '
        'txtIMContribuinte
        '
        Me.txtIMContribuinte.Location = New System.Drawing.Point(402, 46)
        Me.txtIMContribuinte.Name = "txtIMContribuinte"
        Me.txtIMContribuinte.Size = New System.Drawing.Size(154, 20)
        Me.txtIMContribuinte.TabIndex = 6
        '
        'txtSerialSAT
        '
        Me.txtSerialSAT.Location = New System.Drawing.Point(28, 86)
        Me.txtSerialSAT.Name = "txtSerialSAT"
        Me.txtSerialSAT.Size = New System.Drawing.Size(154, 20)
        Me.txtSerialSAT.TabIndex = 7
        '
        'rtxtAssinaturaAC
        '
        Me.rtxtAssinaturaAC.Location = New System.Drawing.Point(28, 109)
        Me.rtxtAssinaturaAC.MaxLength = 345
        Me.rtxtAssinaturaAC.Name = "rtxtAssinaturaAC"
        Me.rtxtAssinaturaAC.Size = New System.Drawing.Size(528, 84)
        Me.rtxtAssinaturaAC.TabIndex = 8
        Me.rtxtAssinaturaAC.Text = ""
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(249, 93)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(86, 13)
        Me.Label35.TabIndex = 9
        Me.Label35.Text = "Assinatura AC"
        '
        'txtCNPJContribuinte
        '
        Me.txtCNPJContribuinte.Location = New System.Drawing.Point(28, 46)
        Me.txtCNPJContribuinte.Mask = "00,000,000/0000-00"
        Me.txtCNPJContribuinte.Name = "txtCNPJContribuinte"
        Me.txtCNPJContribuinte.Size = New System.Drawing.Size(154, 20)
        Me.txtCNPJContribuinte.TabIndex = 10
        '
        'cmdSalvaDadosContribuinte
        '
        Me.cmdSalvaDadosContribuinte.ForeColor = System.Drawing.Color.Black
        Me.cmdSalvaDadosContribuinte.Location = New System.Drawing.Point(481, 203)
        Me.cmdSalvaDadosContribuinte.Name = "cmdSalvaDadosContribuinte"
        Me.cmdSalvaDadosContribuinte.Size = New System.Drawing.Size(75, 23)
        Me.cmdSalvaDadosContribuinte.TabIndex = 11
        Me.cmdSalvaDadosContribuinte.Text = "Salvar"
        Me.cmdSalvaDadosContribuinte.UseVisualStyleBackColor = True
        '
        'frmConfigSAT
        '
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(634, 595)
        Me.Controls.Add(Me.tabcontrolConfigSAT)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfigSAT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações SAT-CFe"
        Me.tabcontrolConfigSAT.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbBloquearDesbloquear.ResumeLayout(False)
        Me.tbAtivarSAT.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.tabConfigRede.ResumeLayout(False)
        Me.tabConfigRede.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.gpIPManual.ResumeLayout(False)
        Me.gpIPManual.PerformLayout()
        Me.gpIPAutomatico.ResumeLayout(False)
        Me.gpIPAutomatico.PerformLayout()
        Me.gpRedeSemFio.ResumeLayout(False)
        Me.gpRedeSemFio.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.erroTotalCharsOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.erroTotalCharsDif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.erroSenhaAtual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
