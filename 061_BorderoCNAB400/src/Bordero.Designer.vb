<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Bordero
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Bordero))
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtUltimaRemessa = New System.Windows.Forms.TextBox()
        Me.cmbBancos = New System.Windows.Forms.ComboBox()
        Me.chkSelecionarTudo = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rdbVencimento = New System.Windows.Forms.RadioButton()
        Me.rdbEmissao = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnPesquisar = New System.Windows.Forms.Button()
        Me.txtFinal = New System.Windows.Forms.DateTimePicker()
        Me.txtInicial = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ComboInstrução1 = New System.Windows.Forms.ComboBox()
        Me.ComboInstrução2 = New System.Windows.Forms.ComboBox()
        Me.lblSubTotal = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.btnGerarRemessa = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.dgvPagamentos = New System.Windows.Forms.DataGridView()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.CheckNossoNumero = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvPagamentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(6, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Nº-Nome"
        '
        'txtUltimaRemessa
        '
        Me.txtUltimaRemessa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUltimaRemessa.Location = New System.Drawing.Point(6, 61)
        Me.txtUltimaRemessa.Name = "txtUltimaRemessa"
        Me.txtUltimaRemessa.Size = New System.Drawing.Size(114, 20)
        Me.txtUltimaRemessa.TabIndex = 2
        '
        'cmbBancos
        '
        Me.cmbBancos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbBancos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBancos.FormattingEnabled = True
        Me.cmbBancos.Location = New System.Drawing.Point(6, 24)
        Me.cmbBancos.Name = "cmbBancos"
        Me.cmbBancos.Size = New System.Drawing.Size(114, 21)
        Me.cmbBancos.TabIndex = 1
        '
        'chkSelecionarTudo
        '
        Me.chkSelecionarTudo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSelecionarTudo.AutoSize = True
        Me.chkSelecionarTudo.ForeColor = System.Drawing.Color.RoyalBlue
        Me.chkSelecionarTudo.Location = New System.Drawing.Point(17, 451)
        Me.chkSelecionarTudo.Name = "chkSelecionarTudo"
        Me.chkSelecionarTudo.Size = New System.Drawing.Size(104, 17)
        Me.chkSelecionarTudo.TabIndex = 15
        Me.chkSelecionarTudo.Text = "Selecionar Tudo"
        Me.chkSelecionarTudo.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Remessa"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(90, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Data Final:"
        '
        'rdbVencimento
        '
        Me.rdbVencimento.AutoSize = True
        Me.rdbVencimento.ForeColor = System.Drawing.Color.Blue
        Me.rdbVencimento.Location = New System.Drawing.Point(7, 49)
        Me.rdbVencimento.Name = "rdbVencimento"
        Me.rdbVencimento.Size = New System.Drawing.Size(81, 17)
        Me.rdbVencimento.TabIndex = 1
        Me.rdbVencimento.TabStop = True
        Me.rdbVencimento.Text = "Vencimento"
        Me.rdbVencimento.UseVisualStyleBackColor = True
        '
        'rdbEmissao
        '
        Me.rdbEmissao.AutoSize = True
        Me.rdbEmissao.ForeColor = System.Drawing.Color.Blue
        Me.rdbEmissao.Location = New System.Drawing.Point(7, 20)
        Me.rdbEmissao.Name = "rdbEmissao"
        Me.rdbEmissao.Size = New System.Drawing.Size(64, 17)
        Me.rdbEmissao.TabIndex = 0
        Me.rdbEmissao.TabStop = True
        Me.rdbEmissao.Text = "Emissão" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rdbEmissao.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btnPesquisar)
        Me.GroupBox1.Controls.Add(Me.txtFinal)
        Me.GroupBox1.Controls.Add(Me.txtInicial)
        Me.GroupBox1.Controls.Add(Me.rdbVencimento)
        Me.GroupBox1.Controls.Add(Me.rdbEmissao)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Red
        Me.GroupBox1.Location = New System.Drawing.Point(7, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(243, 87)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filtrar Por"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(90, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Data Inicial:"
        '
        'btnPesquisar
        '
        Me.btnPesquisar.FlatAppearance.BorderColor = System.Drawing.Color.SteelBlue
        Me.btnPesquisar.FlatAppearance.BorderSize = 0
        Me.btnPesquisar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPesquisar.Image = CType(resources.GetObject("btnPesquisar.Image"), System.Drawing.Image)
        Me.btnPesquisar.Location = New System.Drawing.Point(189, 29)
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(46, 43)
        Me.btnPesquisar.TabIndex = 4
        Me.btnPesquisar.UseVisualStyleBackColor = True
        '
        'txtFinal
        '
        Me.txtFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtFinal.Location = New System.Drawing.Point(90, 58)
        Me.txtFinal.Name = "txtFinal"
        Me.txtFinal.Size = New System.Drawing.Size(92, 20)
        Me.txtFinal.TabIndex = 3
        '
        'txtInicial
        '
        Me.txtInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtInicial.Location = New System.Drawing.Point(90, 25)
        Me.txtInicial.Name = "txtInicial"
        Me.txtInicial.Size = New System.Drawing.Size(92, 20)
        Me.txtInicial.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.ListBox1)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.ComboInstrução1)
        Me.GroupBox2.Controls.Add(Me.ComboInstrução2)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtUltimaRemessa)
        Me.GroupBox2.Controls.Add(Me.cmbBancos)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Red
        Me.GroupBox2.Location = New System.Drawing.Point(256, 11)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(614, 87)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Bancos"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(481, 25)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(125, 56)
        Me.ListBox1.TabIndex = 21
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(141, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Instruções"
        '
        'ComboInstrução1
        '
        Me.ComboInstrução1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboInstrução1.FormattingEnabled = True
        Me.ComboInstrução1.Items.AddRange(New Object() {"02 DEVOLVER APÓS 05 DIAS DO VENCIMENTO ", "03 DEVOLVER APÓS 30 DIAS DO VENCIMENTO ", "05 RECEBER CONFORME INSTRUÇÕES NO PRÓPRIO TÍTULO ", "06 DEVOLVER APÓS 10 DIAS DO VENCIMENTO ", "07 DEVOLVER APÓS 15 DIAS DO VENCIMENTO ", "08 DEVOLVER APÓS 20 DIAS DO VENCIMENTO ", "09 PROTESTAR (emite aviso ao sacado após XX dias do vencimento, e envia ao cartório após 5 dias úteis) ", "10 NÃO PROTESTAR (inibe protesto, quando houver instrução permanente na conta corrente) ", "11 DEVOLVER APÓS 25 DIAS DO VENCIMENTO ", "12 DEVOLVER APÓS 35 DIAS DO VENCIMENTO ", "13 DEVOLVER APÓS 40 DIAS DO VENCIMENTO ", "14 DEVOLVER APÓS 45 DIAS DO VENCIMENTO ", "15 DEVOLVER APÓS 50 DIAS DO VENCIMENTO ", "16 DEVOLVER APÓS 55 DIAS DO VENCIMENTO  ", "17 DEVOLVER APÓS 60 DIAS DO VENCIMENTO ", "18 DEVOLVER APÓS 90 DIAS DO VENCIMENTO ", "19 NÃO RECEBER APÓS 05 DIAS DO VENCIMENTO ", "20 NÃO RECEBER APÓS 10 DIAS DO VENCIMENTO ", "21 NÃO RECEBER APÓS 15 DIAS DO VENCIMENTO ", "22 NÃO RECEBER APÓS 20 DIAS DO VENCIMENTO ", "23 NÃO RECEBER APÓS 25 DIAS DO VENCIMENTO ", "24 NÃO RECEBER APÓS 30 DIAS DO VENCIMENTO ", "25 NÃO RECEBER APÓS 35 DIAS DO VENCIMENTO ", "26 NÃO RECEBER APÓS 40 DIAS DO VENCIMENTO ", "27 NÃO RECEBER APÓS 45 DIAS DO VENCIMENTO ", "28 NÃO RECEBER APÓS 50 DIAS DO VENCIMENTO ", "29 NÃO RECEBER APÓS 55 DIAS DO VENCIMENTO ", "30 IMPORTÂNCIA DE DESCONTO POR DIA ", "31 NÃO RECEBER APÓS 60 DIAS DO VENCIMENTO ", "32 NÃO RECEBER APÓS 90 DIAS DO VENCIMENTO ", "33 CONCEDER ABATIMENTO REF. À PIS-PASEP/COFIN/CSSL, MESMO APÓS VENCIMENTO ", "34 PROTESTAR APÓS XX DIAS CORRIDOS DO VENCIMENTO (SEM AVISO AO SACADO) ", "35 PROTESTAR APÓS XX DIAS ÚTEIS DO VENCIMENTO (SEM AVISO AO SACADO) ", "37 RECEBER ATÉ O ÚLTIMO DIA DO MÊS DE VENCIMENTO ", "38 CONCEDER DESCONTO MESMO APÓS VENCIMENTO ", "39 NÃO RECEBER APÓS O VENCIMENTO ", "40 CONCEDER DESCONTO CONFORME NOTA DE CRÉDITO ", "42 PROTESTO PARA FINS FALIMENTARES ", "43 SUJEITO A PROTESTO SE NÃO FOR PAGO NO VENCIMENTO ", "44 IMPORTÂNCIA POR DIA DE ATRASO A PARTIR DE DDMMAA ", "45 TEM DIA DA GRAÇA ", "46 USO DO BANCO ", "47 DISPENSAR JUROS/COMISSÃO DE PERMANÊNCIA ", "51 RECEBER SOMENTE COM A PARCELA ANTERIOR QUITADA ", "52 EFETUAR O PAGAMENTO SOMENTE ATRAVÉS DESTE BOLETO E NA REDE BANCÁRIA ", "54 APÓS VENCIMENTO PAGÁVEL SOMENTE NA EMPRESA ", "57 SOMAR VALOR DO TÍTULO AO VALOR DO CAMPO MORA/MULTA CASO EXISTA ", "58 DEVOLVER APÓS 365 DIAS DE VENCIDO ", "59 COBRANÇA NEGOCIADA. PAGÁVEL SOMENTE POR ESTE BOLETO NA REDE BANCÁRIA ", "61 TÍTULO ENTREGUE EM PENHOR EM FAVOR DO CEDENTE ACIMA ", "62 TÍTULO TRANSFERIDO A FAVOR DO CEDENTE ", "78 VALOR DA IDA ENGLOBA MULTA DE 10% PRO RATA ", "79 COBRAR JUROS APÓS 15 DIAS DA EMISSÃO (para títulos com vencimento à vista) ", "80 PAGAMENTO EM CHEQUE: SOMENTE RECEBER COM CHEQUE DE EMISSÃO DO SACADO ", "83 OPERAÇÃO REF A VENDOR ", "84 APÓS VENCIMENTO CONSULTAR A AGÊNCIA CEDENTE ", "86 ANTES DO VENCIMENTO OU APÓS 15 DIAS, PAGÁVEL SOMENTE EM NOSSA SEDE ", "88 NÃO RECEBER ANTES DO VENCIMENTO ", "90 NO VENCIMENTO PAGÁVEL EM QUALQUER AGÊNCIA BANCÁRIA ", "91 NÃO RECEBER APÓS XX DIAS DO VENCIMENTO ", "92 DEVOLVER APÓS XX DIAS DO VENCIMENTO  ", "93 MENSAGENS NOS BOLETOS COM 30 POSIÇÕES ", "94 MENSAGENS NOS BOLETOS COM 40 POSIÇÕES ", "98 DUPLICATA / FATURA Nº "})
        Me.ComboInstrução1.Location = New System.Drawing.Point(144, 25)
        Me.ComboInstrução1.Name = "ComboInstrução1"
        Me.ComboInstrução1.Size = New System.Drawing.Size(331, 21)
        Me.ComboInstrução1.Sorted = True
        Me.ComboInstrução1.TabIndex = 21
        '
        'ComboInstrução2
        '
        Me.ComboInstrução2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboInstrução2.FormattingEnabled = True
        Me.ComboInstrução2.Items.AddRange(New Object() {"02 DEVOLVER APÓS 05 DIAS DO VENCIMENTO ", "03 DEVOLVER APÓS 30 DIAS DO VENCIMENTO ", "05 RECEBER CONFORME INSTRUÇÕES NO PRÓPRIO TÍTULO ", "06 DEVOLVER APÓS 10 DIAS DO VENCIMENTO ", "07 DEVOLVER APÓS 15 DIAS DO VENCIMENTO ", "08 DEVOLVER APÓS 20 DIAS DO VENCIMENTO ", "09 PROTESTAR (emite aviso ao sacado após XX dias do vencimento, e envia ao cartório após 5 dias úteis) ", "10 NÃO PROTESTAR (inibe protesto, quando houver instrução permanente na conta corrente) ", "11 DEVOLVER APÓS 25 DIAS DO VENCIMENTO ", "12 DEVOLVER APÓS 35 DIAS DO VENCIMENTO ", "13 DEVOLVER APÓS 40 DIAS DO VENCIMENTO ", "14 DEVOLVER APÓS 45 DIAS DO VENCIMENTO ", "15 DEVOLVER APÓS 50 DIAS DO VENCIMENTO ", "16 DEVOLVER APÓS 55 DIAS DO VENCIMENTO  ", "17 DEVOLVER APÓS 60 DIAS DO VENCIMENTO ", "18 DEVOLVER APÓS 90 DIAS DO VENCIMENTO ", "19 NÃO RECEBER APÓS 05 DIAS DO VENCIMENTO ", "20 NÃO RECEBER APÓS 10 DIAS DO VENCIMENTO ", "21 NÃO RECEBER APÓS 15 DIAS DO VENCIMENTO ", "22 NÃO RECEBER APÓS 20 DIAS DO VENCIMENTO ", "23 NÃO RECEBER APÓS 25 DIAS DO VENCIMENTO ", "24 NÃO RECEBER APÓS 30 DIAS DO VENCIMENTO ", "25 NÃO RECEBER APÓS 35 DIAS DO VENCIMENTO ", "26 NÃO RECEBER APÓS 40 DIAS DO VENCIMENTO ", "27 NÃO RECEBER APÓS 45 DIAS DO VENCIMENTO ", "28 NÃO RECEBER APÓS 50 DIAS DO VENCIMENTO ", "29 NÃO RECEBER APÓS 55 DIAS DO VENCIMENTO ", "30 IMPORTÂNCIA DE DESCONTO POR DIA ", "31 NÃO RECEBER APÓS 60 DIAS DO VENCIMENTO ", "32 NÃO RECEBER APÓS 90 DIAS DO VENCIMENTO ", "33 CONCEDER ABATIMENTO REF. À PIS-PASEP/COFIN/CSSL, MESMO APÓS VENCIMENTO ", "34 PROTESTAR APÓS XX DIAS CORRIDOS DO VENCIMENTO (SEM AVISO AO SACADO) ", "35 PROTESTAR APÓS XX DIAS ÚTEIS DO VENCIMENTO (SEM AVISO AO SACADO) ", "37 RECEBER ATÉ O ÚLTIMO DIA DO MÊS DE VENCIMENTO ", "38 CONCEDER DESCONTO MESMO APÓS VENCIMENTO ", "39 NÃO RECEBER APÓS O VENCIMENTO ", "40 CONCEDER DESCONTO CONFORME NOTA DE CRÉDITO ", "42 PROTESTO PARA FINS FALIMENTARES ", "43 SUJEITO A PROTESTO SE NÃO FOR PAGO NO VENCIMENTO ", "44 IMPORTÂNCIA POR DIA DE ATRASO A PARTIR DE DDMMAA ", "45 TEM DIA DA GRAÇA ", "46 USO DO BANCO ", "47 DISPENSAR JUROS/COMISSÃO DE PERMANÊNCIA ", "51 RECEBER SOMENTE COM A PARCELA ANTERIOR QUITADA ", "52 EFETUAR O PAGAMENTO SOMENTE ATRAVÉS DESTE BOLETO E NA REDE BANCÁRIA ", "54 APÓS VENCIMENTO PAGÁVEL SOMENTE NA EMPRESA ", "57 SOMAR VALOR DO TÍTULO AO VALOR DO CAMPO MORA/MULTA CASO EXISTA ", "58 DEVOLVER APÓS 365 DIAS DE VENCIDO ", "59 COBRANÇA NEGOCIADA. PAGÁVEL SOMENTE POR ESTE BOLETO NA REDE BANCÁRIA ", "61 TÍTULO ENTREGUE EM PENHOR EM FAVOR DO CEDENTE ACIMA ", "62 TÍTULO TRANSFERIDO A FAVOR DO CEDENTE ", "78 VALOR DA IDA ENGLOBA MULTA DE 10% PRO RATA ", "79 COBRAR JUROS APÓS 15 DIAS DA EMISSÃO (para títulos com vencimento à vista) ", "80 PAGAMENTO EM CHEQUE: SOMENTE RECEBER COM CHEQUE DE EMISSÃO DO SACADO ", "83 OPERAÇÃO REF A VENDOR ", "84 APÓS VENCIMENTO CONSULTAR A AGÊNCIA CEDENTE ", "86 ANTES DO VENCIMENTO OU APÓS 15 DIAS, PAGÁVEL SOMENTE EM NOSSA SEDE ", "88 NÃO RECEBER ANTES DO VENCIMENTO ", "90 NO VENCIMENTO PAGÁVEL EM QUALQUER AGÊNCIA BANCÁRIA ", "91 NÃO RECEBER APÓS XX DIAS DO VENCIMENTO ", "92 DEVOLVER APÓS XX DIAS DO VENCIMENTO  ", "93 MENSAGENS NOS BOLETOS COM 30 POSIÇÕES ", "94 MENSAGENS NOS BOLETOS COM 40 POSIÇÕES ", "98 DUPLICATA / FATURA Nº "})
        Me.ComboInstrução2.Location = New System.Drawing.Point(144, 56)
        Me.ComboInstrução2.Name = "ComboInstrução2"
        Me.ComboInstrução2.Size = New System.Drawing.Size(331, 21)
        Me.ComboInstrução2.Sorted = True
        Me.ComboInstrução2.TabIndex = 22
        '
        'lblSubTotal
        '
        Me.lblSubTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSubTotal.AutoSize = True
        Me.lblSubTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubTotal.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblSubTotal.Location = New System.Drawing.Point(231, 512)
        Me.lblSubTotal.Name = "lblSubTotal"
        Me.lblSubTotal.Size = New System.Drawing.Size(0, 25)
        Me.lblSubTotal.TabIndex = 20
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.YellowGreen
        Me.Label4.Location = New System.Drawing.Point(7, 512)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(224, 25)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Total  Selecionado R$"
        '
        'lblTotal
        '
        Me.lblTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblTotal.Location = New System.Drawing.Point(100, 488)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(0, 25)
        Me.lblTotal.TabIndex = 18
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.YellowGreen
        Me.Label2.Location = New System.Drawing.Point(7, 488)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 25)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Total R$"
        '
        'btnSair
        '
        Me.btnSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSair.FlatAppearance.BorderColor = System.Drawing.Color.SteelBlue
        Me.btnSair.FlatAppearance.BorderSize = 0
        Me.btnSair.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSair.Image = CType(resources.GetObject("btnSair.Image"), System.Drawing.Image)
        Me.btnSair.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSair.Location = New System.Drawing.Point(927, 476)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(49, 61)
        Me.btnSair.TabIndex = 14
        Me.btnSair.Text = "Sair"
        Me.btnSair.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSair.UseVisualStyleBackColor = True
        '
        'btnGerarRemessa
        '
        Me.btnGerarRemessa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGerarRemessa.BackColor = System.Drawing.Color.FloralWhite
        Me.btnGerarRemessa.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.btnGerarRemessa.FlatAppearance.BorderColor = System.Drawing.Color.SteelBlue
        Me.btnGerarRemessa.FlatAppearance.BorderSize = 0
        Me.btnGerarRemessa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGerarRemessa.Image = CType(resources.GetObject("btnGerarRemessa.Image"), System.Drawing.Image)
        Me.btnGerarRemessa.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnGerarRemessa.Location = New System.Drawing.Point(877, 11)
        Me.btnGerarRemessa.Name = "btnGerarRemessa"
        Me.btnGerarRemessa.Size = New System.Drawing.Size(105, 87)
        Me.btnGerarRemessa.TabIndex = 13
        Me.btnGerarRemessa.Text = "Gerar Remessa"
        Me.btnGerarRemessa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnGerarRemessa.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.dgvPagamentos)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Red
        Me.GroupBox3.Location = New System.Drawing.Point(7, 115)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(975, 345)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Títulos"
        '
        'dgvPagamentos
        '
        Me.dgvPagamentos.AllowUserToAddRows = False
        Me.dgvPagamentos.AllowUserToDeleteRows = False
        Me.dgvPagamentos.AllowUserToResizeColumns = False
        Me.dgvPagamentos.AllowUserToResizeRows = False
        Me.dgvPagamentos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPagamentos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPagamentos.Location = New System.Drawing.Point(7, 19)
        Me.dgvPagamentos.Name = "dgvPagamentos"
        Me.dgvPagamentos.ReadOnly = True
        Me.dgvPagamentos.RowHeadersVisible = False
        Me.dgvPagamentos.Size = New System.Drawing.Size(962, 314)
        Me.dgvPagamentos.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(734, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Ocorrências"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(634, 512)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Processando:"
        Me.Label12.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(634, 525)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(45, 13)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "Label13"
        Me.Label13.Visible = False
        '
        'CheckNossoNumero
        '
        Me.CheckNossoNumero.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckNossoNumero.AutoSize = True
        Me.CheckNossoNumero.ForeColor = System.Drawing.Color.RoyalBlue
        Me.CheckNossoNumero.Location = New System.Drawing.Point(7, 97)
        Me.CheckNossoNumero.Name = "CheckNossoNumero"
        Me.CheckNossoNumero.Size = New System.Drawing.Size(164, 17)
        Me.CheckNossoNumero.TabIndex = 26
        Me.CheckNossoNumero.Text = "Somente com Nosso Número"
        Me.CheckNossoNumero.UseVisualStyleBackColor = True
        '
        'Bordero
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FloralWhite
        Me.ClientSize = New System.Drawing.Size(999, 547)
        Me.Controls.Add(Me.CheckNossoNumero)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.chkSelecionarTudo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblSubTotal)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnSair)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnGerarRemessa)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Bordero"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bordero de Remessa"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgvPagamentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtUltimaRemessa As System.Windows.Forms.TextBox
    Friend WithEvents cmbBancos As System.Windows.Forms.ComboBox
    Friend WithEvents chkSelecionarTudo As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rdbVencimento As System.Windows.Forms.RadioButton
    Friend WithEvents rdbEmissao As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnPesquisar As System.Windows.Forms.Button
    Friend WithEvents txtFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSubTotal As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSair As System.Windows.Forms.Button
    Friend WithEvents btnGerarRemessa As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvPagamentos As System.Windows.Forms.DataGridView
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ComboInstrução1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboInstrução2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents CheckNossoNumero As System.Windows.Forms.CheckBox
End Class
