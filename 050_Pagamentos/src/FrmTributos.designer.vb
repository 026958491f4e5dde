Partial Class FrmTributos
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTributos))
        Me.ComboCodTributo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboTiposDePagamento = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboFormasPagamento = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboFinalidadeLote = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComboHistPadrão = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupFGTS = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtFGTSConectSocialDC = New System.Windows.Forms.TextBox()
        Me.txtFGTSConectSocial = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtFGTSBarras = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtFGTSSimples = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtFGTSQtdeFunc = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtFGTSAliqFGTS = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtFGTSCompetência = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtFGTSNome = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtFGTSValorTotal = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtFGTSJuros = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtFGTSMulta = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtFGTSValorPrincipal = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtFGTSVencimento = New System.Windows.Forms.DateTimePicker()
        Me.txtFGTSID = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.comboFGTSCodReceita = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtFGTSCnpj = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.GroupDARF = New System.Windows.Forms.GroupBox()
        Me.txtDARFNome = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TxtDARFApuração = New System.Windows.Forms.DateTimePicker()
        Me.TxtDARFCodReceita = New System.Windows.Forms.ComboBox()
        Me.TxtDARFReferência = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtDARFValorTotal = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtDARFJuros = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtDARFMulta = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtDARFValorPrincipal = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtDARFVencimento = New System.Windows.Forms.DateTimePicker()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TxtDARFCNPJ = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.GroupGPS = New System.Windows.Forms.GroupBox()
        Me.comboGPSCodPagto = New System.Windows.Forms.ComboBox()
        Me.txtGPSNome = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtGPSValorTotal = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtGPSMultaJuros = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtGPSValorOutros = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtGPSValorPrincipal = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtGPSVencimento = New System.Windows.Forms.DateTimePicker()
        Me.txtGPSCompetencia = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtGPSIdentificador = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtGNRECodBarras = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtDPVATPagamento = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ComboDPVATPagamentos = New System.Windows.Forms.ComboBox()
        Me.TxtDPVATUF = New System.Windows.Forms.ComboBox()
        Me.TxtDPVATCodMun = New System.Windows.Forms.TextBox()
        Me.TxtDPVATPlaca = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TxtDPVATExercicio = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TxtDPVATNome = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtDPVATValorPago = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtDPVATJuros = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TxtDPVATDesconto = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TxtDPVATValorTotal = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.TxtDPVATVencimento = New System.Windows.Forms.DateTimePicker()
        Me.TxtDPVATRenavan = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.TxtDPVATCNPJ = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TxtNumDoc = New System.Windows.Forms.TextBox()
        Me.txtIdFornecedor = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupGare = New System.Windows.Forms.GroupBox()
        Me.txtGAREParcelaNotificação = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.txtGAREDivEtiqueta = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.txtGAREIEstadual = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.txtGARENome = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.ComboGARECodReceita = New System.Windows.Forms.ComboBox()
        Me.txtGAREReferência = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtGAREVAlorTotal = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtGAREJuros = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtGAREMulta = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txtGAREValorPrincipal = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.txtGAREVencimento = New System.Windows.Forms.DateTimePicker()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtGARECNPJ = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.GroupGNRE = New System.Windows.Forms.GroupBox()
        Me.ComboGNRECodReceita = New System.Windows.Forms.ComboBox()
        Me.txtGNRENome = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.txtGNRETotal = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.txtGNREMultaJuros = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.txtGNREVrOutras = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.txtGNREValor = New System.Windows.Forms.TextBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.txtGNREVencimento = New System.Windows.Forms.DateTimePicker()
        Me.txtGNREReferência = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.txtGNRECNPJ = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupFGTS.SuspendLayout()
        Me.GroupDARF.SuspendLayout()
        Me.GroupGPS.SuspendLayout()
        Me.txtGNRECodBarras.SuspendLayout()
        Me.GroupGare.SuspendLayout()
        Me.GroupGNRE.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboCodTributo
        '
        Me.ComboCodTributo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCodTributo.FormattingEnabled = True
        Me.ComboCodTributo.Items.AddRange(New Object() {"00 - GNRE/Tributos Código de Barras", "01 - GPS", "02 - DARF", "03 - DARF SIMPLES", "04 - DARJ", "05 - GARE", "07 - IPVA", "08 - DPVAT", "11 - FGTS-GEFIP"})
        Me.ComboCodTributo.Location = New System.Drawing.Point(109, 4)
        Me.ComboCodTributo.Name = "ComboCodTributo"
        Me.ComboCodTributo.Size = New System.Drawing.Size(298, 21)
        Me.ComboCodTributo.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Código do Tributo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Tipos de Pagamento"
        '
        'ComboTiposDePagamento
        '
        Me.ComboTiposDePagamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTiposDePagamento.FormattingEnabled = True
        Me.ComboTiposDePagamento.Items.AddRange(New Object() {"10 - Dividendos ", "15 - Debêntures ", "20 - Fornecedores ", "22 - TRIBUTOS ", "30 - Salários ", "40 - Fundos de Investimentos ", "50 - Sinistros DE Seguros ", "60 - Despesas Viajante em Trânsito ", "80 - Representantes Autorizados ", "90 - Benefícios ", "98 - Diversos"})
        Me.ComboTiposDePagamento.Location = New System.Drawing.Point(132, 18)
        Me.ComboTiposDePagamento.Name = "ComboTiposDePagamento"
        Me.ComboTiposDePagamento.Size = New System.Drawing.Size(203, 21)
        Me.ComboTiposDePagamento.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Formas de Pagamento"
        '
        'ComboFormasPagamento
        '
        Me.ComboFormasPagamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFormasPagamento.FormattingEnabled = True
        Me.ComboFormasPagamento.Items.AddRange(New Object() {"01 - CRÉDITO EM CONTA CORRENTE NO ITAÚ ", "02 - CHEQUE PAGAMENTO/ADMINISTRATIVO ", "03 - DOC ""C "" ", "05 - CRÉDITO EM CONTA POUPANÇA NO ITAÚ ", "06 - CRÉDITO EM CONTA CORRENTE DE MESMA TITULARIDADE ", "07 - DOC ""D "" ", "10 - ORDEM DE PAGAMENTO À DISPOSIÇÃO ", "11 - ORDEM DE PAGAMENTO DE ACERTO – SOMENTE RETORNO - VER OBSERVAÇÃO ABAIXO ", "13 - PAGAMENTO DE CONCESSIONÁRIAS  ", "16 - DARF NORMAL ", "17 - GPS - GUIA DA PREVIDÊNCIA SOCIAL ", "18 - DARF SIMPLES ", "19 - IPTU/ISS/OUTROS TRIBUTOS MUNICIPAIS ", "21 - DARJ ", "22 GARE – SP ICMS", "25 IPVA 27 DPVAT ", "30 PAGAMENTO DE TÍTULOS EM COBRANÇA NO ITAÚ ", "31 PAGAMENTO DE TÍTULOS EM COBRANÇA EM OUTROS BANCOS ", "32 NOTA FISCAL – LIQUIDAÇÃO ELETRÔNICA ", "35 FGTS – GFIP ", "41 TED – OUTRO TITULAR ", "43 TED – MESMO TITULAR ", "60 CARTÃO SALÁRIO ", "91 GNRE E TRIBUTOS COM CÓDIGO DE BARRAS"})
        Me.ComboFormasPagamento.Location = New System.Drawing.Point(132, 48)
        Me.ComboFormasPagamento.Name = "ComboFormasPagamento"
        Me.ComboFormasPagamento.Size = New System.Drawing.Size(203, 21)
        Me.ComboFormasPagamento.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Finalidade Lote"
        '
        'ComboFinalidadeLote
        '
        Me.ComboFinalidadeLote.FormattingEnabled = True
        Me.ComboFinalidadeLote.Items.AddRange(New Object() {"01 - Folha Mensal ", "02 - Folha Quinzenal", "03 - Folha Complementar ", "04 - 13º Salário", "05 - Participação de Resultados ", "06 - Informe de Rendimentos", "07 - Férias ", "08 - Rescisão ", "09 - Rescisão Complementar ", "10 - Outros ", "85 - Débito Conta Investimento"})
        Me.ComboFinalidadeLote.Location = New System.Drawing.Point(132, 101)
        Me.ComboFinalidadeLote.Name = "ComboFinalidadeLote"
        Me.ComboFinalidadeLote.Size = New System.Drawing.Size(203, 21)
        Me.ComboFinalidadeLote.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 82)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Histórico Padrão"
        '
        'ComboHistPadrão
        '
        Me.ComboHistPadrão.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboHistPadrão.FormattingEnabled = True
        Me.ComboHistPadrão.Items.AddRange(New Object() {"HP01 - PAGTO SALARIO ", "HP02 - PAGTO FÉRIAS ", "HP03 - PAGTO 13. SALARIO ", "HP04 - PAGTO BONUS ", "HP05 - PAGTO COMISSOES ", "HP06 - PAGTO ADIANT SALARIAL ", "HP07 - PAGTO RESCIS CONTRATUAL ", "HP08 - PAGTO VALE TRANSPORTE ", "HP09 - PAGTO AUXILIO ALIMENT ", "HP10 - PAGTO PENSAO ALIMENTICIA ", "HP11 - PAGTO BOLSA ESTAGIO ", "HP12 - PAGTO BOLSA AUXILIO ", "HP13 - PAGTO EM CONTA CORRENTE ", "HP14 - PAGTO REMUNERACAO"})
        Me.ComboHistPadrão.Location = New System.Drawing.Point(132, 74)
        Me.ComboHistPadrão.Name = "ComboHistPadrão"
        Me.ComboHistPadrão.Size = New System.Drawing.Size(203, 21)
        Me.ComboHistPadrão.TabIndex = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.ComboHistPadrão)
        Me.GroupBox1.Controls.Add(Me.ComboFormasPagamento)
        Me.GroupBox1.Controls.Add(Me.ComboTiposDePagamento)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ComboFinalidadeLote)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(387, 135)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Tributos"
        Me.GroupBox1.Visible = False
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(12, 421)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 57)
        Me.Button1.TabIndex = 26
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(332, 421)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 57)
        Me.Button2.TabIndex = 27
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupFGTS
        '
        Me.GroupFGTS.Controls.Add(Me.Label11)
        Me.GroupFGTS.Controls.Add(Me.txtFGTSConectSocialDC)
        Me.GroupFGTS.Controls.Add(Me.txtFGTSConectSocial)
        Me.GroupFGTS.Controls.Add(Me.Label10)
        Me.GroupFGTS.Controls.Add(Me.txtFGTSBarras)
        Me.GroupFGTS.Controls.Add(Me.Label8)
        Me.GroupFGTS.Controls.Add(Me.txtFGTSSimples)
        Me.GroupFGTS.Controls.Add(Me.Label47)
        Me.GroupFGTS.Controls.Add(Me.txtFGTSQtdeFunc)
        Me.GroupFGTS.Controls.Add(Me.Label46)
        Me.GroupFGTS.Controls.Add(Me.txtFGTSAliqFGTS)
        Me.GroupFGTS.Controls.Add(Me.Label34)
        Me.GroupFGTS.Controls.Add(Me.txtFGTSCompetência)
        Me.GroupFGTS.Controls.Add(Me.Label27)
        Me.GroupFGTS.Controls.Add(Me.txtFGTSNome)
        Me.GroupFGTS.Controls.Add(Me.Label24)
        Me.GroupFGTS.Controls.Add(Me.txtFGTSValorTotal)
        Me.GroupFGTS.Controls.Add(Me.Label25)
        Me.GroupFGTS.Controls.Add(Me.txtFGTSJuros)
        Me.GroupFGTS.Controls.Add(Me.Label26)
        Me.GroupFGTS.Controls.Add(Me.txtFGTSMulta)
        Me.GroupFGTS.Controls.Add(Me.Label28)
        Me.GroupFGTS.Controls.Add(Me.txtFGTSValorPrincipal)
        Me.GroupFGTS.Controls.Add(Me.Label29)
        Me.GroupFGTS.Controls.Add(Me.Label30)
        Me.GroupFGTS.Controls.Add(Me.txtFGTSVencimento)
        Me.GroupFGTS.Controls.Add(Me.txtFGTSID)
        Me.GroupFGTS.Controls.Add(Me.Label31)
        Me.GroupFGTS.Controls.Add(Me.comboFGTSCodReceita)
        Me.GroupFGTS.Controls.Add(Me.Label32)
        Me.GroupFGTS.Controls.Add(Me.txtFGTSCnpj)
        Me.GroupFGTS.Controls.Add(Me.Label33)
        Me.GroupFGTS.Location = New System.Drawing.Point(11, 34)
        Me.GroupFGTS.Name = "GroupFGTS"
        Me.GroupFGTS.Size = New System.Drawing.Size(396, 381)
        Me.GroupFGTS.TabIndex = 44
        Me.GroupFGTS.TabStop = False
        Me.GroupFGTS.Text = " FGTS GFIP"
        Me.GroupFGTS.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(307, 348)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(22, 13)
        Me.Label11.TabIndex = 55
        Me.Label11.Text = "DC"
        '
        'txtFGTSConectSocialDC
        '
        Me.txtFGTSConectSocialDC.Location = New System.Drawing.Point(343, 341)
        Me.txtFGTSConectSocialDC.MaxLength = 50
        Me.txtFGTSConectSocialDC.Name = "txtFGTSConectSocialDC"
        Me.txtFGTSConectSocialDC.Size = New System.Drawing.Size(47, 20)
        Me.txtFGTSConectSocialDC.TabIndex = 54
        '
        'txtFGTSConectSocial
        '
        Me.txtFGTSConectSocial.Location = New System.Drawing.Point(107, 341)
        Me.txtFGTSConectSocial.MaxLength = 50
        Me.txtFGTSConectSocial.Name = "txtFGTSConectSocial"
        Me.txtFGTSConectSocial.Size = New System.Drawing.Size(194, 20)
        Me.txtFGTSConectSocial.TabIndex = 52
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(1, 348)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 13)
        Me.Label10.TabIndex = 53
        Me.Label10.Text = "Lacre Conec Social"
        '
        'txtFGTSBarras
        '
        Me.txtFGTSBarras.Location = New System.Drawing.Point(107, 318)
        Me.txtFGTSBarras.MaxLength = 50
        Me.txtFGTSBarras.Name = "txtFGTSBarras"
        Me.txtFGTSBarras.Size = New System.Drawing.Size(283, 20)
        Me.txtFGTSBarras.TabIndex = 50
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(1, 327)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 13)
        Me.Label8.TabIndex = 51
        Me.Label8.Text = "Cod Barras"
        '
        'txtFGTSSimples
        '
        Me.txtFGTSSimples.Location = New System.Drawing.Point(230, 154)
        Me.txtFGTSSimples.Name = "txtFGTSSimples"
        Me.txtFGTSSimples.Size = New System.Drawing.Size(160, 20)
        Me.txtFGTSSimples.TabIndex = 16
        Me.txtFGTSSimples.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(6, 160)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(43, 13)
        Me.Label47.TabIndex = 49
        Me.Label47.Text = "Simples"
        '
        'txtFGTSQtdeFunc
        '
        Me.txtFGTSQtdeFunc.Location = New System.Drawing.Point(230, 131)
        Me.txtFGTSQtdeFunc.Name = "txtFGTSQtdeFunc"
        Me.txtFGTSQtdeFunc.Size = New System.Drawing.Size(158, 20)
        Me.txtFGTSQtdeFunc.TabIndex = 15
        Me.txtFGTSQtdeFunc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(6, 137)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(96, 13)
        Me.Label46.TabIndex = 47
        Me.Label46.Text = "Qtde. Funcionários"
        '
        'txtFGTSAliqFGTS
        '
        Me.txtFGTSAliqFGTS.Location = New System.Drawing.Point(230, 109)
        Me.txtFGTSAliqFGTS.Name = "txtFGTSAliqFGTS"
        Me.txtFGTSAliqFGTS.Size = New System.Drawing.Size(158, 20)
        Me.txtFGTSAliqFGTS.TabIndex = 14
        Me.txtFGTSAliqFGTS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(6, 115)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(55, 13)
        Me.Label34.TabIndex = 45
        Me.Label34.Text = "Aliq FGTS"
        '
        'txtFGTSCompetência
        '
        Me.txtFGTSCompetência.Location = New System.Drawing.Point(310, 19)
        Me.txtFGTSCompetência.Name = "txtFGTSCompetência"
        Me.txtFGTSCompetência.Size = New System.Drawing.Size(78, 20)
        Me.txtFGTSCompetência.TabIndex = 10
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 25)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(124, 13)
        Me.Label27.TabIndex = 43
        Me.Label27.Text = "Competência (MMAAAA)"
        '
        'txtFGTSNome
        '
        Me.txtFGTSNome.Location = New System.Drawing.Point(107, 295)
        Me.txtFGTSNome.Name = "txtFGTSNome"
        Me.txtFGTSNome.Size = New System.Drawing.Size(283, 20)
        Me.txtFGTSNome.TabIndex = 22
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(1, 302)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(94, 13)
        Me.Label24.TabIndex = 41
        Me.Label24.Text = "Nome Contribuinte"
        '
        'txtFGTSValorTotal
        '
        Me.txtFGTSValorTotal.Location = New System.Drawing.Point(230, 272)
        Me.txtFGTSValorTotal.Name = "txtFGTSValorTotal"
        Me.txtFGTSValorTotal.Size = New System.Drawing.Size(160, 20)
        Me.txtFGTSValorTotal.TabIndex = 21
        Me.txtFGTSValorTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(7, 279)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(58, 13)
        Me.Label25.TabIndex = 39
        Me.Label25.Text = "Valor Total"
        '
        'txtFGTSJuros
        '
        Me.txtFGTSJuros.Location = New System.Drawing.Point(230, 249)
        Me.txtFGTSJuros.Name = "txtFGTSJuros"
        Me.txtFGTSJuros.Size = New System.Drawing.Size(160, 20)
        Me.txtFGTSJuros.TabIndex = 20
        Me.txtFGTSJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(7, 256)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(82, 13)
        Me.Label26.TabIndex = 37
        Me.Label26.Text = "Juros/Encargos"
        '
        'txtFGTSMulta
        '
        Me.txtFGTSMulta.Location = New System.Drawing.Point(230, 227)
        Me.txtFGTSMulta.Name = "txtFGTSMulta"
        Me.txtFGTSMulta.Size = New System.Drawing.Size(160, 20)
        Me.txtFGTSMulta.TabIndex = 19
        Me.txtFGTSMulta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(7, 234)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(33, 13)
        Me.Label28.TabIndex = 33
        Me.Label28.Text = "Multa"
        '
        'txtFGTSValorPrincipal
        '
        Me.txtFGTSValorPrincipal.Location = New System.Drawing.Point(230, 203)
        Me.txtFGTSValorPrincipal.Name = "txtFGTSValorPrincipal"
        Me.txtFGTSValorPrincipal.Size = New System.Drawing.Size(160, 20)
        Me.txtFGTSValorPrincipal.TabIndex = 18
        Me.txtFGTSValorPrincipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(7, 210)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(74, 13)
        Me.Label29.TabIndex = 31
        Me.Label29.Text = "Valor Principal"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(7, 187)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(63, 13)
        Me.Label30.TabIndex = 30
        Me.Label30.Text = "Vencimento"
        '
        'txtFGTSVencimento
        '
        Me.txtFGTSVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtFGTSVencimento.Location = New System.Drawing.Point(282, 180)
        Me.txtFGTSVencimento.Name = "txtFGTSVencimento"
        Me.txtFGTSVencimento.Size = New System.Drawing.Size(106, 20)
        Me.txtFGTSVencimento.TabIndex = 17
        '
        'txtFGTSID
        '
        Me.txtFGTSID.Location = New System.Drawing.Point(230, 88)
        Me.txtFGTSID.Name = "txtFGTSID"
        Me.txtFGTSID.Size = New System.Drawing.Size(158, 20)
        Me.txtFGTSID.TabIndex = 13
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 94)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(86, 13)
        Me.Label31.TabIndex = 27
        Me.Label31.Text = "ID Recolhimento"
        '
        'comboFGTSCodReceita
        '
        Me.comboFGTSCodReceita.Enabled = False
        Me.comboFGTSCodReceita.FormattingEnabled = True
        Me.comboFGTSCodReceita.Location = New System.Drawing.Point(310, 64)
        Me.comboFGTSCodReceita.Name = "comboFGTSCodReceita"
        Me.comboFGTSCodReceita.Size = New System.Drawing.Size(78, 21)
        Me.comboFGTSCodReceita.TabIndex = 12
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 72)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(108, 13)
        Me.Label32.TabIndex = 25
        Me.Label32.Text = "Código Recolhimento"
        '
        'txtFGTSCnpj
        '
        Me.txtFGTSCnpj.Location = New System.Drawing.Point(230, 41)
        Me.txtFGTSCnpj.Name = "txtFGTSCnpj"
        Me.txtFGTSCnpj.Size = New System.Drawing.Size(158, 20)
        Me.txtFGTSCnpj.TabIndex = 11
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(6, 48)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(59, 13)
        Me.Label33.TabIndex = 23
        Me.Label33.Text = "CPF/CNPJ"
        '
        'GroupDARF
        '
        Me.GroupDARF.Controls.Add(Me.txtDARFNome)
        Me.GroupDARF.Controls.Add(Me.Label42)
        Me.GroupDARF.Controls.Add(Me.TxtDARFApuração)
        Me.GroupDARF.Controls.Add(Me.TxtDARFCodReceita)
        Me.GroupDARF.Controls.Add(Me.TxtDARFReferência)
        Me.GroupDARF.Controls.Add(Me.Label15)
        Me.GroupDARF.Controls.Add(Me.txtDARFValorTotal)
        Me.GroupDARF.Controls.Add(Me.Label21)
        Me.GroupDARF.Controls.Add(Me.txtDARFJuros)
        Me.GroupDARF.Controls.Add(Me.Label35)
        Me.GroupDARF.Controls.Add(Me.txtDARFMulta)
        Me.GroupDARF.Controls.Add(Me.Label36)
        Me.GroupDARF.Controls.Add(Me.txtDARFValorPrincipal)
        Me.GroupDARF.Controls.Add(Me.Label37)
        Me.GroupDARF.Controls.Add(Me.Label38)
        Me.GroupDARF.Controls.Add(Me.txtDARFVencimento)
        Me.GroupDARF.Controls.Add(Me.Label39)
        Me.GroupDARF.Controls.Add(Me.TxtDARFCNPJ)
        Me.GroupDARF.Controls.Add(Me.Label40)
        Me.GroupDARF.Controls.Add(Me.Label41)
        Me.GroupDARF.Location = New System.Drawing.Point(11, 34)
        Me.GroupDARF.Name = "GroupDARF"
        Me.GroupDARF.Size = New System.Drawing.Size(395, 321)
        Me.GroupDARF.TabIndex = 46
        Me.GroupDARF.TabStop = False
        Me.GroupDARF.Text = " DARF   / DARF Simples"
        Me.GroupDARF.Visible = False
        '
        'txtDARFNome
        '
        Me.txtDARFNome.Location = New System.Drawing.Point(101, 223)
        Me.txtDARFNome.Name = "txtDARFNome"
        Me.txtDARFNome.Size = New System.Drawing.Size(282, 20)
        Me.txtDARFNome.TabIndex = 39
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(1, 230)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(94, 13)
        Me.Label42.TabIndex = 45
        Me.Label42.Text = "Nome Contribuinte"
        '
        'TxtDARFApuração
        '
        Me.TxtDARFApuração.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDARFApuração.Location = New System.Drawing.Point(277, 14)
        Me.TxtDARFApuração.Name = "TxtDARFApuração"
        Me.TxtDARFApuração.Size = New System.Drawing.Size(106, 20)
        Me.TxtDARFApuração.TabIndex = 30
        '
        'TxtDARFCodReceita
        '
        Me.TxtDARFCodReceita.FormattingEnabled = True
        Me.TxtDARFCodReceita.Items.AddRange(New Object() {" "})
        Me.TxtDARFCodReceita.Location = New System.Drawing.Point(309, 60)
        Me.TxtDARFCodReceita.MaxLength = 4
        Me.TxtDARFCodReceita.Name = "TxtDARFCodReceita"
        Me.TxtDARFCodReceita.Size = New System.Drawing.Size(74, 21)
        Me.TxtDARFCodReceita.TabIndex = 32
        '
        'TxtDARFReferência
        '
        Me.TxtDARFReferência.Location = New System.Drawing.Point(220, 84)
        Me.TxtDARFReferência.Name = "TxtDARFReferência"
        Me.TxtDARFReferência.Size = New System.Drawing.Size(163, 20)
        Me.TxtDARFReferência.TabIndex = 33
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(0, 91)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(97, 13)
        Me.Label15.TabIndex = 41
        Me.Label15.Text = "Referência (DARF)"
        '
        'txtDARFValorTotal
        '
        Me.txtDARFValorTotal.Location = New System.Drawing.Point(220, 199)
        Me.txtDARFValorTotal.Name = "txtDARFValorTotal"
        Me.txtDARFValorTotal.Size = New System.Drawing.Size(163, 20)
        Me.txtDARFValorTotal.TabIndex = 38
        Me.txtDARFValorTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(0, 206)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(58, 13)
        Me.Label21.TabIndex = 39
        Me.Label21.Text = "Valor Total"
        '
        'txtDARFJuros
        '
        Me.txtDARFJuros.Location = New System.Drawing.Point(220, 176)
        Me.txtDARFJuros.MaxLength = 12
        Me.txtDARFJuros.Name = "txtDARFJuros"
        Me.txtDARFJuros.Size = New System.Drawing.Size(163, 20)
        Me.txtDARFJuros.TabIndex = 37
        Me.txtDARFJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(1, 160)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(33, 13)
        Me.Label35.TabIndex = 35
        Me.Label35.Text = "Multa"
        '
        'txtDARFMulta
        '
        Me.txtDARFMulta.Location = New System.Drawing.Point(220, 153)
        Me.txtDARFMulta.Name = "txtDARFMulta"
        Me.txtDARFMulta.Size = New System.Drawing.Size(163, 20)
        Me.txtDARFMulta.TabIndex = 36
        Me.txtDARFMulta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(1, 184)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(82, 13)
        Me.Label36.TabIndex = 33
        Me.Label36.Text = "Juros/Encargos"
        '
        'txtDARFValorPrincipal
        '
        Me.txtDARFValorPrincipal.Location = New System.Drawing.Point(220, 130)
        Me.txtDARFValorPrincipal.Name = "txtDARFValorPrincipal"
        Me.txtDARFValorPrincipal.Size = New System.Drawing.Size(163, 20)
        Me.txtDARFValorPrincipal.TabIndex = 35
        Me.txtDARFValorPrincipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(1, 137)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(74, 13)
        Me.Label37.TabIndex = 31
        Me.Label37.Text = "Valor Principal"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(1, 115)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(63, 13)
        Me.Label38.TabIndex = 30
        Me.Label38.Text = "Vencimento"
        '
        'txtDARFVencimento
        '
        Me.txtDARFVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDARFVencimento.Location = New System.Drawing.Point(277, 108)
        Me.txtDARFVencimento.Name = "txtDARFVencimento"
        Me.txtDARFVencimento.Size = New System.Drawing.Size(106, 20)
        Me.txtDARFVencimento.TabIndex = 34
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(1, 22)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(109, 13)
        Me.Label39.TabIndex = 27
        Me.Label39.Text = "Período de Apuração"
        '
        'TxtDARFCNPJ
        '
        Me.TxtDARFCNPJ.Location = New System.Drawing.Point(220, 37)
        Me.TxtDARFCNPJ.Name = "TxtDARFCNPJ"
        Me.TxtDARFCNPJ.Size = New System.Drawing.Size(163, 20)
        Me.TxtDARFCNPJ.TabIndex = 31
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(1, 44)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(59, 13)
        Me.Label40.TabIndex = 23
        Me.Label40.Text = "CPF/CNPJ"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(1, 68)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(128, 13)
        Me.Label41.TabIndex = 21
        Me.Label41.Text = "Código da receita (DARF)"
        '
        'GroupGPS
        '
        Me.GroupGPS.Controls.Add(Me.comboGPSCodPagto)
        Me.GroupGPS.Controls.Add(Me.txtGPSNome)
        Me.GroupGPS.Controls.Add(Me.Label23)
        Me.GroupGPS.Controls.Add(Me.txtGPSValorTotal)
        Me.GroupGPS.Controls.Add(Me.Label22)
        Me.GroupGPS.Controls.Add(Me.txtGPSMultaJuros)
        Me.GroupGPS.Controls.Add(Me.Label20)
        Me.GroupGPS.Controls.Add(Me.txtGPSValorOutros)
        Me.GroupGPS.Controls.Add(Me.Label19)
        Me.GroupGPS.Controls.Add(Me.txtGPSValorPrincipal)
        Me.GroupGPS.Controls.Add(Me.Label18)
        Me.GroupGPS.Controls.Add(Me.Label17)
        Me.GroupGPS.Controls.Add(Me.txtGPSVencimento)
        Me.GroupGPS.Controls.Add(Me.txtGPSCompetencia)
        Me.GroupGPS.Controls.Add(Me.Label16)
        Me.GroupGPS.Controls.Add(Me.txtGPSIdentificador)
        Me.GroupGPS.Controls.Add(Me.Label14)
        Me.GroupGPS.Controls.Add(Me.Label13)
        Me.GroupGPS.Location = New System.Drawing.Point(11, 34)
        Me.GroupGPS.Name = "GroupGPS"
        Me.GroupGPS.Size = New System.Drawing.Size(393, 315)
        Me.GroupGPS.TabIndex = 47
        Me.GroupGPS.TabStop = False
        Me.GroupGPS.Text = " GPS "
        Me.GroupGPS.Visible = False
        '
        'comboGPSCodPagto
        '
        Me.comboGPSCodPagto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboGPSCodPagto.FormattingEnabled = True
        Me.comboGPSCodPagto.Items.AddRange(New Object() {"1007 - Contribuinte Individual - Recolhimento Mensal -NIT/PIS/PASEP", "1104 - Contribuinte Individual - Recolhimento Trimestral - NIT/PIS/PASEP", "1406 - Securado Facultativo - Recolhimento Mensal -NIT/PIS/PASEP", "1457 - Securado Facultativo - Recolhimento Trimestral - NIT/PIS/PASEP", "1503 - Securado Especial - Recolhimento Mensal – NIT/PIS/PASEP", "1554 - Securado Especial - Recolhimento Trimestral - NIT/PIS/PASEP", "2003 - Empresas Optantes pelo Simples – CNPJ", "2100 - Empresas em Geral – CNPJ", "2208 - Empresas em Geral – CEI", "2631 - Contribuição retida sobre a NF / Fatura da empresa prestadora de serviço – CNPJ", "2909 - Reclamatória Trabalhista – CNPJ"})
        Me.comboGPSCodPagto.Location = New System.Drawing.Point(116, 17)
        Me.comboGPSCodPagto.Name = "comboGPSCodPagto"
        Me.comboGPSCodPagto.Size = New System.Drawing.Size(271, 21)
        Me.comboGPSCodPagto.TabIndex = 50
        '
        'txtGPSNome
        '
        Me.txtGPSNome.Location = New System.Drawing.Point(116, 204)
        Me.txtGPSNome.Name = "txtGPSNome"
        Me.txtGPSNome.Size = New System.Drawing.Size(271, 20)
        Me.txtGPSNome.TabIndex = 58
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(0, 211)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(94, 13)
        Me.Label23.TabIndex = 41
        Me.Label23.Text = "Nome Contribuinte"
        '
        'txtGPSValorTotal
        '
        Me.txtGPSValorTotal.Location = New System.Drawing.Point(224, 181)
        Me.txtGPSValorTotal.Name = "txtGPSValorTotal"
        Me.txtGPSValorTotal.Size = New System.Drawing.Size(163, 20)
        Me.txtGPSValorTotal.TabIndex = 57
        Me.txtGPSValorTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(0, 188)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(58, 13)
        Me.Label22.TabIndex = 39
        Me.Label22.Text = "Valor Total"
        '
        'txtGPSMultaJuros
        '
        Me.txtGPSMultaJuros.Location = New System.Drawing.Point(224, 158)
        Me.txtGPSMultaJuros.Name = "txtGPSMultaJuros"
        Me.txtGPSMultaJuros.Size = New System.Drawing.Size(163, 20)
        Me.txtGPSMultaJuros.TabIndex = 56
        Me.txtGPSMultaJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(0, 165)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(63, 13)
        Me.Label20.TabIndex = 35
        Me.Label20.Text = "Multa/Juros"
        '
        'txtGPSValorOutros
        '
        Me.txtGPSValorOutros.Location = New System.Drawing.Point(224, 135)
        Me.txtGPSValorOutros.Name = "txtGPSValorOutros"
        Me.txtGPSValorOutros.Size = New System.Drawing.Size(163, 20)
        Me.txtGPSValorOutros.TabIndex = 55
        Me.txtGPSValorOutros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(0, 141)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(101, 13)
        Me.Label19.TabIndex = 33
        Me.Label19.Text = "Vr Outras Entidades"
        '
        'txtGPSValorPrincipal
        '
        Me.txtGPSValorPrincipal.Location = New System.Drawing.Point(224, 112)
        Me.txtGPSValorPrincipal.Name = "txtGPSValorPrincipal"
        Me.txtGPSValorPrincipal.Size = New System.Drawing.Size(163, 20)
        Me.txtGPSValorPrincipal.TabIndex = 54
        Me.txtGPSValorPrincipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(1, 119)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(74, 13)
        Me.Label18.TabIndex = 31
        Me.Label18.Text = "Valor Principal"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(0, 94)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(63, 13)
        Me.Label17.TabIndex = 30
        Me.Label17.Text = "Vencimento"
        '
        'txtGPSVencimento
        '
        Me.txtGPSVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtGPSVencimento.Location = New System.Drawing.Point(281, 87)
        Me.txtGPSVencimento.Name = "txtGPSVencimento"
        Me.txtGPSVencimento.Size = New System.Drawing.Size(106, 20)
        Me.txtGPSVencimento.TabIndex = 53
        '
        'txtGPSCompetencia
        '
        Me.txtGPSCompetencia.Location = New System.Drawing.Point(313, 41)
        Me.txtGPSCompetencia.Name = "txtGPSCompetencia"
        Me.txtGPSCompetencia.Size = New System.Drawing.Size(74, 20)
        Me.txtGPSCompetencia.TabIndex = 51
        Me.txtGPSCompetencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(1, 47)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(124, 13)
        Me.Label16.TabIndex = 27
        Me.Label16.Text = "Competência (MMAAAA)"
        '
        'txtGPSIdentificador
        '
        Me.txtGPSIdentificador.Location = New System.Drawing.Point(224, 63)
        Me.txtGPSIdentificador.Name = "txtGPSIdentificador"
        Me.txtGPSIdentificador.Size = New System.Drawing.Size(163, 20)
        Me.txtGPSIdentificador.TabIndex = 52
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(1, 70)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(65, 13)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "Identificador"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(1, 25)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(97, 13)
        Me.Label13.TabIndex = 21
        Me.Label13.Text = "Código Pagamento"
        '
        'txtGNRECodBarras
        '
        Me.txtGNRECodBarras.Controls.Add(Me.Label2)
        Me.txtGNRECodBarras.Controls.Add(Me.TxtDPVATPagamento)
        Me.txtGNRECodBarras.Controls.Add(Me.Label9)
        Me.txtGNRECodBarras.Controls.Add(Me.ComboDPVATPagamentos)
        Me.txtGNRECodBarras.Controls.Add(Me.TxtDPVATUF)
        Me.txtGNRECodBarras.Controls.Add(Me.TxtDPVATCodMun)
        Me.txtGNRECodBarras.Controls.Add(Me.TxtDPVATPlaca)
        Me.txtGNRECodBarras.Controls.Add(Me.Label48)
        Me.txtGNRECodBarras.Controls.Add(Me.TxtDPVATExercicio)
        Me.txtGNRECodBarras.Controls.Add(Me.Label49)
        Me.txtGNRECodBarras.Controls.Add(Me.TxtDPVATNome)
        Me.txtGNRECodBarras.Controls.Add(Me.Label50)
        Me.txtGNRECodBarras.Controls.Add(Me.txtDPVATValorPago)
        Me.txtGNRECodBarras.Controls.Add(Me.Label51)
        Me.txtGNRECodBarras.Controls.Add(Me.txtDPVATJuros)
        Me.txtGNRECodBarras.Controls.Add(Me.Label52)
        Me.txtGNRECodBarras.Controls.Add(Me.TxtDPVATDesconto)
        Me.txtGNRECodBarras.Controls.Add(Me.Label53)
        Me.txtGNRECodBarras.Controls.Add(Me.TxtDPVATValorTotal)
        Me.txtGNRECodBarras.Controls.Add(Me.Label54)
        Me.txtGNRECodBarras.Controls.Add(Me.Label55)
        Me.txtGNRECodBarras.Controls.Add(Me.TxtDPVATVencimento)
        Me.txtGNRECodBarras.Controls.Add(Me.TxtDPVATRenavan)
        Me.txtGNRECodBarras.Controls.Add(Me.Label56)
        Me.txtGNRECodBarras.Controls.Add(Me.Label57)
        Me.txtGNRECodBarras.Controls.Add(Me.TxtDPVATCNPJ)
        Me.txtGNRECodBarras.Controls.Add(Me.Label58)
        Me.txtGNRECodBarras.Location = New System.Drawing.Point(11, 34)
        Me.txtGNRECodBarras.Name = "txtGNRECodBarras"
        Me.txtGNRECodBarras.Size = New System.Drawing.Size(396, 321)
        Me.txtGNRECodBarras.TabIndex = 50
        Me.txtGNRECodBarras.TabStop = False
        Me.txtGNRECodBarras.Text = "  DPVAT/IPVA"
        Me.txtGNRECodBarras.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 183)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 55
        Me.Label2.Text = "Pagamento"
        '
        'TxtDPVATPagamento
        '
        Me.TxtDPVATPagamento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDPVATPagamento.Location = New System.Drawing.Point(282, 176)
        Me.TxtDPVATPagamento.Name = "TxtDPVATPagamento"
        Me.TxtDPVATPagamento.Size = New System.Drawing.Size(106, 20)
        Me.TxtDPVATPagamento.TabIndex = 78
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 139)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 13)
        Me.Label9.TabIndex = 53
        Me.Label9.Text = "Opção Pagamento"
        '
        'ComboDPVATPagamentos
        '
        Me.ComboDPVATPagamentos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDPVATPagamentos.FormattingEnabled = True
        Me.ComboDPVATPagamentos.Items.AddRange(New Object() {"0 - Pagamento de DPVAT", "1 - Parcela Única com desconto", "2 - Parcela Única sem desconto", "3 - Parcela Nº 1", "4 - Parcela Nº 2", "5 - Parcela Nº 3", "6 - Parcela Nº 4", "7 - Parcela Nº 5", "8 - Parcela Nº 6"})
        Me.ComboDPVATPagamentos.Location = New System.Drawing.Point(230, 132)
        Me.ComboDPVATPagamentos.Name = "ComboDPVATPagamentos"
        Me.ComboDPVATPagamentos.Size = New System.Drawing.Size(158, 21)
        Me.ComboDPVATPagamentos.TabIndex = 76
        '
        'TxtDPVATUF
        '
        Me.TxtDPVATUF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TxtDPVATUF.FormattingEnabled = True
        Me.TxtDPVATUF.Items.AddRange(New Object() {"MG", "RJ", "SP"})
        Me.TxtDPVATUF.Location = New System.Drawing.Point(230, 65)
        Me.TxtDPVATUF.Name = "TxtDPVATUF"
        Me.TxtDPVATUF.Size = New System.Drawing.Size(59, 21)
        Me.TxtDPVATUF.TabIndex = 72
        '
        'TxtDPVATCodMun
        '
        Me.TxtDPVATCodMun.Location = New System.Drawing.Point(295, 65)
        Me.TxtDPVATCodMun.Name = "TxtDPVATCodMun"
        Me.TxtDPVATCodMun.Size = New System.Drawing.Size(93, 20)
        Me.TxtDPVATCodMun.TabIndex = 73
        Me.TxtDPVATCodMun.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtDPVATPlaca
        '
        Me.TxtDPVATPlaca.Location = New System.Drawing.Point(230, 109)
        Me.TxtDPVATPlaca.Name = "TxtDPVATPlaca"
        Me.TxtDPVATPlaca.Size = New System.Drawing.Size(158, 20)
        Me.TxtDPVATPlaca.TabIndex = 75
        Me.TxtDPVATPlaca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(6, 115)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(34, 13)
        Me.Label48.TabIndex = 45
        Me.Label48.Text = "Placa"
        '
        'TxtDPVATExercicio
        '
        Me.TxtDPVATExercicio.Location = New System.Drawing.Point(310, 19)
        Me.TxtDPVATExercicio.Name = "TxtDPVATExercicio"
        Me.TxtDPVATExercicio.Size = New System.Drawing.Size(78, 20)
        Me.TxtDPVATExercicio.TabIndex = 70
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(6, 25)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(52, 13)
        Me.Label49.TabIndex = 43
        Me.Label49.Text = "Exercício"
        '
        'TxtDPVATNome
        '
        Me.TxtDPVATNome.Location = New System.Drawing.Point(116, 291)
        Me.TxtDPVATNome.Name = "TxtDPVATNome"
        Me.TxtDPVATNome.Size = New System.Drawing.Size(274, 20)
        Me.TxtDPVATNome.TabIndex = 83
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(7, 294)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(94, 13)
        Me.Label50.TabIndex = 41
        Me.Label50.Text = "Nome Contribuinte"
        '
        'txtDPVATValorPago
        '
        Me.txtDPVATValorPago.Location = New System.Drawing.Point(230, 268)
        Me.txtDPVATValorPago.Name = "txtDPVATValorPago"
        Me.txtDPVATValorPago.Size = New System.Drawing.Size(160, 20)
        Me.txtDPVATValorPago.TabIndex = 82
        Me.txtDPVATValorPago.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(7, 275)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(88, 13)
        Me.Label51.TabIndex = 39
        Me.Label51.Text = "Valor Pagamento"
        '
        'txtDPVATJuros
        '
        Me.txtDPVATJuros.Location = New System.Drawing.Point(230, 244)
        Me.txtDPVATJuros.Name = "txtDPVATJuros"
        Me.txtDPVATJuros.Size = New System.Drawing.Size(160, 20)
        Me.txtDPVATJuros.TabIndex = 81
        Me.txtDPVATJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(7, 251)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(82, 13)
        Me.Label52.TabIndex = 37
        Me.Label52.Text = "Juros/Encargos"
        '
        'TxtDPVATDesconto
        '
        Me.TxtDPVATDesconto.Location = New System.Drawing.Point(230, 221)
        Me.TxtDPVATDesconto.Name = "TxtDPVATDesconto"
        Me.TxtDPVATDesconto.Size = New System.Drawing.Size(160, 20)
        Me.TxtDPVATDesconto.TabIndex = 80
        Me.TxtDPVATDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(7, 231)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(53, 13)
        Me.Label53.TabIndex = 33
        Me.Label53.Text = "Desconto"
        '
        'TxtDPVATValorTotal
        '
        Me.TxtDPVATValorTotal.Location = New System.Drawing.Point(230, 198)
        Me.TxtDPVATValorTotal.Name = "TxtDPVATValorTotal"
        Me.TxtDPVATValorTotal.Size = New System.Drawing.Size(160, 20)
        Me.TxtDPVATValorTotal.TabIndex = 79
        Me.TxtDPVATValorTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(7, 205)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(74, 13)
        Me.Label54.TabIndex = 31
        Me.Label54.Text = "Valor Principal"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(7, 162)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(63, 13)
        Me.Label55.TabIndex = 30
        Me.Label55.Text = "Vencimento"
        '
        'TxtDPVATVencimento
        '
        Me.TxtDPVATVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDPVATVencimento.Location = New System.Drawing.Point(282, 155)
        Me.TxtDPVATVencimento.Name = "TxtDPVATVencimento"
        Me.TxtDPVATVencimento.Size = New System.Drawing.Size(106, 20)
        Me.TxtDPVATVencimento.TabIndex = 77
        '
        'TxtDPVATRenavan
        '
        Me.TxtDPVATRenavan.Location = New System.Drawing.Point(230, 88)
        Me.TxtDPVATRenavan.Name = "TxtDPVATRenavan"
        Me.TxtDPVATRenavan.Size = New System.Drawing.Size(158, 20)
        Me.TxtDPVATRenavan.TabIndex = 74
        Me.TxtDPVATRenavan.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.TxtDPVATRenavan, "RENAVAM 9 dígitos para fabricação até 01/04/2013, após 12 dígitos.")
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(6, 94)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(51, 13)
        Me.Label56.TabIndex = 27
        Me.Label56.Text = "Renavan"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(6, 72)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(115, 13)
        Me.Label57.TabIndex = 25
        Me.Label57.Text = "UF / Código Município"
        '
        'TxtDPVATCNPJ
        '
        Me.TxtDPVATCNPJ.Location = New System.Drawing.Point(230, 41)
        Me.TxtDPVATCNPJ.Name = "TxtDPVATCNPJ"
        Me.TxtDPVATCNPJ.Size = New System.Drawing.Size(158, 20)
        Me.TxtDPVATCNPJ.TabIndex = 71
        Me.TxtDPVATCNPJ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(6, 48)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(59, 13)
        Me.Label58.TabIndex = 23
        Me.Label58.Text = "CPF/CNPJ"
        '
        'TxtNumDoc
        '
        Me.TxtNumDoc.Location = New System.Drawing.Point(132, 426)
        Me.TxtNumDoc.Name = "TxtNumDoc"
        Me.TxtNumDoc.Size = New System.Drawing.Size(78, 20)
        Me.TxtNumDoc.TabIndex = 71
        Me.TxtNumDoc.Visible = False
        '
        'txtIdFornecedor
        '
        Me.txtIdFornecedor.Location = New System.Drawing.Point(132, 452)
        Me.txtIdFornecedor.Name = "txtIdFornecedor"
        Me.txtIdFornecedor.Size = New System.Drawing.Size(78, 20)
        Me.txtIdFornecedor.TabIndex = 72
        Me.txtIdFornecedor.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(575, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 13)
        Me.Label7.TabIndex = 84
        Me.Label7.Text = "location = 11;34"
        '
        'GroupGare
        '
        Me.GroupGare.Controls.Add(Me.txtGAREParcelaNotificação)
        Me.GroupGare.Controls.Add(Me.Label67)
        Me.GroupGare.Controls.Add(Me.txtGAREDivEtiqueta)
        Me.GroupGare.Controls.Add(Me.Label66)
        Me.GroupGare.Controls.Add(Me.txtGAREIEstadual)
        Me.GroupGare.Controls.Add(Me.Label65)
        Me.GroupGare.Controls.Add(Me.txtGARENome)
        Me.GroupGare.Controls.Add(Me.Label12)
        Me.GroupGare.Controls.Add(Me.DateTimePicker1)
        Me.GroupGare.Controls.Add(Me.ComboGARECodReceita)
        Me.GroupGare.Controls.Add(Me.txtGAREReferência)
        Me.GroupGare.Controls.Add(Me.Label43)
        Me.GroupGare.Controls.Add(Me.txtGAREVAlorTotal)
        Me.GroupGare.Controls.Add(Me.Label44)
        Me.GroupGare.Controls.Add(Me.txtGAREJuros)
        Me.GroupGare.Controls.Add(Me.Label45)
        Me.GroupGare.Controls.Add(Me.txtGAREMulta)
        Me.GroupGare.Controls.Add(Me.Label59)
        Me.GroupGare.Controls.Add(Me.txtGAREValorPrincipal)
        Me.GroupGare.Controls.Add(Me.Label60)
        Me.GroupGare.Controls.Add(Me.Label61)
        Me.GroupGare.Controls.Add(Me.txtGAREVencimento)
        Me.GroupGare.Controls.Add(Me.Label62)
        Me.GroupGare.Controls.Add(Me.txtGARECNPJ)
        Me.GroupGare.Controls.Add(Me.Label63)
        Me.GroupGare.Controls.Add(Me.Label64)
        Me.GroupGare.Location = New System.Drawing.Point(11, 34)
        Me.GroupGare.Name = "GroupGare"
        Me.GroupGare.Size = New System.Drawing.Size(395, 339)
        Me.GroupGare.TabIndex = 47
        Me.GroupGare.TabStop = False
        Me.GroupGare.Text = " GARE "
        Me.GroupGare.Visible = False
        '
        'txtGAREParcelaNotificação
        '
        Me.txtGAREParcelaNotificação.Location = New System.Drawing.Point(220, 153)
        Me.txtGAREParcelaNotificação.Name = "txtGAREParcelaNotificação"
        Me.txtGAREParcelaNotificação.Size = New System.Drawing.Size(163, 20)
        Me.txtGAREParcelaNotificação.TabIndex = 36
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(2, 160)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(102, 13)
        Me.Label67.TabIndex = 51
        Me.Label67.Text = "Parcela/Notificação"
        '
        'txtGAREDivEtiqueta
        '
        Me.txtGAREDivEtiqueta.Location = New System.Drawing.Point(220, 129)
        Me.txtGAREDivEtiqueta.Name = "txtGAREDivEtiqueta"
        Me.txtGAREDivEtiqueta.Size = New System.Drawing.Size(163, 20)
        Me.txtGAREDivEtiqueta.TabIndex = 35
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(0, 136)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(108, 13)
        Me.Label66.TabIndex = 49
        Me.Label66.Text = "Divida Ativa/Etiqueta"
        '
        'txtGAREIEstadual
        '
        Me.txtGAREIEstadual.Location = New System.Drawing.Point(220, 60)
        Me.txtGAREIEstadual.Name = "txtGAREIEstadual"
        Me.txtGAREIEstadual.Size = New System.Drawing.Size(163, 20)
        Me.txtGAREIEstadual.TabIndex = 32
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(1, 67)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(74, 13)
        Me.Label65.TabIndex = 46
        Me.Label65.Text = "Insc. Estadual"
        '
        'txtGARENome
        '
        Me.txtGARENome.Location = New System.Drawing.Point(101, 297)
        Me.txtGARENome.Name = "txtGARENome"
        Me.txtGARENome.Size = New System.Drawing.Size(282, 20)
        Me.txtGARENome.TabIndex = 42
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(1, 304)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(94, 13)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "Nome Contribuinte"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(277, 14)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(106, 20)
        Me.DateTimePicker1.TabIndex = 30
        '
        'ComboGARECodReceita
        '
        Me.ComboGARECodReceita.FormattingEnabled = True
        Me.ComboGARECodReceita.Items.AddRange(New Object() {" "})
        Me.ComboGARECodReceita.Location = New System.Drawing.Point(309, 82)
        Me.ComboGARECodReceita.MaxLength = 4
        Me.ComboGARECodReceita.Name = "ComboGARECodReceita"
        Me.ComboGARECodReceita.Size = New System.Drawing.Size(74, 21)
        Me.ComboGARECodReceita.TabIndex = 33
        '
        'txtGAREReferência
        '
        Me.txtGAREReferência.Location = New System.Drawing.Point(220, 106)
        Me.txtGAREReferência.Name = "txtGAREReferência"
        Me.txtGAREReferência.Size = New System.Drawing.Size(163, 20)
        Me.txtGAREReferência.TabIndex = 34
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(0, 113)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(59, 13)
        Me.Label43.TabIndex = 41
        Me.Label43.Text = "Referência"
        '
        'txtGAREVAlorTotal
        '
        Me.txtGAREVAlorTotal.Location = New System.Drawing.Point(220, 272)
        Me.txtGAREVAlorTotal.Name = "txtGAREVAlorTotal"
        Me.txtGAREVAlorTotal.Size = New System.Drawing.Size(163, 20)
        Me.txtGAREVAlorTotal.TabIndex = 41
        Me.txtGAREVAlorTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(0, 279)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(58, 13)
        Me.Label44.TabIndex = 39
        Me.Label44.Text = "Valor Total"
        '
        'txtGAREJuros
        '
        Me.txtGAREJuros.Location = New System.Drawing.Point(220, 248)
        Me.txtGAREJuros.MaxLength = 12
        Me.txtGAREJuros.Name = "txtGAREJuros"
        Me.txtGAREJuros.Size = New System.Drawing.Size(163, 20)
        Me.txtGAREJuros.TabIndex = 40
        Me.txtGAREJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(1, 233)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(33, 13)
        Me.Label45.TabIndex = 35
        Me.Label45.Text = "Multa"
        '
        'txtGAREMulta
        '
        Me.txtGAREMulta.Location = New System.Drawing.Point(220, 224)
        Me.txtGAREMulta.Name = "txtGAREMulta"
        Me.txtGAREMulta.Size = New System.Drawing.Size(163, 20)
        Me.txtGAREMulta.TabIndex = 39
        Me.txtGAREMulta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(1, 255)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(82, 13)
        Me.Label59.TabIndex = 33
        Me.Label59.Text = "Juros/Encargos"
        '
        'txtGAREValorPrincipal
        '
        Me.txtGAREValorPrincipal.Location = New System.Drawing.Point(220, 200)
        Me.txtGAREValorPrincipal.Name = "txtGAREValorPrincipal"
        Me.txtGAREValorPrincipal.Size = New System.Drawing.Size(163, 20)
        Me.txtGAREValorPrincipal.TabIndex = 38
        Me.txtGAREValorPrincipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(1, 208)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(74, 13)
        Me.Label60.TabIndex = 31
        Me.Label60.Text = "Valor Principal"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(1, 186)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(63, 13)
        Me.Label61.TabIndex = 30
        Me.Label61.Text = "Vencimento"
        '
        'txtGAREVencimento
        '
        Me.txtGAREVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtGAREVencimento.Location = New System.Drawing.Point(277, 177)
        Me.txtGAREVencimento.Name = "txtGAREVencimento"
        Me.txtGAREVencimento.Size = New System.Drawing.Size(106, 20)
        Me.txtGAREVencimento.TabIndex = 37
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(1, 22)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(109, 13)
        Me.Label62.TabIndex = 27
        Me.Label62.Text = "Período de Apuração"
        '
        'txtGARECNPJ
        '
        Me.txtGARECNPJ.Location = New System.Drawing.Point(220, 37)
        Me.txtGARECNPJ.Name = "txtGARECNPJ"
        Me.txtGARECNPJ.Size = New System.Drawing.Size(163, 20)
        Me.txtGARECNPJ.TabIndex = 31
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(1, 44)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(59, 13)
        Me.Label63.TabIndex = 23
        Me.Label63.Text = "CPF/CNPJ"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(1, 90)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(90, 13)
        Me.Label64.TabIndex = 21
        Me.Label64.Text = "Código da receita"
        '
        'GroupGNRE
        '
        Me.GroupGNRE.Controls.Add(Me.TextBox1)
        Me.GroupGNRE.Controls.Add(Me.Label77)
        Me.GroupGNRE.Controls.Add(Me.ComboGNRECodReceita)
        Me.GroupGNRE.Controls.Add(Me.txtGNRENome)
        Me.GroupGNRE.Controls.Add(Me.Label68)
        Me.GroupGNRE.Controls.Add(Me.txtGNRETotal)
        Me.GroupGNRE.Controls.Add(Me.Label69)
        Me.GroupGNRE.Controls.Add(Me.txtGNREMultaJuros)
        Me.GroupGNRE.Controls.Add(Me.Label70)
        Me.GroupGNRE.Controls.Add(Me.txtGNREVrOutras)
        Me.GroupGNRE.Controls.Add(Me.Label71)
        Me.GroupGNRE.Controls.Add(Me.txtGNREValor)
        Me.GroupGNRE.Controls.Add(Me.Label72)
        Me.GroupGNRE.Controls.Add(Me.Label73)
        Me.GroupGNRE.Controls.Add(Me.txtGNREVencimento)
        Me.GroupGNRE.Controls.Add(Me.txtGNREReferência)
        Me.GroupGNRE.Controls.Add(Me.Label74)
        Me.GroupGNRE.Controls.Add(Me.txtGNRECNPJ)
        Me.GroupGNRE.Controls.Add(Me.Label75)
        Me.GroupGNRE.Controls.Add(Me.Label76)
        Me.GroupGNRE.Location = New System.Drawing.Point(11, 34)
        Me.GroupGNRE.Name = "GroupGNRE"
        Me.GroupGNRE.Size = New System.Drawing.Size(393, 315)
        Me.GroupGNRE.TabIndex = 59
        Me.GroupGNRE.TabStop = False
        Me.GroupGNRE.Text = " GNRE/Impostos Estaduais"
        Me.GroupGNRE.Visible = False
        '
        'ComboGNRECodReceita
        '
        Me.ComboGNRECodReceita.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboGNRECodReceita.FormattingEnabled = True
        Me.ComboGNRECodReceita.Items.AddRange(New Object() {"1007 - Contribuinte Individual - Recolhimento Mensal -NIT/PIS/PASEP", "1104 - Contribuinte Individual - Recolhimento Trimestral - NIT/PIS/PASEP", "1406 - Securado Facultativo - Recolhimento Mensal -NIT/PIS/PASEP", "1457 - Securado Facultativo - Recolhimento Trimestral - NIT/PIS/PASEP", "1503 - Securado Especial - Recolhimento Mensal – NIT/PIS/PASEP", "1554 - Securado Especial - Recolhimento Trimestral - NIT/PIS/PASEP", "2003 - Empresas Optantes pelo Simples – CNPJ", "2100 - Empresas em Geral – CNPJ", "2208 - Empresas em Geral – CEI", "2631 - Contribuição retida sobre a NF / Fatura da empresa prestadora de serviço – CNPJ", "2909 - Reclamatória Trabalhista – CNPJ"})
        Me.ComboGNRECodReceita.Location = New System.Drawing.Point(116, 17)
        Me.ComboGNRECodReceita.Name = "ComboGNRECodReceita"
        Me.ComboGNRECodReceita.Size = New System.Drawing.Size(271, 21)
        Me.ComboGNRECodReceita.TabIndex = 50
        '
        'txtGNRENome
        '
        Me.txtGNRENome.Location = New System.Drawing.Point(116, 204)
        Me.txtGNRENome.Name = "txtGNRENome"
        Me.txtGNRENome.Size = New System.Drawing.Size(271, 20)
        Me.txtGNRENome.TabIndex = 58
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(0, 211)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(94, 13)
        Me.Label68.TabIndex = 41
        Me.Label68.Text = "Nome Contribuinte"
        '
        'txtGNRETotal
        '
        Me.txtGNRETotal.Location = New System.Drawing.Point(224, 181)
        Me.txtGNRETotal.Name = "txtGNRETotal"
        Me.txtGNRETotal.Size = New System.Drawing.Size(163, 20)
        Me.txtGNRETotal.TabIndex = 57
        Me.txtGNRETotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(0, 188)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(58, 13)
        Me.Label69.TabIndex = 39
        Me.Label69.Text = "Valor Total"
        '
        'txtGNREMultaJuros
        '
        Me.txtGNREMultaJuros.Location = New System.Drawing.Point(224, 158)
        Me.txtGNREMultaJuros.Name = "txtGNREMultaJuros"
        Me.txtGNREMultaJuros.Size = New System.Drawing.Size(163, 20)
        Me.txtGNREMultaJuros.TabIndex = 56
        Me.txtGNREMultaJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(0, 165)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(63, 13)
        Me.Label70.TabIndex = 35
        Me.Label70.Text = "Multa/Juros"
        '
        'txtGNREVrOutras
        '
        Me.txtGNREVrOutras.Location = New System.Drawing.Point(224, 135)
        Me.txtGNREVrOutras.Name = "txtGNREVrOutras"
        Me.txtGNREVrOutras.Size = New System.Drawing.Size(163, 20)
        Me.txtGNREVrOutras.TabIndex = 55
        Me.txtGNREVrOutras.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(0, 141)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(101, 13)
        Me.Label71.TabIndex = 33
        Me.Label71.Text = "Vr Outras Entidades"
        '
        'txtGNREValor
        '
        Me.txtGNREValor.Location = New System.Drawing.Point(224, 112)
        Me.txtGNREValor.Name = "txtGNREValor"
        Me.txtGNREValor.Size = New System.Drawing.Size(163, 20)
        Me.txtGNREValor.TabIndex = 54
        Me.txtGNREValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(1, 119)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(74, 13)
        Me.Label72.TabIndex = 31
        Me.Label72.Text = "Valor Principal"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(0, 94)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(63, 13)
        Me.Label73.TabIndex = 30
        Me.Label73.Text = "Vencimento"
        '
        'txtGNREVencimento
        '
        Me.txtGNREVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtGNREVencimento.Location = New System.Drawing.Point(281, 87)
        Me.txtGNREVencimento.Name = "txtGNREVencimento"
        Me.txtGNREVencimento.Size = New System.Drawing.Size(106, 20)
        Me.txtGNREVencimento.TabIndex = 53
        '
        'txtGNREReferência
        '
        Me.txtGNREReferência.Location = New System.Drawing.Point(313, 41)
        Me.txtGNREReferência.Name = "txtGNREReferência"
        Me.txtGNREReferência.Size = New System.Drawing.Size(74, 20)
        Me.txtGNREReferência.TabIndex = 51
        Me.txtGNREReferência.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(1, 47)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(124, 13)
        Me.Label74.TabIndex = 27
        Me.Label74.Text = "Competência (MMAAAA)"
        '
        'txtGNRECNPJ
        '
        Me.txtGNRECNPJ.Location = New System.Drawing.Point(224, 63)
        Me.txtGNRECNPJ.Name = "txtGNRECNPJ"
        Me.txtGNRECNPJ.Size = New System.Drawing.Size(163, 20)
        Me.txtGNRECNPJ.TabIndex = 52
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(1, 70)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(65, 13)
        Me.Label75.TabIndex = 23
        Me.Label75.Text = "Identificador"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(1, 25)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(97, 13)
        Me.Label76.TabIndex = 21
        Me.Label76.Text = "Código Pagamento"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(116, 226)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(271, 20)
        Me.TextBox1.TabIndex = 60
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(1, 233)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(73, 13)
        Me.Label77.TabIndex = 59
        Me.Label77.Text = "Código Barras"
        '
        'FrmTributos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 484)
        Me.Controls.Add(Me.GroupGNRE)
        Me.Controls.Add(Me.GroupGare)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtIdFornecedor)
        Me.Controls.Add(Me.TxtNumDoc)
        Me.Controls.Add(Me.GroupGPS)
        Me.Controls.Add(Me.txtGNRECodBarras)
        Me.Controls.Add(Me.ComboCodTributo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupDARF)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupFGTS)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmTributos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tributos"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupFGTS.ResumeLayout(False)
        Me.GroupFGTS.PerformLayout()
        Me.GroupDARF.ResumeLayout(False)
        Me.GroupDARF.PerformLayout()
        Me.GroupGPS.ResumeLayout(False)
        Me.GroupGPS.PerformLayout()
        Me.txtGNRECodBarras.ResumeLayout(False)
        Me.txtGNRECodBarras.PerformLayout()
        Me.GroupGare.ResumeLayout(False)
        Me.GroupGare.PerformLayout()
        Me.GroupGNRE.ResumeLayout(False)
        Me.GroupGNRE.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
