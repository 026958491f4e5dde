Partial Class FrmConfiguraçãoINI
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmConfiguraçãoINI))
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.AbaImpostos = New System.Windows.Forms.TabControl()
        Me.Impostos = New System.Windows.Forms.TabPage()
        Me.CheckCalcularFreteIBSCBS = New System.Windows.Forms.CheckBox()
        Me.CheckReforma = New System.Windows.Forms.CheckBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtCartãoMastercard = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtCartãoVisa = New System.Windows.Forms.TextBox()
        Me.CheckCalcularPartilhaEstado = New System.Windows.Forms.CheckBox()
        Me.CheckMoedas = New System.Windows.Forms.CheckBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtCasaDecimal = New System.Windows.Forms.TextBox()
        Me.CheckConsFinal = New System.Windows.Forms.CheckBox()
        Me.CheckMostrarDiferencaBaseIcms = New System.Windows.Forms.CheckBox()
        Me.CheckExtrairIcmsPisCofins = New System.Windows.Forms.CheckBox()
        Me.CheckGerarGNRETodos = New System.Windows.Forms.CheckBox()
        Me.CheckResponsávelTécnico = New System.Windows.Forms.CheckBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtCfop2PJ = New System.Windows.Forms.TextBox()
        Me.txtCfop2PF = New System.Windows.Forms.TextBox()
        Me.CheckCobrarICMSSTParcela1 = New System.Windows.Forms.CheckBox()
        Me.TextNaturezaSitTributária = New System.Windows.Forms.TextBox()
        Me.CheckBoxAvisarEstadoSitTributária = New System.Windows.Forms.CheckBox()
        Me.CheckFretePisCofins = New System.Windows.Forms.CheckBox()
        Me.CheckIgnorarIPIXML = New System.Windows.Forms.CheckBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TextAliqCofins = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TextAliqPis = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtCSTCofins = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtCstPis = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtBaseIcmsReduzida = New System.Windows.Forms.TextBox()
        Me.CheckSimples = New System.Windows.Forms.CheckBox()
        Me.CheckCalcularICMSST = New System.Windows.Forms.CheckBox()
        Me.CheckZerarCest = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtPermiteAprovICMS = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtMsgICMSST = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtMsgICMSReduzido = New System.Windows.Forms.TextBox()
        Me.CheckCobrarIPINoFrete = New System.Windows.Forms.CheckBox()
        Me.chkCobrarICMSNoFrete = New System.Windows.Forms.CheckBox()
        Me.chkCalcularDifal = New System.Windows.Forms.CheckBox()
        Me.Diversos = New System.Windows.Forms.TabPage()
        Me.chkMatériaPrima = New System.Windows.Forms.CheckBox()
        Me.CheckKitBaixarEstoque = New System.Windows.Forms.CheckBox()
        Me.CheckSeuPedido = New System.Windows.Forms.CheckBox()
        Me.CheckGerarBoletoAutorizado = New System.Windows.Forms.CheckBox()
        Me.CheckEnviarBoletoManual = New System.Windows.Forms.CheckBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.ComboCondiçãoPagto = New System.Windows.Forms.ComboBox()
        Me.CheckVerificarEndEntrega = New System.Windows.Forms.CheckBox()
        Me.CheckExibirTotalNotas = New System.Windows.Forms.CheckBox()
        Me.CheckOffLine = New System.Windows.Forms.CheckBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TxtSérieNfe = New System.Windows.Forms.TextBox()
        Me.CheckDescriçãoDoProduto = New System.Windows.Forms.CheckBox()
        Me.CheckListarRecebimentosFatura = New System.Windows.Forms.CheckBox()
        Me.CheckBloquearFrete = New System.Windows.Forms.CheckBox()
        Me.CheckVerificarBoletoCliente = New System.Windows.Forms.CheckBox()
        Me.CheckHorasaida = New System.Windows.Forms.CheckBox()
        Me.CheckImprimirObsDoPedido = New System.Windows.Forms.CheckBox()
        Me.CheckImprimirBoletos = New System.Windows.Forms.CheckBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtSenhaCancelar = New System.Windows.Forms.TextBox()
        Me.CheckBoxMultiusuário = New System.Windows.Forms.CheckBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtUltimoNFCe = New System.Windows.Forms.TextBox()
        Me.CheckBoxSeqItensAuto = New System.Windows.Forms.CheckBox()
        Me.CheckBloquearPedidoNFe = New System.Windows.Forms.CheckBox()
        Me.CheckBloquear = New System.Windows.Forms.CheckBox()
        Me.CheckImprimirObsProduto = New System.Windows.Forms.CheckBox()
        Me.CheckVerificarVolumes = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtÚltimaNota = New System.Windows.Forms.TextBox()
        Me.CheckCopiarXML = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ComboFormaPagto = New System.Windows.Forms.ComboBox()
        Me.CheckVisualizarBoletos = New System.Windows.Forms.CheckBox()
        Me.CheckGerarFinanceiroPedidoInterno = New System.Windows.Forms.CheckBox()
        Me.CheckBoletoNumOrigemPedido = New System.Windows.Forms.CheckBox()
        Me.chkEnviarBoletos = New System.Windows.Forms.CheckBox()
        Me.chkCriarBoletos = New System.Windows.Forms.CheckBox()
        Me.ChkVerificarKit = New System.Windows.Forms.CheckBox()
        Me.ChkGerarFinanceiro = New System.Windows.Forms.CheckBox()
        Me.ChkVerificarPeso = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ComboFrete = New System.Windows.Forms.ComboBox()
        Me.CheckCopiarXMLAutorizado = New System.Windows.Forms.CheckBox()
        Me.CheckImprimirReferência = New System.Windows.Forms.CheckBox()
        Me.CheckImprimirVendedor = New System.Windows.Forms.CheckBox()
        Me.CheckImprimirFatura = New System.Windows.Forms.CheckBox()
        Me.CheckImprimirQte = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtMarca = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtEmbalagemPadrão = New System.Windows.Forms.TextBox()
        Me.ChkHorarioVerao = New System.Windows.Forms.CheckBox()
        Me.ChkDataSaida = New System.Windows.Forms.CheckBox()
        Me.chkEstoqueZero = New System.Windows.Forms.CheckBox()
        Me.ChkEnviarXML = New System.Windows.Forms.CheckBox()
        Me.Monitor = New System.Windows.Forms.TabPage()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.ComboIndicadorPresença = New System.Windows.Forms.ComboBox()
        Me.CheckNFeDireto = New System.Windows.Forms.CheckBox()
        Me.CheckFecharAcbr = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtPastaWebNfe = New System.Windows.Forms.TextBox()
        Me.CheckContingência = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtVersão = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtLayout = New System.Windows.Forms.TextBox()
        Me.checkHomologação = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtPathACBR = New System.Windows.Forms.TextBox()
        Me.Danfe = New System.Windows.Forms.TabPage()
        Me.CheckCopiarPDFSistema = New System.Windows.Forms.CheckBox()
        Me.CheckImprimirTelefoneObs = New System.Windows.Forms.CheckBox()
        Me.CheckImprimirVencimentos = New System.Windows.Forms.CheckBox()
        Me.CheckImprimirFormaPagto = New System.Windows.Forms.CheckBox()
        Me.CheckImprimirDuplicatasOBS = New System.Windows.Forms.CheckBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TextCaminhoPDF = New System.Windows.Forms.TextBox()
        Me.CheckImprimirLogo = New System.Windows.Forms.CheckBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TextImpressoraNFC = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TextPastaLogo = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TextCaminhoPDFEvento = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TextPastaXMLEvento = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtPastaXML = New System.Windows.Forms.TextBox()
        Me.ChkImprimirEndEntrega = New System.Windows.Forms.CheckBox()
        Me.ChkImprimirCodBarras = New System.Windows.Forms.CheckBox()
        Me.ChkImprimirBarrasNoProduto = New System.Windows.Forms.CheckBox()
        Me.Impressão = New System.Windows.Forms.TabPage()
        Me.TxtMensagemFixa = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.CheckAtrasarHorariosaida = New System.Windows.Forms.CheckBox()
        Me.CheckCodBarrasDescrição = New System.Windows.Forms.CheckBox()
        Me.CheckImprimirComplementoProduto = New System.Windows.Forms.CheckBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.ComboCupomVias = New System.Windows.Forms.ComboBox()
        Me.ComboImpressoraCupom = New System.Windows.Forms.ComboBox()
        Me.CheckImprimirSimplificado = New System.Windows.Forms.CheckBox()
        Me.txtALturaPagina = New System.Windows.Forms.TextBox()
        Me.txtLarguraPagina = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.CheckImprimirCelular = New System.Windows.Forms.CheckBox()
        Me.CheckImprimirDanfe = New System.Windows.Forms.CheckBox()
        Me.Check = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ComboDanfeVias = New System.Windows.Forms.ComboBox()
        Me.ComboImpressoraDanfe = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtImpressoraEtiqueta = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Certificado = New System.Windows.Forms.TabPage()
        Me.TxtNumCertificado = New System.Windows.Forms.TextBox()
        Me.CheckCertificadoEmpresa = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtIdCSC = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtCSC = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.rTextCertDigital = New System.Windows.Forms.TextBox()
        Me.email = New System.Windows.Forms.TabPage()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtCNPJAutorizado = New System.Windows.Forms.TextBox()
        Me.CheckAutenticar = New System.Windows.Forms.CheckBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.CheckEmailHtml = New System.Windows.Forms.CheckBox()
        Me.txtemail = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtCópia = New System.Windows.Forms.TextBox()
        Me.TxtTimeOut = New System.Windows.Forms.TextBox()
        Me.TxtPorta = New System.Windows.Forms.TextBox()
        Me.TxtSMTP = New System.Windows.Forms.TextBox()
        Me.TxtSenha = New System.Windows.Forms.TextBox()
        Me.TxtUsuario = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CheckSSL = New System.Windows.Forms.CheckBox()
        Me.AbaImpostos.SuspendLayout()
        Me.Impostos.SuspendLayout()
        Me.Diversos.SuspendLayout()
        Me.Monitor.SuspendLayout()
        Me.Danfe.SuspendLayout()
        Me.Impressão.SuspendLayout()
        Me.Certificado.SuspendLayout()
        Me.email.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(386, 542)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 57)
        Me.Button2.TabIndex = 2
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(12, 542)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 57)
        Me.Button1.TabIndex = 1
        Me.Button1.UseVisualStyleBackColor = True
        '
        'AbaImpostos
        '
        Me.AbaImpostos.Controls.Add(Me.Impostos)
        Me.AbaImpostos.Controls.Add(Me.Diversos)
        Me.AbaImpostos.Controls.Add(Me.Monitor)
        Me.AbaImpostos.Controls.Add(Me.Danfe)
        Me.AbaImpostos.Controls.Add(Me.Impressão)
        Me.AbaImpostos.Controls.Add(Me.Certificado)
        Me.AbaImpostos.Controls.Add(Me.email)
        Me.AbaImpostos.Location = New System.Drawing.Point(12, 12)
        Me.AbaImpostos.Name = "AbaImpostos"
        Me.AbaImpostos.SelectedIndex = 0
        Me.AbaImpostos.Size = New System.Drawing.Size(453, 524)
        Me.AbaImpostos.TabIndex = 3
        '
        'Impostos
        '
        Me.Impostos.Controls.Add(Me.CheckCalcularFreteIBSCBS)
        Me.Impostos.Controls.Add(Me.CheckReforma)
        Me.Impostos.Controls.Add(Me.Label50)
        Me.Impostos.Controls.Add(Me.txtCartãoMastercard)
        Me.Impostos.Controls.Add(Me.Label49)
        Me.Impostos.Controls.Add(Me.txtCartãoVisa)
        Me.Impostos.Controls.Add(Me.CheckCalcularPartilhaEstado)
        Me.Impostos.Controls.Add(Me.CheckMoedas)
        Me.Impostos.Controls.Add(Me.Label48)
        Me.Impostos.Controls.Add(Me.txtCasaDecimal)
        Me.Impostos.Controls.Add(Me.CheckConsFinal)
        Me.Impostos.Controls.Add(Me.CheckMostrarDiferencaBaseIcms)
        Me.Impostos.Controls.Add(Me.CheckExtrairIcmsPisCofins)
        Me.Impostos.Controls.Add(Me.CheckGerarGNRETodos)
        Me.Impostos.Controls.Add(Me.CheckResponsávelTécnico)
        Me.Impostos.Controls.Add(Me.Label42)
        Me.Impostos.Controls.Add(Me.Label41)
        Me.Impostos.Controls.Add(Me.txtCfop2PJ)
        Me.Impostos.Controls.Add(Me.txtCfop2PF)
        Me.Impostos.Controls.Add(Me.CheckCobrarICMSSTParcela1)
        Me.Impostos.Controls.Add(Me.TextNaturezaSitTributária)
        Me.Impostos.Controls.Add(Me.CheckBoxAvisarEstadoSitTributária)
        Me.Impostos.Controls.Add(Me.CheckFretePisCofins)
        Me.Impostos.Controls.Add(Me.CheckIgnorarIPIXML)
        Me.Impostos.Controls.Add(Me.Label36)
        Me.Impostos.Controls.Add(Me.TextAliqCofins)
        Me.Impostos.Controls.Add(Me.Label35)
        Me.Impostos.Controls.Add(Me.TextAliqPis)
        Me.Impostos.Controls.Add(Me.Label15)
        Me.Impostos.Controls.Add(Me.txtCSTCofins)
        Me.Impostos.Controls.Add(Me.Label14)
        Me.Impostos.Controls.Add(Me.txtCstPis)
        Me.Impostos.Controls.Add(Me.Label11)
        Me.Impostos.Controls.Add(Me.TxtBaseIcmsReduzida)
        Me.Impostos.Controls.Add(Me.CheckSimples)
        Me.Impostos.Controls.Add(Me.CheckCalcularICMSST)
        Me.Impostos.Controls.Add(Me.CheckZerarCest)
        Me.Impostos.Controls.Add(Me.Label8)
        Me.Impostos.Controls.Add(Me.TxtPermiteAprovICMS)
        Me.Impostos.Controls.Add(Me.Label7)
        Me.Impostos.Controls.Add(Me.TxtMsgICMSST)
        Me.Impostos.Controls.Add(Me.Label6)
        Me.Impostos.Controls.Add(Me.TxtMsgICMSReduzido)
        Me.Impostos.Controls.Add(Me.CheckCobrarIPINoFrete)
        Me.Impostos.Controls.Add(Me.chkCobrarICMSNoFrete)
        Me.Impostos.Controls.Add(Me.chkCalcularDifal)
        Me.Impostos.Location = New System.Drawing.Point(4, 22)
        Me.Impostos.Name = "Impostos"
        Me.Impostos.Padding = New System.Windows.Forms.Padding(3)
        Me.Impostos.Size = New System.Drawing.Size(445, 498)
        Me.Impostos.TabIndex = 0
        Me.Impostos.Text = "Impostos"
        Me.Impostos.UseVisualStyleBackColor = True
        '
        'CheckCalcularFreteIBSCBS
        '
        Me.CheckCalcularFreteIBSCBS.AutoSize = True
        Me.CheckCalcularFreteIBSCBS.Location = New System.Drawing.Point(155, 471)
        Me.CheckCalcularFreteIBSCBS.Name = "CheckCalcularFreteIBSCBS"
        Me.CheckCalcularFreteIBSCBS.Size = New System.Drawing.Size(149, 17)
        Me.CheckCalcularFreteIBSCBS.TabIndex = 58
        Me.CheckCalcularFreteIBSCBS.Text = "Calcular frete no IBS/CBS"
        Me.CheckCalcularFreteIBSCBS.UseVisualStyleBackColor = True
        '
        'CheckReforma
        '
        Me.CheckReforma.AutoSize = True
        Me.CheckReforma.Location = New System.Drawing.Point(7, 471)
        Me.CheckReforma.Name = "CheckReforma"
        Me.CheckReforma.Size = New System.Drawing.Size(113, 17)
        Me.CheckReforma.TabIndex = 57
        Me.CheckReforma.Text = "Reforma Tributária"
        Me.CheckReforma.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(240, 316)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(191, 13)
        Me.Label50.TabIndex = 56
        Me.Label50.Text = "CNPJ Operadora de cartão Mastercard"
        '
        'txtCartãoMastercard
        '
        Me.txtCartãoMastercard.Location = New System.Drawing.Point(243, 332)
        Me.txtCartãoMastercard.Name = "txtCartãoMastercard"
        Me.txtCartãoMastercard.Size = New System.Drawing.Size(158, 20)
        Me.txtCartãoMastercard.TabIndex = 55
        Me.txtCartãoMastercard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(240, 277)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(158, 13)
        Me.Label49.TabIndex = 54
        Me.Label49.Text = "CNPJ Operadora de cartão Visa"
        '
        'txtCartãoVisa
        '
        Me.txtCartãoVisa.Location = New System.Drawing.Point(243, 293)
        Me.txtCartãoVisa.Name = "txtCartãoVisa"
        Me.txtCartãoVisa.Size = New System.Drawing.Size(159, 20)
        Me.txtCartãoVisa.TabIndex = 53
        Me.txtCartãoVisa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckCalcularPartilhaEstado
        '
        Me.CheckCalcularPartilhaEstado.AutoSize = True
        Me.CheckCalcularPartilhaEstado.Location = New System.Drawing.Point(8, 448)
        Me.CheckCalcularPartilhaEstado.Name = "CheckCalcularPartilhaEstado"
        Me.CheckCalcularPartilhaEstado.Size = New System.Drawing.Size(184, 17)
        Me.CheckCalcularPartilhaEstado.TabIndex = 52
        Me.CheckCalcularPartilhaEstado.Text = "Calcular partilha dentro do estado"
        Me.CheckCalcularPartilhaEstado.UseVisualStyleBackColor = True
        '
        'CheckMoedas
        '
        Me.CheckMoedas.AutoSize = True
        Me.CheckMoedas.Location = New System.Drawing.Point(155, 424)
        Me.CheckMoedas.Name = "CheckMoedas"
        Me.CheckMoedas.Size = New System.Drawing.Size(129, 17)
        Me.CheckMoedas.TabIndex = 51
        Me.CheckMoedas.Text = "Utilizar outras moedas"
        Me.CheckMoedas.UseVisualStyleBackColor = True
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(7, 425)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(70, 13)
        Me.Label48.TabIndex = 50
        Me.Label48.Text = "Casa decimal"
        '
        'txtCasaDecimal
        '
        Me.txtCasaDecimal.Location = New System.Drawing.Point(83, 422)
        Me.txtCasaDecimal.Name = "txtCasaDecimal"
        Me.txtCasaDecimal.Size = New System.Drawing.Size(66, 20)
        Me.txtCasaDecimal.TabIndex = 49
        Me.txtCasaDecimal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckConsFinal
        '
        Me.CheckConsFinal.AutoSize = True
        Me.CheckConsFinal.Location = New System.Drawing.Point(8, 350)
        Me.CheckConsFinal.Name = "CheckConsFinal"
        Me.CheckConsFinal.Size = New System.Drawing.Size(184, 17)
        Me.CheckConsFinal.TabIndex = 48
        Me.CheckConsFinal.Text = "Considerar todos consumidor final"
        Me.CheckConsFinal.UseVisualStyleBackColor = True
        '
        'CheckMostrarDiferencaBaseIcms
        '
        Me.CheckMostrarDiferencaBaseIcms.AutoSize = True
        Me.CheckMostrarDiferencaBaseIcms.Location = New System.Drawing.Point(8, 395)
        Me.CheckMostrarDiferencaBaseIcms.Name = "CheckMostrarDiferencaBaseIcms"
        Me.CheckMostrarDiferencaBaseIcms.Size = New System.Drawing.Size(256, 17)
        Me.CheckMostrarDiferencaBaseIcms.TabIndex = 47
        Me.CheckMostrarDiferencaBaseIcms.Text = "Mostrar diferença de base de ICMS na gravação"
        Me.CheckMostrarDiferencaBaseIcms.UseVisualStyleBackColor = True
        '
        'CheckExtrairIcmsPisCofins
        '
        Me.CheckExtrairIcmsPisCofins.AutoSize = True
        Me.CheckExtrairIcmsPisCofins.Location = New System.Drawing.Point(247, 204)
        Me.CheckExtrairIcmsPisCofins.Name = "CheckExtrairIcmsPisCofins"
        Me.CheckExtrairIcmsPisCofins.Size = New System.Drawing.Size(195, 17)
        Me.CheckExtrairIcmsPisCofins.TabIndex = 46
        Me.CheckExtrairIcmsPisCofins.Text = "Extrair Vr. ICMS da base PIS/Cofins"
        Me.CheckExtrairIcmsPisCofins.UseVisualStyleBackColor = True
        '
        'CheckGerarGNRETodos
        '
        Me.CheckGerarGNRETodos.AutoSize = True
        Me.CheckGerarGNRETodos.Location = New System.Drawing.Point(247, 181)
        Me.CheckGerarGNRETodos.Name = "CheckGerarGNRETodos"
        Me.CheckGerarGNRETodos.Size = New System.Drawing.Size(155, 17)
        Me.CheckGerarGNRETodos.TabIndex = 45
        Me.CheckGerarGNRETodos.Text = "Gerar GNRE todos estados"
        Me.CheckGerarGNRETodos.UseVisualStyleBackColor = True
        '
        'CheckResponsávelTécnico
        '
        Me.CheckResponsávelTécnico.AutoSize = True
        Me.CheckResponsávelTécnico.Location = New System.Drawing.Point(8, 372)
        Me.CheckResponsávelTécnico.Name = "CheckResponsávelTécnico"
        Me.CheckResponsávelTécnico.Size = New System.Drawing.Size(130, 17)
        Me.CheckResponsávelTécnico.TabIndex = 44
        Me.CheckResponsávelTécnico.Text = "Responsável Técnico"
        Me.CheckResponsávelTécnico.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(6, 334)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(132, 13)
        Me.Label42.TabIndex = 43
        Me.Label42.Text = "CSOSN CFOP2 P.Jurídica"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(5, 308)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(123, 13)
        Me.Label41.TabIndex = 42
        Me.Label41.Text = "CSOSN CFOP2 P.Física"
        '
        'txtCfop2PJ
        '
        Me.txtCfop2PJ.Location = New System.Drawing.Point(149, 327)
        Me.txtCfop2PJ.Name = "txtCfop2PJ"
        Me.txtCfop2PJ.Size = New System.Drawing.Size(66, 20)
        Me.txtCfop2PJ.TabIndex = 41
        Me.txtCfop2PJ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCfop2PF
        '
        Me.txtCfop2PF.Location = New System.Drawing.Point(149, 301)
        Me.txtCfop2PF.Name = "txtCfop2PF"
        Me.txtCfop2PF.Size = New System.Drawing.Size(65, 20)
        Me.txtCfop2PF.TabIndex = 40
        Me.txtCfop2PF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckCobrarICMSSTParcela1
        '
        Me.CheckCobrarICMSSTParcela1.AutoSize = True
        Me.CheckCobrarICMSSTParcela1.Location = New System.Drawing.Point(8, 276)
        Me.CheckCobrarICMSSTParcela1.Name = "CheckCobrarICMSSTParcela1"
        Me.CheckCobrarICMSSTParcela1.Size = New System.Drawing.Size(195, 17)
        Me.CheckCobrarICMSSTParcela1.TabIndex = 39
        Me.CheckCobrarICMSSTParcela1.Text = "Cobrar ICMS ST na primeira parcela"
        Me.CheckCobrarICMSSTParcela1.UseVisualStyleBackColor = True
        '
        'TextNaturezaSitTributária
        '
        Me.TextNaturezaSitTributária.Location = New System.Drawing.Point(26, 250)
        Me.TextNaturezaSitTributária.Name = "TextNaturezaSitTributária"
        Me.TextNaturezaSitTributária.Size = New System.Drawing.Size(401, 20)
        Me.TextNaturezaSitTributária.TabIndex = 38
        '
        'CheckBoxAvisarEstadoSitTributária
        '
        Me.CheckBoxAvisarEstadoSitTributária.AutoSize = True
        Me.CheckBoxAvisarEstadoSitTributária.Location = New System.Drawing.Point(8, 227)
        Me.CheckBoxAvisarEstadoSitTributária.Name = "CheckBoxAvisarEstadoSitTributária"
        Me.CheckBoxAvisarEstadoSitTributária.Size = New System.Drawing.Size(225, 17)
        Me.CheckBoxAvisarEstadoSitTributária.TabIndex = 37
        Me.CheckBoxAvisarEstadoSitTributária.Text = "Alerta quando estado possuir Sit Tributária"
        Me.CheckBoxAvisarEstadoSitTributária.UseVisualStyleBackColor = True
        '
        'CheckFretePisCofins
        '
        Me.CheckFretePisCofins.AutoSize = True
        Me.CheckFretePisCofins.Location = New System.Drawing.Point(8, 204)
        Me.CheckFretePisCofins.Name = "CheckFretePisCofins"
        Me.CheckFretePisCofins.Size = New System.Drawing.Size(153, 17)
        Me.CheckFretePisCofins.TabIndex = 36
        Me.CheckFretePisCofins.Text = "Cobrar Frete no PIS/Cofins"
        Me.CheckFretePisCofins.UseVisualStyleBackColor = True
        '
        'CheckIgnorarIPIXML
        '
        Me.CheckIgnorarIPIXML.AutoSize = True
        Me.CheckIgnorarIPIXML.Location = New System.Drawing.Point(8, 181)
        Me.CheckIgnorarIPIXML.Name = "CheckIgnorarIPIXML"
        Me.CheckIgnorarIPIXML.Size = New System.Drawing.Size(108, 17)
        Me.CheckIgnorarIPIXML.TabIndex = 35
        Me.CheckIgnorarIPIXML.Text = "Ignorar IPI no xml"
        Me.CheckIgnorarIPIXML.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(287, 130)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(56, 13)
        Me.Label36.TabIndex = 34
        Me.Label36.Text = "Aliq Cofins"
        '
        'TextAliqCofins
        '
        Me.TextAliqCofins.Location = New System.Drawing.Point(290, 145)
        Me.TextAliqCofins.Name = "TextAliqCofins"
        Me.TextAliqCofins.Size = New System.Drawing.Size(65, 20)
        Me.TextAliqCofins.TabIndex = 33
        Me.TextAliqCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(147, 130)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(44, 13)
        Me.Label35.TabIndex = 32
        Me.Label35.Text = "Aliq PIS"
        '
        'TextAliqPis
        '
        Me.TextAliqPis.Location = New System.Drawing.Point(150, 145)
        Me.TextAliqPis.Name = "TextAliqPis"
        Me.TextAliqPis.Size = New System.Drawing.Size(65, 20)
        Me.TextAliqPis.TabIndex = 31
        Me.TextAliqPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(216, 130)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(60, 13)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = "CST Cofins"
        '
        'txtCSTCofins
        '
        Me.txtCSTCofins.Location = New System.Drawing.Point(219, 145)
        Me.txtCSTCofins.Name = "txtCSTCofins"
        Me.txtCSTCofins.Size = New System.Drawing.Size(65, 20)
        Me.txtCSTCofins.TabIndex = 29
        Me.txtCSTCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(76, 130)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 13)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "CST PIS"
        '
        'txtCstPis
        '
        Me.txtCstPis.Location = New System.Drawing.Point(79, 145)
        Me.txtCstPis.Name = "txtCstPis"
        Me.txtCstPis.Size = New System.Drawing.Size(65, 20)
        Me.txtCstPis.TabIndex = 27
        Me.txtCstPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 53)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(115, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "% Base Icms Reduzida"
        '
        'TxtBaseIcmsReduzida
        '
        Me.TxtBaseIcmsReduzida.Location = New System.Drawing.Point(6, 68)
        Me.TxtBaseIcmsReduzida.Name = "TxtBaseIcmsReduzida"
        Me.TxtBaseIcmsReduzida.Size = New System.Drawing.Size(52, 20)
        Me.TxtBaseIcmsReduzida.TabIndex = 25
        Me.TxtBaseIcmsReduzida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckSimples
        '
        Me.CheckSimples.AutoSize = True
        Me.CheckSimples.Location = New System.Drawing.Point(219, 34)
        Me.CheckSimples.Name = "CheckSimples"
        Me.CheckSimples.Size = New System.Drawing.Size(107, 17)
        Me.CheckSimples.TabIndex = 24
        Me.CheckSimples.Text = "Simples Nacional"
        Me.CheckSimples.UseVisualStyleBackColor = True
        '
        'CheckCalcularICMSST
        '
        Me.CheckCalcularICMSST.AutoSize = True
        Me.CheckCalcularICMSST.Location = New System.Drawing.Point(219, 20)
        Me.CheckCalcularICMSST.Name = "CheckCalcularICMSST"
        Me.CheckCalcularICMSST.Size = New System.Drawing.Size(110, 17)
        Me.CheckCalcularICMSST.TabIndex = 23
        Me.CheckCalcularICMSST.Text = "Calcular ICMS ST"
        Me.CheckCalcularICMSST.UseVisualStyleBackColor = True
        '
        'CheckZerarCest
        '
        Me.CheckZerarCest.AutoSize = True
        Me.CheckZerarCest.Location = New System.Drawing.Point(219, 6)
        Me.CheckZerarCest.Name = "CheckZerarCest"
        Me.CheckZerarCest.Size = New System.Drawing.Size(89, 17)
        Me.CheckZerarCest.TabIndex = 22
        Me.CheckZerarCest.Text = "Zerar Partilha"
        Me.CheckZerarCest.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 130)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "% Aprov ICMS"
        '
        'TxtPermiteAprovICMS
        '
        Me.TxtPermiteAprovICMS.Location = New System.Drawing.Point(6, 145)
        Me.TxtPermiteAprovICMS.Name = "TxtPermiteAprovICMS"
        Me.TxtPermiteAprovICMS.Size = New System.Drawing.Size(65, 20)
        Me.TxtPermiteAprovICMS.TabIndex = 20
        Me.TxtPermiteAprovICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(5, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(118, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Mensagem ICMS Subst"
        '
        'TxtMsgICMSST
        '
        Me.TxtMsgICMSST.Location = New System.Drawing.Point(6, 108)
        Me.TxtMsgICMSST.Name = "TxtMsgICMSST"
        Me.TxtMsgICMSST.Size = New System.Drawing.Size(433, 20)
        Me.TxtMsgICMSST.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(124, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(136, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Mensagem ICMS Reduzido"
        '
        'TxtMsgICMSReduzido
        '
        Me.TxtMsgICMSReduzido.Location = New System.Drawing.Point(64, 68)
        Me.TxtMsgICMSReduzido.Name = "TxtMsgICMSReduzido"
        Me.TxtMsgICMSReduzido.Size = New System.Drawing.Size(375, 20)
        Me.TxtMsgICMSReduzido.TabIndex = 16
        '
        'CheckCobrarIPINoFrete
        '
        Me.CheckCobrarIPINoFrete.AutoSize = True
        Me.CheckCobrarIPINoFrete.Location = New System.Drawing.Point(6, 34)
        Me.CheckCobrarIPINoFrete.Name = "CheckCobrarIPINoFrete"
        Me.CheckCobrarIPINoFrete.Size = New System.Drawing.Size(117, 17)
        Me.CheckCobrarIPINoFrete.TabIndex = 5
        Me.CheckCobrarIPINoFrete.Text = "Cobrar IPI No Frete"
        Me.CheckCobrarIPINoFrete.UseVisualStyleBackColor = True
        '
        'chkCobrarICMSNoFrete
        '
        Me.chkCobrarICMSNoFrete.AutoSize = True
        Me.chkCobrarICMSNoFrete.Location = New System.Drawing.Point(6, 20)
        Me.chkCobrarICMSNoFrete.Name = "chkCobrarICMSNoFrete"
        Me.chkCobrarICMSNoFrete.Size = New System.Drawing.Size(130, 17)
        Me.chkCobrarICMSNoFrete.TabIndex = 4
        Me.chkCobrarICMSNoFrete.Text = "Cobrar ICMS No Frete"
        Me.chkCobrarICMSNoFrete.UseVisualStyleBackColor = True
        '
        'chkCalcularDifal
        '
        Me.chkCalcularDifal.AutoSize = True
        Me.chkCalcularDifal.Location = New System.Drawing.Point(6, 6)
        Me.chkCalcularDifal.Name = "chkCalcularDifal"
        Me.chkCalcularDifal.Size = New System.Drawing.Size(138, 17)
        Me.chkCalcularDifal.TabIndex = 2
        Me.chkCalcularDifal.Text = "Calcular Partilha DIFAL "
        Me.chkCalcularDifal.UseVisualStyleBackColor = True
        '
        'Diversos
        '
        Me.Diversos.Controls.Add(Me.chkMatériaPrima)
        Me.Diversos.Controls.Add(Me.CheckKitBaixarEstoque)
        Me.Diversos.Controls.Add(Me.CheckSeuPedido)
        Me.Diversos.Controls.Add(Me.CheckGerarBoletoAutorizado)
        Me.Diversos.Controls.Add(Me.CheckEnviarBoletoManual)
        Me.Diversos.Controls.Add(Me.Label46)
        Me.Diversos.Controls.Add(Me.ComboCondiçãoPagto)
        Me.Diversos.Controls.Add(Me.CheckVerificarEndEntrega)
        Me.Diversos.Controls.Add(Me.CheckExibirTotalNotas)
        Me.Diversos.Controls.Add(Me.CheckOffLine)
        Me.Diversos.Controls.Add(Me.Label44)
        Me.Diversos.Controls.Add(Me.TxtSérieNfe)
        Me.Diversos.Controls.Add(Me.CheckDescriçãoDoProduto)
        Me.Diversos.Controls.Add(Me.CheckListarRecebimentosFatura)
        Me.Diversos.Controls.Add(Me.CheckBloquearFrete)
        Me.Diversos.Controls.Add(Me.CheckVerificarBoletoCliente)
        Me.Diversos.Controls.Add(Me.CheckHorasaida)
        Me.Diversos.Controls.Add(Me.CheckImprimirObsDoPedido)
        Me.Diversos.Controls.Add(Me.CheckImprimirBoletos)
        Me.Diversos.Controls.Add(Me.Label38)
        Me.Diversos.Controls.Add(Me.txtSenhaCancelar)
        Me.Diversos.Controls.Add(Me.CheckBoxMultiusuário)
        Me.Diversos.Controls.Add(Me.Button5)
        Me.Diversos.Controls.Add(Me.Label37)
        Me.Diversos.Controls.Add(Me.txtUltimoNFCe)
        Me.Diversos.Controls.Add(Me.CheckBoxSeqItensAuto)
        Me.Diversos.Controls.Add(Me.CheckBloquearPedidoNFe)
        Me.Diversos.Controls.Add(Me.CheckBloquear)
        Me.Diversos.Controls.Add(Me.CheckImprimirObsProduto)
        Me.Diversos.Controls.Add(Me.CheckVerificarVolumes)
        Me.Diversos.Controls.Add(Me.Button4)
        Me.Diversos.Controls.Add(Me.Label12)
        Me.Diversos.Controls.Add(Me.txtÚltimaNota)
        Me.Diversos.Controls.Add(Me.CheckCopiarXML)
        Me.Diversos.Controls.Add(Me.Label16)
        Me.Diversos.Controls.Add(Me.ComboFormaPagto)
        Me.Diversos.Controls.Add(Me.CheckVisualizarBoletos)
        Me.Diversos.Controls.Add(Me.CheckGerarFinanceiroPedidoInterno)
        Me.Diversos.Controls.Add(Me.CheckBoletoNumOrigemPedido)
        Me.Diversos.Controls.Add(Me.chkEnviarBoletos)
        Me.Diversos.Controls.Add(Me.chkCriarBoletos)
        Me.Diversos.Controls.Add(Me.ChkVerificarKit)
        Me.Diversos.Controls.Add(Me.ChkGerarFinanceiro)
        Me.Diversos.Controls.Add(Me.ChkVerificarPeso)
        Me.Diversos.Controls.Add(Me.Label10)
        Me.Diversos.Controls.Add(Me.ComboFrete)
        Me.Diversos.Controls.Add(Me.CheckCopiarXMLAutorizado)
        Me.Diversos.Controls.Add(Me.CheckImprimirReferência)
        Me.Diversos.Controls.Add(Me.CheckImprimirVendedor)
        Me.Diversos.Controls.Add(Me.CheckImprimirFatura)
        Me.Diversos.Controls.Add(Me.CheckImprimirQte)
        Me.Diversos.Controls.Add(Me.Label5)
        Me.Diversos.Controls.Add(Me.TxtMarca)
        Me.Diversos.Controls.Add(Me.Label4)
        Me.Diversos.Controls.Add(Me.TxtEmbalagemPadrão)
        Me.Diversos.Controls.Add(Me.ChkHorarioVerao)
        Me.Diversos.Controls.Add(Me.ChkDataSaida)
        Me.Diversos.Controls.Add(Me.chkEstoqueZero)
        Me.Diversos.Controls.Add(Me.ChkEnviarXML)
        Me.Diversos.Location = New System.Drawing.Point(4, 22)
        Me.Diversos.Name = "Diversos"
        Me.Diversos.Padding = New System.Windows.Forms.Padding(3)
        Me.Diversos.Size = New System.Drawing.Size(445, 498)
        Me.Diversos.TabIndex = 1
        Me.Diversos.Text = "Diversos"
        Me.Diversos.UseVisualStyleBackColor = True
        '
        'chkMatériaPrima
        '
        Me.chkMatériaPrima.AutoSize = True
        Me.chkMatériaPrima.Location = New System.Drawing.Point(233, 353)
        Me.chkMatériaPrima.Name = "chkMatériaPrima"
        Me.chkMatériaPrima.Size = New System.Drawing.Size(131, 17)
        Me.chkMatériaPrima.TabIndex = 72
        Me.chkMatériaPrima.Text = "Verificar Matéria Prima"
        Me.chkMatériaPrima.UseVisualStyleBackColor = True
        '
        'CheckKitBaixarEstoque
        '
        Me.CheckKitBaixarEstoque.AutoSize = True
        Me.CheckKitBaixarEstoque.Location = New System.Drawing.Point(233, 333)
        Me.CheckKitBaixarEstoque.Name = "CheckKitBaixarEstoque"
        Me.CheckKitBaixarEstoque.Size = New System.Drawing.Size(180, 17)
        Me.CheckKitBaixarEstoque.TabIndex = 71
        Me.CheckKitBaixarEstoque.Text = "Kit baixar estoque sem abrir itens"
        Me.CheckKitBaixarEstoque.UseVisualStyleBackColor = True
        '
        'CheckSeuPedido
        '
        Me.CheckSeuPedido.AutoSize = True
        Me.CheckSeuPedido.Location = New System.Drawing.Point(7, 450)
        Me.CheckSeuPedido.Name = "CheckSeuPedido"
        Me.CheckSeuPedido.Size = New System.Drawing.Size(154, 17)
        Me.CheckSeuPedido.TabIndex = 70
        Me.CheckSeuPedido.Text = "Consultar pedido do cliente"
        Me.CheckSeuPedido.UseVisualStyleBackColor = True
        '
        'CheckGerarBoletoAutorizado
        '
        Me.CheckGerarBoletoAutorizado.AutoSize = True
        Me.CheckGerarBoletoAutorizado.Location = New System.Drawing.Point(6, 432)
        Me.CheckGerarBoletoAutorizado.Name = "CheckGerarBoletoAutorizado"
        Me.CheckGerarBoletoAutorizado.Size = New System.Drawing.Size(226, 17)
        Me.CheckGerarBoletoAutorizado.TabIndex = 69
        Me.CheckGerarBoletoAutorizado.Text = "Gerar boletos somente p/NF-e autorizadas"
        Me.CheckGerarBoletoAutorizado.UseVisualStyleBackColor = True
        '
        'CheckEnviarBoletoManual
        '
        Me.CheckEnviarBoletoManual.AutoSize = True
        Me.CheckEnviarBoletoManual.Location = New System.Drawing.Point(6, 147)
        Me.CheckEnviarBoletoManual.Name = "CheckEnviarBoletoManual"
        Me.CheckEnviarBoletoManual.Size = New System.Drawing.Size(160, 17)
        Me.CheckEnviarBoletoManual.TabIndex = 68
        Me.CheckEnviarBoletoManual.Text = "Enviar Boletos manualmente"
        Me.CheckEnviarBoletoManual.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(229, 415)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(161, 13)
        Me.Label46.TabIndex = 67
        Me.Label46.Text = "Condição de Pagamento Padrão"
        '
        'ComboCondiçãoPagto
        '
        Me.ComboCondiçãoPagto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCondiçãoPagto.FormattingEnabled = True
        Me.ComboCondiçãoPagto.Items.AddRange(New Object() {"", "01 - Dinheiro", "02 - Cheque", "03 - Cartão de Crédito", "04 - Cartão de Débito", "05 - Crédito Loja", "10 - Vale Alimentação", "11 - Vale Refeição", "12 - Vale Presente", "13 - Vale Combustível", "14 - Duplicata Mercantil", "15 - Boleto bancário", "90 - Sem pagamento", "99 - Outros"})
        Me.ComboCondiçãoPagto.Location = New System.Drawing.Point(232, 431)
        Me.ComboCondiçãoPagto.Name = "ComboCondiçãoPagto"
        Me.ComboCondiçãoPagto.Size = New System.Drawing.Size(207, 21)
        Me.ComboCondiçãoPagto.TabIndex = 66
        '
        'CheckVerificarEndEntrega
        '
        Me.CheckVerificarEndEntrega.AutoSize = True
        Me.CheckVerificarEndEntrega.Location = New System.Drawing.Point(233, 300)
        Me.CheckVerificarEndEntrega.Name = "CheckVerificarEndEntrega"
        Me.CheckVerificarEndEntrega.Size = New System.Drawing.Size(166, 17)
        Me.CheckVerificarEndEntrega.TabIndex = 65
        Me.CheckVerificarEndEntrega.Text = "Verificar endereço de entrega"
        Me.CheckVerificarEndEntrega.UseVisualStyleBackColor = True
        '
        'CheckExibirTotalNotas
        '
        Me.CheckExibirTotalNotas.AutoSize = True
        Me.CheckExibirTotalNotas.Location = New System.Drawing.Point(6, 400)
        Me.CheckExibirTotalNotas.Name = "CheckExibirTotalNotas"
        Me.CheckExibirTotalNotas.Size = New System.Drawing.Size(181, 17)
        Me.CheckExibirTotalNotas.TabIndex = 64
        Me.CheckExibirTotalNotas.Text = "Exibir valor total de notas no filtro"
        Me.CheckExibirTotalNotas.UseVisualStyleBackColor = True
        '
        'CheckOffLine
        '
        Me.CheckOffLine.AutoSize = True
        Me.CheckOffLine.Location = New System.Drawing.Point(233, 285)
        Me.CheckOffLine.Name = "CheckOffLine"
        Me.CheckOffLine.Size = New System.Drawing.Size(104, 17)
        Me.CheckOffLine.TabIndex = 63
        Me.CheckOffLine.Text = "Utilizar OFF LIne"
        Me.CheckOffLine.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(159, 266)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(31, 13)
        Me.Label44.TabIndex = 62
        Me.Label44.Text = "Série"
        '
        'TxtSérieNfe
        '
        Me.TxtSérieNfe.Location = New System.Drawing.Point(162, 280)
        Me.TxtSérieNfe.Name = "TxtSérieNfe"
        Me.TxtSérieNfe.Size = New System.Drawing.Size(34, 20)
        Me.TxtSérieNfe.TabIndex = 61
        '
        'CheckDescriçãoDoProduto
        '
        Me.CheckDescriçãoDoProduto.AutoSize = True
        Me.CheckDescriçãoDoProduto.Location = New System.Drawing.Point(6, 416)
        Me.CheckDescriçãoDoProduto.Name = "CheckDescriçãoDoProduto"
        Me.CheckDescriçãoDoProduto.Size = New System.Drawing.Size(154, 17)
        Me.CheckDescriçãoDoProduto.TabIndex = 60
        Me.CheckDescriçãoDoProduto.Text = "Usar Descrição do Produto"
        Me.CheckDescriçãoDoProduto.UseVisualStyleBackColor = True
        '
        'CheckListarRecebimentosFatura
        '
        Me.CheckListarRecebimentosFatura.AutoSize = True
        Me.CheckListarRecebimentosFatura.Location = New System.Drawing.Point(6, 383)
        Me.CheckListarRecebimentosFatura.Name = "CheckListarRecebimentosFatura"
        Me.CheckListarRecebimentosFatura.Size = New System.Drawing.Size(164, 17)
        Me.CheckListarRecebimentosFatura.TabIndex = 59
        Me.CheckListarRecebimentosFatura.Text = "Listar recebimentos em fatura"
        Me.CheckListarRecebimentosFatura.UseVisualStyleBackColor = True
        '
        'CheckBloquearFrete
        '
        Me.CheckBloquearFrete.AutoSize = True
        Me.CheckBloquearFrete.Location = New System.Drawing.Point(233, 270)
        Me.CheckBloquearFrete.Name = "CheckBloquearFrete"
        Me.CheckBloquearFrete.Size = New System.Drawing.Size(127, 17)
        Me.CheckBloquearFrete.TabIndex = 58
        Me.CheckBloquearFrete.Text = "Bloquear campo frete"
        Me.CheckBloquearFrete.UseVisualStyleBackColor = True
        '
        'CheckVerificarBoletoCliente
        '
        Me.CheckVerificarBoletoCliente.AutoSize = True
        Me.CheckVerificarBoletoCliente.Location = New System.Drawing.Point(6, 115)
        Me.CheckVerificarBoletoCliente.Name = "CheckVerificarBoletoCliente"
        Me.CheckVerificarBoletoCliente.Size = New System.Drawing.Size(201, 17)
        Me.CheckVerificarBoletoCliente.TabIndex = 57
        Me.CheckVerificarBoletoCliente.Text = "Verificar emissão de boleto no cliente"
        Me.CheckVerificarBoletoCliente.UseVisualStyleBackColor = True
        '
        'CheckHorasaida
        '
        Me.CheckHorasaida.AutoSize = True
        Me.CheckHorasaida.Location = New System.Drawing.Point(232, 22)
        Me.CheckHorasaida.Name = "CheckHorasaida"
        Me.CheckHorasaida.Size = New System.Drawing.Size(117, 17)
        Me.CheckHorasaida.TabIndex = 20
        Me.CheckHorasaida.Text = "Imprimir Hora saída"
        Me.CheckHorasaida.UseVisualStyleBackColor = True
        '
        'CheckImprimirObsDoPedido
        '
        Me.CheckImprimirObsDoPedido.AutoSize = True
        Me.CheckImprimirObsDoPedido.Location = New System.Drawing.Point(232, 255)
        Me.CheckImprimirObsDoPedido.Name = "CheckImprimirObsDoPedido"
        Me.CheckImprimirObsDoPedido.Size = New System.Drawing.Size(134, 17)
        Me.CheckImprimirObsDoPedido.TabIndex = 56
        Me.CheckImprimirObsDoPedido.Text = "Imprimir Obs do Pedido"
        Me.CheckImprimirObsDoPedido.UseVisualStyleBackColor = True
        '
        'CheckImprimirBoletos
        '
        Me.CheckImprimirBoletos.AutoSize = True
        Me.CheckImprimirBoletos.Location = New System.Drawing.Point(6, 164)
        Me.CheckImprimirBoletos.Name = "CheckImprimirBoletos"
        Me.CheckImprimirBoletos.Size = New System.Drawing.Size(99, 17)
        Me.CheckImprimirBoletos.TabIndex = 55
        Me.CheckImprimirBoletos.Text = "Imprimir Boletos"
        Me.CheckImprimirBoletos.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(4, 342)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(119, 13)
        Me.Label38.TabIndex = 54
        Me.Label38.Text = "Senha Cancelar/Excluir"
        '
        'txtSenhaCancelar
        '
        Me.txtSenhaCancelar.Location = New System.Drawing.Point(6, 357)
        Me.txtSenhaCancelar.Name = "txtSenhaCancelar"
        Me.txtSenhaCancelar.Size = New System.Drawing.Size(150, 20)
        Me.txtSenhaCancelar.TabIndex = 53
        '
        'CheckBoxMultiusuário
        '
        Me.CheckBoxMultiusuário.AutoSize = True
        Me.CheckBoxMultiusuário.Location = New System.Drawing.Point(232, 239)
        Me.CheckBoxMultiusuário.Name = "CheckBoxMultiusuário"
        Me.CheckBoxMultiusuário.Size = New System.Drawing.Size(136, 17)
        Me.CheckBoxMultiusuário.TabIndex = 52
        Me.CheckBoxMultiusuário.Text = "Emitir NF-e Multiusuário"
        Me.CheckBoxMultiusuário.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(163, 318)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(33, 23)
        Me.Button5.TabIndex = 51
        Me.Button5.Text = ">>>"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(4, 303)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(92, 13)
        Me.Label37.TabIndex = 50
        Me.Label37.Text = "Número da NFC-e"
        '
        'txtUltimoNFCe
        '
        Me.txtUltimoNFCe.Location = New System.Drawing.Point(6, 318)
        Me.txtUltimoNFCe.Name = "txtUltimoNFCe"
        Me.txtUltimoNFCe.Size = New System.Drawing.Size(150, 20)
        Me.txtUltimoNFCe.TabIndex = 49
        '
        'CheckBoxSeqItensAuto
        '
        Me.CheckBoxSeqItensAuto.AutoSize = True
        Me.CheckBoxSeqItensAuto.Location = New System.Drawing.Point(232, 223)
        Me.CheckBoxSeqItensAuto.Name = "CheckBoxSeqItensAuto"
        Me.CheckBoxSeqItensAuto.Size = New System.Drawing.Size(150, 17)
        Me.CheckBoxSeqItensAuto.TabIndex = 48
        Me.CheckBoxSeqItensAuto.Text = "Inserir seq itens auto(SQL)"
        Me.CheckBoxSeqItensAuto.UseVisualStyleBackColor = True
        '
        'CheckBloquearPedidoNFe
        '
        Me.CheckBloquearPedidoNFe.AutoSize = True
        Me.CheckBloquearPedidoNFe.Location = New System.Drawing.Point(232, 208)
        Me.CheckBloquearPedidoNFe.Name = "CheckBloquearPedidoNFe"
        Me.CheckBloquearPedidoNFe.Size = New System.Drawing.Size(150, 17)
        Me.CheckBloquearPedidoNFe.TabIndex = 47
        Me.CheckBloquearPedidoNFe.Text = "Bloquear Pedido com NFe"
        Me.CheckBloquearPedidoNFe.UseVisualStyleBackColor = True
        '
        'CheckBloquear
        '
        Me.CheckBloquear.AutoSize = True
        Me.CheckBloquear.Location = New System.Drawing.Point(232, 194)
        Me.CheckBloquear.Name = "CheckBloquear"
        Me.CheckBloquear.Size = New System.Drawing.Size(131, 17)
        Me.CheckBloquear.TabIndex = 46
        Me.CheckBloquear.Text = "Bloquear Inadimplente"
        Me.CheckBloquear.UseVisualStyleBackColor = True
        '
        'CheckImprimirObsProduto
        '
        Me.CheckImprimirObsProduto.AutoSize = True
        Me.CheckImprimirObsProduto.Location = New System.Drawing.Point(232, 179)
        Me.CheckImprimirObsProduto.Name = "CheckImprimirObsProduto"
        Me.CheckImprimirObsProduto.Size = New System.Drawing.Size(138, 17)
        Me.CheckImprimirObsProduto.TabIndex = 45
        Me.CheckImprimirObsProduto.Text = "Imprimir Obs do Produto"
        Me.CheckImprimirObsProduto.UseVisualStyleBackColor = True
        '
        'CheckVerificarVolumes
        '
        Me.CheckVerificarVolumes.AutoSize = True
        Me.CheckVerificarVolumes.Location = New System.Drawing.Point(232, 163)
        Me.CheckVerificarVolumes.Name = "CheckVerificarVolumes"
        Me.CheckVerificarVolumes.Size = New System.Drawing.Size(107, 17)
        Me.CheckVerificarVolumes.TabIndex = 44
        Me.CheckVerificarVolumes.Text = "Verificar Volumes"
        Me.CheckVerificarVolumes.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(123, 278)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(33, 23)
        Me.Button4.TabIndex = 43
        Me.Button4.Text = ">>>"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 266)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(85, 13)
        Me.Label12.TabIndex = 42
        Me.Label12.Text = "Número da NF-e"
        '
        'txtÚltimaNota
        '
        Me.txtÚltimaNota.Location = New System.Drawing.Point(6, 280)
        Me.txtÚltimaNota.Name = "txtÚltimaNota"
        Me.txtÚltimaNota.Size = New System.Drawing.Size(111, 20)
        Me.txtÚltimaNota.TabIndex = 41
        '
        'CheckCopiarXML
        '
        Me.CheckCopiarXML.AutoSize = True
        Me.CheckCopiarXML.Location = New System.Drawing.Point(232, 147)
        Me.CheckCopiarXML.Name = "CheckCopiarXML"
        Me.CheckCopiarXML.Size = New System.Drawing.Size(172, 17)
        Me.CheckCopiarXML.TabIndex = 40
        Me.CheckCopiarXML.Text = "Copiar XML p/ Pasta Nfe\XML"
        Me.CheckCopiarXML.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(229, 373)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(145, 13)
        Me.Label16.TabIndex = 39
        Me.Label16.Text = "Forma de Pagamento Padrão"
        '
        'ComboFormaPagto
        '
        Me.ComboFormaPagto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFormaPagto.FormattingEnabled = True
        Me.ComboFormaPagto.Items.AddRange(New Object() {"", "01 - Dinheiro", "02 - Cheque", "03 - Cartão de Crédito", "04 - Cartão de Débito", "05 - Crédito Loja", "10 - Vale Alimentação", "11 - Vale Refeição", "12 - Vale Presente", "13 - Vale Combustível", "14 - Duplicata Mercantil", "15 - Boleto bancário", "90 - Sem pagamento", "99 - Outros"})
        Me.ComboFormaPagto.Location = New System.Drawing.Point(232, 389)
        Me.ComboFormaPagto.Name = "ComboFormaPagto"
        Me.ComboFormaPagto.Size = New System.Drawing.Size(207, 21)
        Me.ComboFormaPagto.TabIndex = 38
        '
        'CheckVisualizarBoletos
        '
        Me.CheckVisualizarBoletos.AutoSize = True
        Me.CheckVisualizarBoletos.Location = New System.Drawing.Point(6, 180)
        Me.CheckVisualizarBoletos.Name = "CheckVisualizarBoletos"
        Me.CheckVisualizarBoletos.Size = New System.Drawing.Size(108, 17)
        Me.CheckVisualizarBoletos.TabIndex = 37
        Me.CheckVisualizarBoletos.Text = "Visualizar Boletos"
        Me.CheckVisualizarBoletos.UseVisualStyleBackColor = True
        '
        'CheckGerarFinanceiroPedidoInterno
        '
        Me.CheckGerarFinanceiroPedidoInterno.AutoSize = True
        Me.CheckGerarFinanceiroPedidoInterno.Location = New System.Drawing.Point(232, 99)
        Me.CheckGerarFinanceiroPedidoInterno.Name = "CheckGerarFinanceiroPedidoInterno"
        Me.CheckGerarFinanceiroPedidoInterno.Size = New System.Drawing.Size(176, 17)
        Me.CheckGerarFinanceiroPedidoInterno.TabIndex = 36
        Me.CheckGerarFinanceiroPedidoInterno.Text = "Gerar Financeiro Pedido Interno"
        Me.CheckGerarFinanceiroPedidoInterno.UseVisualStyleBackColor = True
        '
        'CheckBoletoNumOrigemPedido
        '
        Me.CheckBoletoNumOrigemPedido.AutoSize = True
        Me.CheckBoletoNumOrigemPedido.Location = New System.Drawing.Point(6, 83)
        Me.CheckBoletoNumOrigemPedido.Name = "CheckBoletoNumOrigemPedido"
        Me.CheckBoletoNumOrigemPedido.Size = New System.Drawing.Size(150, 17)
        Me.CheckBoletoNumOrigemPedido.TabIndex = 35
        Me.CheckBoletoNumOrigemPedido.Text = "Boleto NumOrigem Pedido"
        Me.CheckBoletoNumOrigemPedido.UseVisualStyleBackColor = True
        '
        'chkEnviarBoletos
        '
        Me.chkEnviarBoletos.AutoSize = True
        Me.chkEnviarBoletos.Location = New System.Drawing.Point(6, 131)
        Me.chkEnviarBoletos.Name = "chkEnviarBoletos"
        Me.chkEnviarBoletos.Size = New System.Drawing.Size(124, 17)
        Me.chkEnviarBoletos.TabIndex = 34
        Me.chkEnviarBoletos.Text = "Enviar Boletos e-mail"
        Me.chkEnviarBoletos.UseVisualStyleBackColor = True
        '
        'chkCriarBoletos
        '
        Me.chkCriarBoletos.AutoSize = True
        Me.chkCriarBoletos.Location = New System.Drawing.Point(6, 100)
        Me.chkCriarBoletos.Name = "chkCriarBoletos"
        Me.chkCriarBoletos.Size = New System.Drawing.Size(85, 17)
        Me.chkCriarBoletos.TabIndex = 33
        Me.chkCriarBoletos.Text = "Criar Boletos"
        Me.chkCriarBoletos.UseVisualStyleBackColor = True
        '
        'ChkVerificarKit
        '
        Me.ChkVerificarKit.AutoSize = True
        Me.ChkVerificarKit.Location = New System.Drawing.Point(233, 316)
        Me.ChkVerificarKit.Name = "ChkVerificarKit"
        Me.ChkVerificarKit.Size = New System.Drawing.Size(159, 17)
        Me.ChkVerificarKit.TabIndex = 32
        Me.ChkVerificarKit.Text = "Abrir Kit na emissão da NF-e"
        Me.ChkVerificarKit.UseVisualStyleBackColor = True
        '
        'ChkGerarFinanceiro
        '
        Me.ChkGerarFinanceiro.AutoSize = True
        Me.ChkGerarFinanceiro.Location = New System.Drawing.Point(232, 83)
        Me.ChkGerarFinanceiro.Name = "ChkGerarFinanceiro"
        Me.ChkGerarFinanceiro.Size = New System.Drawing.Size(104, 17)
        Me.ChkGerarFinanceiro.TabIndex = 31
        Me.ChkGerarFinanceiro.Text = "Gerar Financeiro"
        Me.ChkGerarFinanceiro.UseVisualStyleBackColor = True
        '
        'ChkVerificarPeso
        '
        Me.ChkVerificarPeso.AutoSize = True
        Me.ChkVerificarPeso.Location = New System.Drawing.Point(232, 131)
        Me.ChkVerificarPeso.Name = "ChkVerificarPeso"
        Me.ChkVerificarPeso.Size = New System.Drawing.Size(91, 17)
        Me.ChkVerificarPeso.TabIndex = 27
        Me.ChkVerificarPeso.Text = "Verificar Pêso"
        Me.ChkVerificarPeso.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(230, 455)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 13)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "Frete Padrão"
        '
        'ComboFrete
        '
        Me.ComboFrete.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFrete.FormattingEnabled = True
        Me.ComboFrete.Location = New System.Drawing.Point(233, 471)
        Me.ComboFrete.Name = "ComboFrete"
        Me.ComboFrete.Size = New System.Drawing.Size(206, 21)
        Me.ComboFrete.TabIndex = 25
        '
        'CheckCopiarXMLAutorizado
        '
        Me.CheckCopiarXMLAutorizado.AutoSize = True
        Me.CheckCopiarXMLAutorizado.Location = New System.Drawing.Point(6, 48)
        Me.CheckCopiarXMLAutorizado.Name = "CheckCopiarXMLAutorizado"
        Me.CheckCopiarXMLAutorizado.Size = New System.Drawing.Size(224, 17)
        Me.CheckCopiarXMLAutorizado.TabIndex = 24
        Me.CheckCopiarXMLAutorizado.Text = "Copiar XML p/ Pasta Enviadas MM-AAAA"
        Me.CheckCopiarXMLAutorizado.UseVisualStyleBackColor = True
        '
        'CheckImprimirReferência
        '
        Me.CheckImprimirReferência.AutoSize = True
        Me.CheckImprimirReferência.Location = New System.Drawing.Point(232, 68)
        Me.CheckImprimirReferência.Name = "CheckImprimirReferência"
        Me.CheckImprimirReferência.Size = New System.Drawing.Size(116, 17)
        Me.CheckImprimirReferência.TabIndex = 23
        Me.CheckImprimirReferência.Text = "Imprimir Referência"
        Me.CheckImprimirReferência.UseVisualStyleBackColor = True
        '
        'CheckImprimirVendedor
        '
        Me.CheckImprimirVendedor.AutoSize = True
        Me.CheckImprimirVendedor.Location = New System.Drawing.Point(232, 54)
        Me.CheckImprimirVendedor.Name = "CheckImprimirVendedor"
        Me.CheckImprimirVendedor.Size = New System.Drawing.Size(110, 17)
        Me.CheckImprimirVendedor.TabIndex = 22
        Me.CheckImprimirVendedor.Text = "Imprimir Vendedor"
        Me.CheckImprimirVendedor.UseVisualStyleBackColor = True
        '
        'CheckImprimirFatura
        '
        Me.CheckImprimirFatura.AutoSize = True
        Me.CheckImprimirFatura.Location = New System.Drawing.Point(232, 38)
        Me.CheckImprimirFatura.Name = "CheckImprimirFatura"
        Me.CheckImprimirFatura.Size = New System.Drawing.Size(94, 17)
        Me.CheckImprimirFatura.TabIndex = 21
        Me.CheckImprimirFatura.Text = "Imprimir Fatura"
        Me.CheckImprimirFatura.UseVisualStyleBackColor = True
        '
        'CheckImprimirQte
        '
        Me.CheckImprimirQte.AutoSize = True
        Me.CheckImprimirQte.Location = New System.Drawing.Point(232, 6)
        Me.CheckImprimirQte.Name = "CheckImprimirQte"
        Me.CheckImprimirQte.Size = New System.Drawing.Size(122, 17)
        Me.CheckImprimirQte.TabIndex = 20
        Me.CheckImprimirQte.Text = "Imprimir Quantidade "
        Me.CheckImprimirQte.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 230)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Imprimir Marca"
        '
        'TxtMarca
        '
        Me.TxtMarca.Location = New System.Drawing.Point(6, 243)
        Me.TxtMarca.Name = "TxtMarca"
        Me.TxtMarca.Size = New System.Drawing.Size(151, 20)
        Me.TxtMarca.TabIndex = 17
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 195)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(99, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Embalagem Padrão"
        '
        'TxtEmbalagemPadrão
        '
        Me.TxtEmbalagemPadrão.Location = New System.Drawing.Point(6, 210)
        Me.TxtEmbalagemPadrão.Name = "TxtEmbalagemPadrão"
        Me.TxtEmbalagemPadrão.Size = New System.Drawing.Size(151, 20)
        Me.TxtEmbalagemPadrão.TabIndex = 14
        '
        'ChkHorarioVerao
        '
        Me.ChkHorarioVerao.AutoSize = True
        Me.ChkHorarioVerao.Location = New System.Drawing.Point(6, 34)
        Me.ChkHorarioVerao.Name = "ChkHorarioVerao"
        Me.ChkHorarioVerao.Size = New System.Drawing.Size(106, 17)
        Me.ChkHorarioVerao.TabIndex = 6
        Me.ChkHorarioVerao.Text = "Horário de Verão"
        Me.ChkHorarioVerao.UseVisualStyleBackColor = True
        '
        'ChkDataSaida
        '
        Me.ChkDataSaida.AutoSize = True
        Me.ChkDataSaida.Location = New System.Drawing.Point(6, 20)
        Me.ChkDataSaida.Name = "ChkDataSaida"
        Me.ChkDataSaida.Size = New System.Drawing.Size(134, 17)
        Me.ChkDataSaida.TabIndex = 5
        Me.ChkDataSaida.Text = "Imprimir Data de Saída"
        Me.ChkDataSaida.UseVisualStyleBackColor = True
        '
        'chkEstoqueZero
        '
        Me.chkEstoqueZero.AutoSize = True
        Me.chkEstoqueZero.Location = New System.Drawing.Point(6, 6)
        Me.chkEstoqueZero.Name = "chkEstoqueZero"
        Me.chkEstoqueZero.Size = New System.Drawing.Size(130, 17)
        Me.chkEstoqueZero.TabIndex = 4
        Me.chkEstoqueZero.Text = "Permitir Estoque Zero "
        Me.chkEstoqueZero.UseVisualStyleBackColor = True
        '
        'ChkEnviarXML
        '
        Me.ChkEnviarXML.AutoSize = True
        Me.ChkEnviarXML.Location = New System.Drawing.Point(6, 66)
        Me.ChkEnviarXML.Name = "ChkEnviarXML"
        Me.ChkEnviarXML.Size = New System.Drawing.Size(145, 17)
        Me.ChkEnviarXML.TabIndex = 30
        Me.ChkEnviarXML.Text = "Enviar XML/Danfe e-mail"
        Me.ChkEnviarXML.UseVisualStyleBackColor = True
        '
        'Monitor
        '
        Me.Monitor.Controls.Add(Me.Label45)
        Me.Monitor.Controls.Add(Me.ComboIndicadorPresença)
        Me.Monitor.Controls.Add(Me.CheckNFeDireto)
        Me.Monitor.Controls.Add(Me.CheckFecharAcbr)
        Me.Monitor.Controls.Add(Me.Label9)
        Me.Monitor.Controls.Add(Me.TxtPastaWebNfe)
        Me.Monitor.Controls.Add(Me.CheckContingência)
        Me.Monitor.Controls.Add(Me.Label3)
        Me.Monitor.Controls.Add(Me.TxtVersão)
        Me.Monitor.Controls.Add(Me.Label2)
        Me.Monitor.Controls.Add(Me.TxtLayout)
        Me.Monitor.Controls.Add(Me.checkHomologação)
        Me.Monitor.Controls.Add(Me.Label1)
        Me.Monitor.Controls.Add(Me.TxtPathACBR)
        Me.Monitor.Location = New System.Drawing.Point(4, 22)
        Me.Monitor.Name = "Monitor"
        Me.Monitor.Padding = New System.Windows.Forms.Padding(3)
        Me.Monitor.Size = New System.Drawing.Size(445, 498)
        Me.Monitor.TabIndex = 2
        Me.Monitor.Text = "Monitor"
        Me.Monitor.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(9, 219)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(113, 13)
        Me.Label45.TabIndex = 20
        Me.Label45.Text = "Indicador de presença"
        '
        'ComboIndicadorPresença
        '
        Me.ComboIndicadorPresença.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboIndicadorPresença.FormattingEnabled = True
        Me.ComboIndicadorPresença.Items.AddRange(New Object() {"0 = Não se aplica (por exemplo, Nota Fiscal complementar ou de ajuste)", "1 = Operação presencial", "2 = Operação não presencial, pela Internet", "3 = Operação não presencial, tele atendimento", "4 = NFC-e em operação com entrega a domicílio", "5 = Operação presencial, fora do estabelecimento", "9 = Operação não presencial, outros"})
        Me.ComboIndicadorPresença.Location = New System.Drawing.Point(9, 235)
        Me.ComboIndicadorPresença.Name = "ComboIndicadorPresença"
        Me.ComboIndicadorPresença.Size = New System.Drawing.Size(409, 21)
        Me.ComboIndicadorPresença.TabIndex = 19
        '
        'CheckNFeDireto
        '
        Me.CheckNFeDireto.AutoSize = True
        Me.CheckNFeDireto.Location = New System.Drawing.Point(9, 193)
        Me.CheckNFeDireto.Name = "CheckNFeDireto"
        Me.CheckNFeDireto.Size = New System.Drawing.Size(80, 17)
        Me.CheckNFeDireto.TabIndex = 18
        Me.CheckNFeDireto.Text = "NF-e Direto"
        Me.CheckNFeDireto.UseVisualStyleBackColor = True
        '
        'CheckFecharAcbr
        '
        Me.CheckFecharAcbr.AutoSize = True
        Me.CheckFecharAcbr.Location = New System.Drawing.Point(228, 85)
        Me.CheckFecharAcbr.Name = "CheckFecharAcbr"
        Me.CheckFecharAcbr.Size = New System.Drawing.Size(120, 17)
        Me.CheckFecharAcbr.TabIndex = 17
        Me.CheckFecharAcbr.Text = "Fechar Acbr ao Sair"
        Me.CheckFecharAcbr.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 151)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Pasta Web Nfe"
        '
        'TxtPastaWebNfe
        '
        Me.TxtPastaWebNfe.Location = New System.Drawing.Point(8, 167)
        Me.TxtPastaWebNfe.Name = "TxtPastaWebNfe"
        Me.TxtPastaWebNfe.Size = New System.Drawing.Size(119, 20)
        Me.TxtPastaWebNfe.TabIndex = 15
        '
        'CheckContingência
        '
        Me.CheckContingência.AutoSize = True
        Me.CheckContingência.Location = New System.Drawing.Point(8, 100)
        Me.CheckContingência.Name = "CheckContingência"
        Me.CheckContingência.Size = New System.Drawing.Size(88, 17)
        Me.CheckContingência.TabIndex = 14
        Me.CheckContingência.Text = "Contingência"
        Me.CheckContingência.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(228, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Versão"
        '
        'TxtVersão
        '
        Me.TxtVersão.Location = New System.Drawing.Point(228, 59)
        Me.TxtVersão.Name = "TxtVersão"
        Me.TxtVersão.Size = New System.Drawing.Size(122, 20)
        Me.TxtVersão.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "LayOut"
        '
        'TxtLayout
        '
        Me.TxtLayout.Location = New System.Drawing.Point(8, 59)
        Me.TxtLayout.Name = "TxtLayout"
        Me.TxtLayout.Size = New System.Drawing.Size(119, 20)
        Me.TxtLayout.TabIndex = 10
        '
        'checkHomologação
        '
        Me.checkHomologação.AutoSize = True
        Me.checkHomologação.Location = New System.Drawing.Point(8, 85)
        Me.checkHomologação.Name = "checkHomologação"
        Me.checkHomologação.Size = New System.Drawing.Size(92, 17)
        Me.checkHomologação.TabIndex = 8
        Me.checkHomologação.Text = "Homologação"
        Me.checkHomologação.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Path Monitor:"
        '
        'TxtPathACBR
        '
        Me.TxtPathACBR.Location = New System.Drawing.Point(8, 20)
        Me.TxtPathACBR.Name = "TxtPathACBR"
        Me.TxtPathACBR.Size = New System.Drawing.Size(342, 20)
        Me.TxtPathACBR.TabIndex = 0
        '
        'Danfe
        '
        Me.Danfe.Controls.Add(Me.CheckCopiarPDFSistema)
        Me.Danfe.Controls.Add(Me.CheckImprimirTelefoneObs)
        Me.Danfe.Controls.Add(Me.CheckImprimirVencimentos)
        Me.Danfe.Controls.Add(Me.CheckImprimirFormaPagto)
        Me.Danfe.Controls.Add(Me.CheckImprimirDuplicatasOBS)
        Me.Danfe.Controls.Add(Me.Label34)
        Me.Danfe.Controls.Add(Me.TextCaminhoPDF)
        Me.Danfe.Controls.Add(Me.CheckImprimirLogo)
        Me.Danfe.Controls.Add(Me.Label33)
        Me.Danfe.Controls.Add(Me.TextImpressoraNFC)
        Me.Danfe.Controls.Add(Me.Label32)
        Me.Danfe.Controls.Add(Me.TextPastaLogo)
        Me.Danfe.Controls.Add(Me.Label31)
        Me.Danfe.Controls.Add(Me.TextCaminhoPDFEvento)
        Me.Danfe.Controls.Add(Me.Label30)
        Me.Danfe.Controls.Add(Me.TextPastaXMLEvento)
        Me.Danfe.Controls.Add(Me.Label29)
        Me.Danfe.Controls.Add(Me.TxtPastaXML)
        Me.Danfe.Controls.Add(Me.ChkImprimirEndEntrega)
        Me.Danfe.Controls.Add(Me.ChkImprimirCodBarras)
        Me.Danfe.Controls.Add(Me.ChkImprimirBarrasNoProduto)
        Me.Danfe.Location = New System.Drawing.Point(4, 22)
        Me.Danfe.Name = "Danfe"
        Me.Danfe.Padding = New System.Windows.Forms.Padding(3)
        Me.Danfe.Size = New System.Drawing.Size(445, 498)
        Me.Danfe.TabIndex = 3
        Me.Danfe.Text = "Danfe"
        Me.Danfe.UseVisualStyleBackColor = True
        '
        'CheckCopiarPDFSistema
        '
        Me.CheckCopiarPDFSistema.AutoSize = True
        Me.CheckCopiarPDFSistema.Location = New System.Drawing.Point(6, 58)
        Me.CheckCopiarPDFSistema.Name = "CheckCopiarPDFSistema"
        Me.CheckCopiarPDFSistema.Size = New System.Drawing.Size(186, 17)
        Me.CheckCopiarPDFSistema.TabIndex = 20
        Me.CheckCopiarPDFSistema.Text = "Copiar PDF para pasta do sistema"
        Me.CheckCopiarPDFSistema.UseVisualStyleBackColor = True
        '
        'CheckImprimirTelefoneObs
        '
        Me.CheckImprimirTelefoneObs.AutoSize = True
        Me.CheckImprimirTelefoneObs.Location = New System.Drawing.Point(273, 58)
        Me.CheckImprimirTelefoneObs.Name = "CheckImprimirTelefoneObs"
        Me.CheckImprimirTelefoneObs.Size = New System.Drawing.Size(150, 17)
        Me.CheckImprimirTelefoneObs.TabIndex = 19
        Me.CheckImprimirTelefoneObs.Text = "Imprimir Telefones em Obs"
        Me.CheckImprimirTelefoneObs.UseVisualStyleBackColor = True
        '
        'CheckImprimirVencimentos
        '
        Me.CheckImprimirVencimentos.AutoSize = True
        Me.CheckImprimirVencimentos.Location = New System.Drawing.Point(273, 40)
        Me.CheckImprimirVencimentos.Name = "CheckImprimirVencimentos"
        Me.CheckImprimirVencimentos.Size = New System.Drawing.Size(167, 17)
        Me.CheckImprimirVencimentos.TabIndex = 18
        Me.CheckImprimirVencimentos.Text = "Imprimir Vencimentos em OBS"
        Me.CheckImprimirVencimentos.UseVisualStyleBackColor = True
        '
        'CheckImprimirFormaPagto
        '
        Me.CheckImprimirFormaPagto.AutoSize = True
        Me.CheckImprimirFormaPagto.Location = New System.Drawing.Point(274, 22)
        Me.CheckImprimirFormaPagto.Name = "CheckImprimirFormaPagto"
        Me.CheckImprimirFormaPagto.Size = New System.Drawing.Size(166, 17)
        Me.CheckImprimirFormaPagto.TabIndex = 17
        Me.CheckImprimirFormaPagto.Text = "Imprimir Forma Pagto em OBS"
        Me.CheckImprimirFormaPagto.UseVisualStyleBackColor = True
        '
        'CheckImprimirDuplicatasOBS
        '
        Me.CheckImprimirDuplicatasOBS.AutoSize = True
        Me.CheckImprimirDuplicatasOBS.Location = New System.Drawing.Point(274, 6)
        Me.CheckImprimirDuplicatasOBS.Name = "CheckImprimirDuplicatasOBS"
        Me.CheckImprimirDuplicatasOBS.Size = New System.Drawing.Size(156, 17)
        Me.CheckImprimirDuplicatasOBS.TabIndex = 16
        Me.CheckImprimirDuplicatasOBS.Text = "Imprimir Duplicatas em OBS"
        Me.CheckImprimirDuplicatasOBS.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(5, 203)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(58, 13)
        Me.Label34.TabIndex = 15
        Me.Label34.Text = "Pasta PDF"
        '
        'TextCaminhoPDF
        '
        Me.TextCaminhoPDF.Location = New System.Drawing.Point(7, 219)
        Me.TextCaminhoPDF.Name = "TextCaminhoPDF"
        Me.TextCaminhoPDF.Size = New System.Drawing.Size(433, 20)
        Me.TextCaminhoPDF.TabIndex = 14
        '
        'CheckImprimirLogo
        '
        Me.CheckImprimirLogo.AutoSize = True
        Me.CheckImprimirLogo.Location = New System.Drawing.Point(71, 221)
        Me.CheckImprimirLogo.Name = "CheckImprimirLogo"
        Me.CheckImprimirLogo.Size = New System.Drawing.Size(88, 17)
        Me.CheckImprimirLogo.TabIndex = 13
        Me.CheckImprimirLogo.Text = "Imprimir Logo"
        Me.CheckImprimirLogo.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(5, 285)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(82, 13)
        Me.Label33.TabIndex = 12
        Me.Label33.Text = "Impressora NFC"
        '
        'TextImpressoraNFC
        '
        Me.TextImpressoraNFC.Location = New System.Drawing.Point(7, 301)
        Me.TextImpressoraNFC.Name = "TextImpressoraNFC"
        Me.TextImpressoraNFC.Size = New System.Drawing.Size(433, 20)
        Me.TextImpressoraNFC.TabIndex = 11
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(4, 246)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(61, 13)
        Me.Label32.TabIndex = 10
        Me.Label32.Text = "Pasta Logo"
        '
        'TextPastaLogo
        '
        Me.TextPastaLogo.Location = New System.Drawing.Point(6, 262)
        Me.TextPastaLogo.Name = "TextPastaLogo"
        Me.TextPastaLogo.Size = New System.Drawing.Size(433, 20)
        Me.TextPastaLogo.TabIndex = 9
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(5, 164)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(95, 13)
        Me.Label31.TabIndex = 8
        Me.Label31.Text = "Pasta PDF Evento"
        '
        'TextCaminhoPDFEvento
        '
        Me.TextCaminhoPDFEvento.Location = New System.Drawing.Point(7, 180)
        Me.TextCaminhoPDFEvento.Name = "TextCaminhoPDFEvento"
        Me.TextCaminhoPDFEvento.Size = New System.Drawing.Size(433, 20)
        Me.TextCaminhoPDFEvento.TabIndex = 7
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(4, 127)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(96, 13)
        Me.Label30.TabIndex = 6
        Me.Label30.Text = "Pasta XML Evento"
        '
        'TextPastaXMLEvento
        '
        Me.TextPastaXMLEvento.Location = New System.Drawing.Point(6, 143)
        Me.TextPastaXMLEvento.Name = "TextPastaXMLEvento"
        Me.TextPastaXMLEvento.Size = New System.Drawing.Size(433, 20)
        Me.TextPastaXMLEvento.TabIndex = 5
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(4, 89)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(62, 13)
        Me.Label29.TabIndex = 4
        Me.Label29.Text = "Pasta XML:"
        '
        'TxtPastaXML
        '
        Me.TxtPastaXML.Location = New System.Drawing.Point(6, 105)
        Me.TxtPastaXML.Name = "TxtPastaXML"
        Me.TxtPastaXML.Size = New System.Drawing.Size(433, 20)
        Me.TxtPastaXML.TabIndex = 3
        '
        'ChkImprimirEndEntrega
        '
        Me.ChkImprimirEndEntrega.AutoSize = True
        Me.ChkImprimirEndEntrega.Location = New System.Drawing.Point(6, 40)
        Me.ChkImprimirEndEntrega.Name = "ChkImprimirEndEntrega"
        Me.ChkImprimirEndEntrega.Size = New System.Drawing.Size(165, 17)
        Me.ChkImprimirEndEntrega.TabIndex = 2
        Me.ChkImprimirEndEntrega.Text = "Imprimir Endereço de Entrega"
        Me.ChkImprimirEndEntrega.UseVisualStyleBackColor = True
        '
        'ChkImprimirCodBarras
        '
        Me.ChkImprimirCodBarras.AutoSize = True
        Me.ChkImprimirCodBarras.Location = New System.Drawing.Point(6, 22)
        Me.ChkImprimirCodBarras.Name = "ChkImprimirCodBarras"
        Me.ChkImprimirCodBarras.Size = New System.Drawing.Size(148, 17)
        Me.ChkImprimirCodBarras.TabIndex = 1
        Me.ChkImprimirCodBarras.Text = "Imprimir Código de Barras "
        Me.ChkImprimirCodBarras.UseVisualStyleBackColor = True
        '
        'ChkImprimirBarrasNoProduto
        '
        Me.ChkImprimirBarrasNoProduto.AutoSize = True
        Me.ChkImprimirBarrasNoProduto.Location = New System.Drawing.Point(6, 6)
        Me.ChkImprimirBarrasNoProduto.Name = "ChkImprimirBarrasNoProduto"
        Me.ChkImprimirBarrasNoProduto.Size = New System.Drawing.Size(185, 17)
        Me.ChkImprimirBarrasNoProduto.TabIndex = 0
        Me.ChkImprimirBarrasNoProduto.Text = "Imprimir Código Barras no Produto"
        Me.ChkImprimirBarrasNoProduto.UseVisualStyleBackColor = True
        '
        'Impressão
        '
        Me.Impressão.Controls.Add(Me.TxtMensagemFixa)
        Me.Impressão.Controls.Add(Me.Label47)
        Me.Impressão.Controls.Add(Me.CheckAtrasarHorariosaida)
        Me.Impressão.Controls.Add(Me.CheckCodBarrasDescrição)
        Me.Impressão.Controls.Add(Me.CheckImprimirComplementoProduto)
        Me.Impressão.Controls.Add(Me.Label43)
        Me.Impressão.Controls.Add(Me.ComboCupomVias)
        Me.Impressão.Controls.Add(Me.ComboImpressoraCupom)
        Me.Impressão.Controls.Add(Me.CheckImprimirSimplificado)
        Me.Impressão.Controls.Add(Me.txtALturaPagina)
        Me.Impressão.Controls.Add(Me.txtLarguraPagina)
        Me.Impressão.Controls.Add(Me.Label40)
        Me.Impressão.Controls.Add(Me.Label39)
        Me.Impressão.Controls.Add(Me.CheckImprimirCelular)
        Me.Impressão.Controls.Add(Me.CheckImprimirDanfe)
        Me.Impressão.Controls.Add(Me.Check)
        Me.Impressão.Controls.Add(Me.Label20)
        Me.Impressão.Controls.Add(Me.ComboDanfeVias)
        Me.Impressão.Controls.Add(Me.ComboImpressoraDanfe)
        Me.Impressão.Controls.Add(Me.Label19)
        Me.Impressão.Controls.Add(Me.TxtImpressoraEtiqueta)
        Me.Impressão.Controls.Add(Me.Label13)
        Me.Impressão.Location = New System.Drawing.Point(4, 22)
        Me.Impressão.Name = "Impressão"
        Me.Impressão.Padding = New System.Windows.Forms.Padding(3)
        Me.Impressão.Size = New System.Drawing.Size(445, 498)
        Me.Impressão.TabIndex = 4
        Me.Impressão.Text = "Impressão"
        Me.Impressão.UseVisualStyleBackColor = True
        '
        'TxtMensagemFixa
        '
        Me.TxtMensagemFixa.Location = New System.Drawing.Point(12, 332)
        Me.TxtMensagemFixa.Multiline = True
        Me.TxtMensagemFixa.Name = "TxtMensagemFixa"
        Me.TxtMensagemFixa.Size = New System.Drawing.Size(418, 58)
        Me.TxtMensagemFixa.TabIndex = 23
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(12, 316)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(81, 13)
        Me.Label47.TabIndex = 22
        Me.Label47.Text = "Mensagem fixa "
        '
        'CheckAtrasarHorariosaida
        '
        Me.CheckAtrasarHorariosaida.AutoSize = True
        Me.CheckAtrasarHorariosaida.Location = New System.Drawing.Point(187, 218)
        Me.CheckAtrasarHorariosaida.Name = "CheckAtrasarHorariosaida"
        Me.CheckAtrasarHorariosaida.Size = New System.Drawing.Size(194, 17)
        Me.CheckAtrasarHorariosaida.TabIndex = 21
        Me.CheckAtrasarHorariosaida.Text = "Atrasar duas horas no horário saída"
        Me.CheckAtrasarHorariosaida.UseVisualStyleBackColor = True
        '
        'CheckCodBarrasDescrição
        '
        Me.CheckCodBarrasDescrição.AutoSize = True
        Me.CheckCodBarrasDescrição.Location = New System.Drawing.Point(187, 195)
        Me.CheckCodBarrasDescrição.Name = "CheckCodBarrasDescrição"
        Me.CheckCodBarrasDescrição.Size = New System.Drawing.Size(196, 17)
        Me.CheckCodBarrasDescrição.TabIndex = 20
        Me.CheckCodBarrasDescrição.Text = "Imprimir Código Barras na Descrição"
        Me.CheckCodBarrasDescrição.UseVisualStyleBackColor = True
        '
        'CheckImprimirComplementoProduto
        '
        Me.CheckImprimirComplementoProduto.AutoSize = True
        Me.CheckImprimirComplementoProduto.Location = New System.Drawing.Point(187, 172)
        Me.CheckImprimirComplementoProduto.Name = "CheckImprimirComplementoProduto"
        Me.CheckImprimirComplementoProduto.Size = New System.Drawing.Size(183, 17)
        Me.CheckImprimirComplementoProduto.TabIndex = 19
        Me.CheckImprimirComplementoProduto.Text = "Imprimir Complemento de Produto"
        Me.CheckImprimirComplementoProduto.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(27, 257)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(81, 13)
        Me.Label43.TabIndex = 18
        Me.Label43.Text = "Número de vias"
        '
        'ComboCupomVias
        '
        Me.ComboCupomVias.FormattingEnabled = True
        Me.ComboCupomVias.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.ComboCupomVias.Location = New System.Drawing.Point(30, 273)
        Me.ComboCupomVias.Name = "ComboCupomVias"
        Me.ComboCupomVias.Size = New System.Drawing.Size(78, 21)
        Me.ComboCupomVias.TabIndex = 17
        '
        'ComboImpressoraCupom
        '
        Me.ComboImpressoraCupom.DropDownHeight = 200
        Me.ComboImpressoraCupom.DropDownWidth = 500
        Me.ComboImpressoraCupom.FormattingEnabled = True
        Me.ComboImpressoraCupom.IntegralHeight = False
        Me.ComboImpressoraCupom.Location = New System.Drawing.Point(114, 273)
        Me.ComboImpressoraCupom.Name = "ComboImpressoraCupom"
        Me.ComboImpressoraCupom.Size = New System.Drawing.Size(310, 21)
        Me.ComboImpressoraCupom.TabIndex = 16
        '
        'CheckImprimirSimplificado
        '
        Me.CheckImprimirSimplificado.AutoSize = True
        Me.CheckImprimirSimplificado.Location = New System.Drawing.Point(9, 241)
        Me.CheckImprimirSimplificado.Name = "CheckImprimirSimplificado"
        Me.CheckImprimirSimplificado.Size = New System.Drawing.Size(155, 17)
        Me.CheckImprimirSimplificado.TabIndex = 14
        Me.CheckImprimirSimplificado.Text = "Imprimir Danfe Simplificado "
        Me.CheckImprimirSimplificado.UseVisualStyleBackColor = True
        '
        'txtALturaPagina
        '
        Me.txtALturaPagina.Location = New System.Drawing.Point(235, 39)
        Me.txtALturaPagina.Name = "txtALturaPagina"
        Me.txtALturaPagina.Size = New System.Drawing.Size(64, 20)
        Me.txtALturaPagina.TabIndex = 13
        '
        'txtLarguraPagina
        '
        Me.txtLarguraPagina.Location = New System.Drawing.Point(90, 39)
        Me.txtLarguraPagina.Name = "txtLarguraPagina"
        Me.txtLarguraPagina.Size = New System.Drawing.Size(64, 20)
        Me.txtLarguraPagina.TabIndex = 12
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(160, 45)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(69, 13)
        Me.Label40.TabIndex = 11
        Me.Label40.Text = "Altura página"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(9, 45)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(78, 13)
        Me.Label39.TabIndex = 10
        Me.Label39.Text = "Largura página"
        '
        'CheckImprimirCelular
        '
        Me.CheckImprimirCelular.AutoSize = True
        Me.CheckImprimirCelular.Location = New System.Drawing.Point(9, 172)
        Me.CheckImprimirCelular.Name = "CheckImprimirCelular"
        Me.CheckImprimirCelular.Size = New System.Drawing.Size(99, 17)
        Me.CheckImprimirCelular.TabIndex = 9
        Me.CheckImprimirCelular.Text = "Imprimir Celular "
        Me.CheckImprimirCelular.UseVisualStyleBackColor = True
        '
        'CheckImprimirDanfe
        '
        Me.CheckImprimirDanfe.AutoSize = True
        Me.CheckImprimirDanfe.Location = New System.Drawing.Point(9, 195)
        Me.CheckImprimirDanfe.Name = "CheckImprimirDanfe"
        Me.CheckImprimirDanfe.Size = New System.Drawing.Size(96, 17)
        Me.CheckImprimirDanfe.TabIndex = 8
        Me.CheckImprimirDanfe.Text = "Imprimir Danfe "
        Me.CheckImprimirDanfe.UseVisualStyleBackColor = True
        '
        'Check
        '
        Me.Check.AutoSize = True
        Me.Check.Location = New System.Drawing.Point(9, 218)
        Me.Check.Name = "Check"
        Me.Check.Size = New System.Drawing.Size(145, 17)
        Me.Check.TabIndex = 7
        Me.Check.Text = "Imprimir Danfe via ACBR "
        Me.Check.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 129)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(81, 13)
        Me.Label20.TabIndex = 6
        Me.Label20.Text = "Número de vias"
        '
        'ComboDanfeVias
        '
        Me.ComboDanfeVias.FormattingEnabled = True
        Me.ComboDanfeVias.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.ComboDanfeVias.Location = New System.Drawing.Point(9, 145)
        Me.ComboDanfeVias.Name = "ComboDanfeVias"
        Me.ComboDanfeVias.Size = New System.Drawing.Size(78, 21)
        Me.ComboDanfeVias.TabIndex = 5
        '
        'ComboImpressoraDanfe
        '
        Me.ComboImpressoraDanfe.DropDownHeight = 200
        Me.ComboImpressoraDanfe.DropDownWidth = 500
        Me.ComboImpressoraDanfe.FormattingEnabled = True
        Me.ComboImpressoraDanfe.IntegralHeight = False
        Me.ComboImpressoraDanfe.Location = New System.Drawing.Point(9, 104)
        Me.ComboImpressoraDanfe.Name = "ComboImpressoraDanfe"
        Me.ComboImpressoraDanfe.Size = New System.Drawing.Size(415, 21)
        Me.ComboImpressoraDanfe.TabIndex = 4
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 88)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(90, 13)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "Impressora Danfe"
        '
        'TxtImpressoraEtiqueta
        '
        Me.TxtImpressoraEtiqueta.Location = New System.Drawing.Point(6, 16)
        Me.TxtImpressoraEtiqueta.Name = "TxtImpressoraEtiqueta"
        Me.TxtImpressoraEtiqueta.Size = New System.Drawing.Size(418, 20)
        Me.TxtImpressoraEtiqueta.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(105, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Impressora Etiquetas"
        '
        'Certificado
        '
        Me.Certificado.Controls.Add(Me.TxtNumCertificado)
        Me.Certificado.Controls.Add(Me.CheckCertificadoEmpresa)
        Me.Certificado.Controls.Add(Me.Label18)
        Me.Certificado.Controls.Add(Me.TxtIdCSC)
        Me.Certificado.Controls.Add(Me.Label17)
        Me.Certificado.Controls.Add(Me.TxtCSC)
        Me.Certificado.Controls.Add(Me.Button3)
        Me.Certificado.Controls.Add(Me.rTextCertDigital)
        Me.Certificado.Location = New System.Drawing.Point(4, 22)
        Me.Certificado.Name = "Certificado"
        Me.Certificado.Padding = New System.Windows.Forms.Padding(3)
        Me.Certificado.Size = New System.Drawing.Size(445, 498)
        Me.Certificado.TabIndex = 5
        Me.Certificado.Text = "Certificado"
        Me.Certificado.UseVisualStyleBackColor = True
        '
        'TxtNumCertificado
        '
        Me.TxtNumCertificado.Location = New System.Drawing.Point(244, 270)
        Me.TxtNumCertificado.Multiline = True
        Me.TxtNumCertificado.Name = "TxtNumCertificado"
        Me.TxtNumCertificado.Size = New System.Drawing.Size(160, 25)
        Me.TxtNumCertificado.TabIndex = 11
        '
        'CheckCertificadoEmpresa
        '
        Me.CheckCertificadoEmpresa.AutoSize = True
        Me.CheckCertificadoEmpresa.Location = New System.Drawing.Point(18, 278)
        Me.CheckCertificadoEmpresa.Name = "CheckCertificadoEmpresa"
        Me.CheckCertificadoEmpresa.Size = New System.Drawing.Size(220, 17)
        Me.CheckCertificadoEmpresa.TabIndex = 10
        Me.CheckCertificadoEmpresa.Text = "Utilizar número do certificado na empresa"
        Me.CheckCertificadoEmpresa.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(15, 223)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, 13)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "NFC-e  id CSC:"
        '
        'TxtIdCSC
        '
        Me.TxtIdCSC.Location = New System.Drawing.Point(18, 237)
        Me.TxtIdCSC.Multiline = True
        Me.TxtIdCSC.Name = "TxtIdCSC"
        Me.TxtIdCSC.Size = New System.Drawing.Size(160, 25)
        Me.TxtIdCSC.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(15, 179)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(67, 13)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "NFC-e  CSC:"
        '
        'TxtCSC
        '
        Me.TxtCSC.Location = New System.Drawing.Point(18, 195)
        Me.TxtCSC.Multiline = True
        Me.TxtCSC.Name = "TxtCSC"
        Me.TxtCSC.Size = New System.Drawing.Size(408, 25)
        Me.TxtCSC.TabIndex = 3
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(187, 109)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 57)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Procurar"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = True
        '
        'rTextCertDigital
        '
        Me.rTextCertDigital.Location = New System.Drawing.Point(18, 28)
        Me.rTextCertDigital.Multiline = True
        Me.rTextCertDigital.Name = "rTextCertDigital"
        Me.rTextCertDigital.Size = New System.Drawing.Size(408, 75)
        Me.rTextCertDigital.TabIndex = 0
        '
        'email
        '
        Me.email.Controls.Add(Me.Label51)
        Me.email.Controls.Add(Me.txtCNPJAutorizado)
        Me.email.Controls.Add(Me.CheckAutenticar)
        Me.email.Controls.Add(Me.Button6)
        Me.email.Controls.Add(Me.CheckEmailHtml)
        Me.email.Controls.Add(Me.txtemail)
        Me.email.Controls.Add(Me.Label28)
        Me.email.Controls.Add(Me.TxtCópia)
        Me.email.Controls.Add(Me.TxtTimeOut)
        Me.email.Controls.Add(Me.TxtPorta)
        Me.email.Controls.Add(Me.TxtSMTP)
        Me.email.Controls.Add(Me.TxtSenha)
        Me.email.Controls.Add(Me.TxtUsuario)
        Me.email.Controls.Add(Me.Label27)
        Me.email.Controls.Add(Me.Label26)
        Me.email.Controls.Add(Me.Label25)
        Me.email.Controls.Add(Me.Label24)
        Me.email.Controls.Add(Me.Label23)
        Me.email.Controls.Add(Me.Label22)
        Me.email.Controls.Add(Me.Label21)
        Me.email.Controls.Add(Me.CheckSSL)
        Me.email.Location = New System.Drawing.Point(4, 22)
        Me.email.Name = "email"
        Me.email.Padding = New System.Windows.Forms.Padding(3)
        Me.email.Size = New System.Drawing.Size(445, 498)
        Me.email.TabIndex = 6
        Me.email.Text = "e-mail"
        Me.email.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(17, 438)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(158, 13)
        Me.Label51.TabIndex = 46
        Me.Label51.Text = "CNPJ autorizado para consultas"
        '
        'txtCNPJAutorizado
        '
        Me.txtCNPJAutorizado.Location = New System.Drawing.Point(20, 454)
        Me.txtCNPJAutorizado.MaxLength = 300
        Me.txtCNPJAutorizado.Name = "txtCNPJAutorizado"
        Me.txtCNPJAutorizado.Size = New System.Drawing.Size(403, 20)
        Me.txtCNPJAutorizado.TabIndex = 45
        '
        'CheckAutenticar
        '
        Me.CheckAutenticar.AutoSize = True
        Me.CheckAutenticar.Location = New System.Drawing.Point(179, 182)
        Me.CheckAutenticar.Name = "CheckAutenticar"
        Me.CheckAutenticar.Size = New System.Drawing.Size(74, 17)
        Me.CheckAutenticar.TabIndex = 44
        Me.CheckAutenticar.Text = "Autenticar"
        Me.CheckAutenticar.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(74, 257)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 57)
        Me.Button6.TabIndex = 4
        Me.Button6.Text = "Testar"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button6.UseVisualStyleBackColor = True
        '
        'CheckEmailHtml
        '
        Me.CheckEmailHtml.AutoSize = True
        Me.CheckEmailHtml.Location = New System.Drawing.Point(74, 234)
        Me.CheckEmailHtml.Name = "CheckEmailHtml"
        Me.CheckEmailHtml.Size = New System.Drawing.Size(185, 17)
        Me.CheckEmailHtml.TabIndex = 43
        Me.CheckEmailHtml.Text = "Envio no formato HTML (logo.jpg)"
        Me.CheckEmailHtml.UseVisualStyleBackColor = True
        '
        'txtemail
        '
        Me.txtemail.FormattingEnabled = True
        Me.txtemail.Items.AddRange(New Object() {"", "ACBR", "sistema@envios.example "})
        Me.txtemail.Location = New System.Drawing.Point(73, 29)
        Me.txtemail.Name = "txtemail"
        Me.txtemail.Size = New System.Drawing.Size(245, 21)
        Me.txtemail.TabIndex = 42
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(24, 215)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(34, 13)
        Me.Label28.TabIndex = 16
        Me.Label28.Text = "Cópia"
        '
        'TxtCópia
        '
        Me.TxtCópia.Location = New System.Drawing.Point(73, 208)
        Me.TxtCópia.Name = "TxtCópia"
        Me.TxtCópia.Size = New System.Drawing.Size(245, 20)
        Me.TxtCópia.TabIndex = 15
        '
        'TxtTimeOut
        '
        Me.TxtTimeOut.Location = New System.Drawing.Point(73, 159)
        Me.TxtTimeOut.Name = "TxtTimeOut"
        Me.TxtTimeOut.Size = New System.Drawing.Size(245, 20)
        Me.TxtTimeOut.TabIndex = 14
        '
        'TxtPorta
        '
        Me.TxtPorta.Location = New System.Drawing.Point(73, 134)
        Me.TxtPorta.Name = "TxtPorta"
        Me.TxtPorta.Size = New System.Drawing.Size(245, 20)
        Me.TxtPorta.TabIndex = 13
        '
        'TxtSMTP
        '
        Me.TxtSMTP.Location = New System.Drawing.Point(73, 108)
        Me.TxtSMTP.Name = "TxtSMTP"
        Me.TxtSMTP.Size = New System.Drawing.Size(245, 20)
        Me.TxtSMTP.TabIndex = 12
        '
        'TxtSenha
        '
        Me.TxtSenha.Location = New System.Drawing.Point(74, 82)
        Me.TxtSenha.Name = "TxtSenha"
        Me.TxtSenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtSenha.Size = New System.Drawing.Size(245, 20)
        Me.TxtSenha.TabIndex = 11
        '
        'TxtUsuario
        '
        Me.TxtUsuario.Location = New System.Drawing.Point(73, 56)
        Me.TxtUsuario.Name = "TxtUsuario"
        Me.TxtUsuario.Size = New System.Drawing.Size(245, 20)
        Me.TxtUsuario.TabIndex = 10
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(24, 63)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(43, 13)
        Me.Label27.TabIndex = 9
        Me.Label27.Text = "Usuário"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(24, 187)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(27, 13)
        Me.Label26.TabIndex = 8
        Me.Label26.Text = "SSL"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(24, 162)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(47, 13)
        Me.Label25.TabIndex = 7
        Me.Label25.Text = "TimeOut"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(24, 140)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(32, 13)
        Me.Label24.TabIndex = 6
        Me.Label24.Text = "Porta"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(24, 115)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(37, 13)
        Me.Label23.TabIndex = 5
        Me.Label23.Text = "SMTP"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(24, 89)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(38, 13)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "Senha"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(24, 37)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(34, 13)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "e-mail"
        '
        'CheckSSL
        '
        Me.CheckSSL.AutoSize = True
        Me.CheckSSL.Location = New System.Drawing.Point(74, 185)
        Me.CheckSSL.Name = "CheckSSL"
        Me.CheckSSL.Size = New System.Drawing.Size(15, 14)
        Me.CheckSSL.TabIndex = 0
        Me.CheckSSL.UseVisualStyleBackColor = True
        '
        'FrmConfiguraçãoINI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(477, 601)
        Me.ControlBox = False
        Me.Controls.Add(Me.AbaImpostos)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Name = "FrmConfiguraçãoINI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuração"
        Me.AbaImpostos.ResumeLayout(False)
        Me.Impostos.ResumeLayout(False)
        Me.Impostos.PerformLayout()
        Me.Diversos.ResumeLayout(False)
        Me.Diversos.PerformLayout()
        Me.Monitor.ResumeLayout(False)
        Me.Monitor.PerformLayout()
        Me.Danfe.ResumeLayout(False)
        Me.Danfe.PerformLayout()
        Me.Impressão.ResumeLayout(False)
        Me.Impressão.PerformLayout()
        Me.Certificado.ResumeLayout(False)
        Me.Certificado.PerformLayout()
        Me.email.ResumeLayout(False)
        Me.email.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
