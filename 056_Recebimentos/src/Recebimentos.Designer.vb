Partial Class Recebimentos
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Recebimentos))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.FichaRecebimentos = New System.Windows.Forms.ToolStripButton()
        Me.Salvar = New System.Windows.Forms.ToolStripButton()
        Me.Limpar = New System.Windows.Forms.ToolStripButton()
        Me.Excluir = New System.Windows.Forms.ToolStripButton()
        Me.Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.BtnBoleto = New System.Windows.Forms.ToolStripButton()
        Me.Email = New System.Windows.Forms.ToolStripButton()
        Me.Clientes = New System.Windows.Forms.ToolStripButton()
        Me.Agendamentos = New System.Windows.Forms.ToolStripButton()
        Me.Sair = New System.Windows.Forms.ToolStripButton()
        Me.Configuração = New System.Windows.Forms.ToolStripButton()
        Me.ChkTipoBoleto = New System.Windows.Forms.ToolStripComboBox()
        Me.CheckValidadeDesconto = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtOBS = New System.Windows.Forms.TextBox()
        Me.txtNumDoc = New System.Windows.Forms.TextBox()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btExplorarClientes = New System.Windows.Forms.Button()
        Me.ComboEmpresas = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtContabil = New System.Windows.Forms.ComboBox()
        Me.txtCCusto = New System.Windows.Forms.ComboBox()
        Me.txtRepresentante = New System.Windows.Forms.ComboBox()
        Me.txtVendedor = New System.Windows.Forms.ComboBox()
        Me.txtRepresComiss = New System.Windows.Forms.TextBox()
        Me.txtVendedorComiss = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtBordero = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DateValidadeDesc = New System.Windows.Forms.DateTimePicker()
        Me.txtAgencia = New System.Windows.Forms.TextBox()
        Me.txtBanco = New System.Windows.Forms.TextBox()
        Me.txtNumBanco = New System.Windows.Forms.TextBox()
        Me.txtAcrescimo = New System.Windows.Forms.TextBox()
        Me.txtDesconto = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CheckPagamento = New System.Windows.Forms.CheckBox()
        Me.cbTipoDoc = New System.Windows.Forms.ComboBox()
        Me.DateVencimento = New System.Windows.Forms.DateTimePicker()
        Me.DatePagamento = New System.Windows.Forms.DateTimePicker()
        Me.DateEmissão = New System.Windows.Forms.DateTimePicker()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.ail = New System.Windows.Forms.Label()
        Me.txtemail = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtnotafiscal = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtparcela = New System.Windows.Forms.TextBox()
        Me.ComboBoleto = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtCodBarras = New System.Windows.Forms.TextBox()
        Me.CheckAutoDocumento = New System.Windows.Forms.CheckBox()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FichaRecebimentos, Me.Salvar, Me.Limpar, Me.Excluir, Me.Imprimir, Me.BtnBoleto, Me.Email, Me.Clientes, Me.Agendamentos, Me.Sair, Me.Configuração, Me.ChkTipoBoleto})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(793, 54)
        Me.ToolStrip1.TabIndex = 35
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'FichaRecebimentos
        '
        Me.FichaRecebimentos.Image = CType(resources.GetObject("FichaRecebimentos.Image"), System.Drawing.Image)
        Me.FichaRecebimentos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FichaRecebimentos.Name = "FichaRecebimentos"
        Me.FichaRecebimentos.Size = New System.Drawing.Size(79, 51)
        Me.FichaRecebimentos.Text = "Documentos"
        Me.FichaRecebimentos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Salvar
        '
        Me.Salvar.Image = CType(resources.GetObject("Salvar.Image"), System.Drawing.Image)
        Me.Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Salvar.Name = "Salvar"
        Me.Salvar.Size = New System.Drawing.Size(42, 51)
        Me.Salvar.Text = "Salvar"
        Me.Salvar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Limpar
        '
        Me.Limpar.Image = CType(resources.GetObject("Limpar.Image"), System.Drawing.Image)
        Me.Limpar.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Limpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Limpar.Name = "Limpar"
        Me.Limpar.Size = New System.Drawing.Size(48, 51)
        Me.Limpar.Text = "Limpar"
        Me.Limpar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Excluir
        '
        Me.Excluir.Image = CType(resources.GetObject("Excluir.Image"), System.Drawing.Image)
        Me.Excluir.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Excluir.Name = "Excluir"
        Me.Excluir.Size = New System.Drawing.Size(46, 51)
        Me.Excluir.Text = "Excluir"
        Me.Excluir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Excluir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Imprimir
        '
        Me.Imprimir.Image = CType(resources.GetObject("Imprimir.Image"), System.Drawing.Image)
        Me.Imprimir.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Imprimir.Name = "Imprimir"
        Me.Imprimir.Size = New System.Drawing.Size(63, 51)
        Me.Imprimir.Text = "Relatórios"
        Me.Imprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Imprimir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BtnBoleto
        '
        Me.BtnBoleto.Image = CType(resources.GetObject("BtnBoleto.Image"), System.Drawing.Image)
        Me.BtnBoleto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnBoleto.Name = "BtnBoleto"
        Me.BtnBoleto.Size = New System.Drawing.Size(45, 51)
        Me.BtnBoleto.Text = "Boleto"
        Me.BtnBoleto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BtnBoleto.ToolTipText = "Gerar Boleto"
        '
        'Email
        '
        Me.Email.Image = CType(resources.GetObject("Email.Image"), System.Drawing.Image)
        Me.Email.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Email.Name = "Email"
        Me.Email.Size = New System.Drawing.Size(45, 51)
        Me.Email.Text = "e-mail"
        Me.Email.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Email.ToolTipText = "enviar boleto por e-mail"
        '
        'Clientes
        '
        Me.Clientes.Image = CType(resources.GetObject("Clientes.Image"), System.Drawing.Image)
        Me.Clientes.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Clientes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Clientes.Name = "Clientes"
        Me.Clientes.Size = New System.Drawing.Size(53, 51)
        Me.Clientes.Text = "Clientes"
        Me.Clientes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Agendamentos
        '
        Me.Agendamentos.Image = CType(resources.GetObject("Agendamentos.Image"), System.Drawing.Image)
        Me.Agendamentos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Agendamentos.Name = "Agendamentos"
        Me.Agendamentos.Size = New System.Drawing.Size(52, 51)
        Me.Agendamentos.Text = "Agenda"
        Me.Agendamentos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Agendamentos.ToolTipText = "Agendamentos de Recebimentos"
        '
        'Sair
        '
        Me.Sair.Image = CType(resources.GetObject("Sair.Image"), System.Drawing.Image)
        Me.Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Sair.Name = "Sair"
        Me.Sair.Size = New System.Drawing.Size(36, 51)
        Me.Sair.Text = "Sair"
        Me.Sair.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Configuração
        '
        Me.Configuração.Image = CType(resources.GetObject("Configuração.Image"), System.Drawing.Image)
        Me.Configuração.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Configuração.Name = "Configuração"
        Me.Configuração.Size = New System.Drawing.Size(47, 51)
        Me.Configuração.Text = "Config"
        Me.Configuração.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ChkTipoBoleto
        '
        Me.ChkTipoBoleto.AutoCompleteCustomSource.AddRange(New String() {" "})
        Me.ChkTipoBoleto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChkTipoBoleto.Items.AddRange(New Object() {"Boleto-Bradesco", "Boleto-Itau", "Boleto-Caixa"})
        Me.ChkTipoBoleto.Name = "ChkTipoBoleto"
        Me.ChkTipoBoleto.Size = New System.Drawing.Size(121, 23)
        Me.ChkTipoBoleto.Visible = False
        '
        'CheckValidadeDesconto
        '
        Me.CheckValidadeDesconto.AutoSize = True
        Me.CheckValidadeDesconto.Location = New System.Drawing.Point(112, 15)
        Me.CheckValidadeDesconto.Name = "CheckValidadeDesconto"
        Me.CheckValidadeDesconto.Size = New System.Drawing.Size(15, 14)
        Me.CheckValidadeDesconto.TabIndex = 31
        Me.CheckValidadeDesconto.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(9, 354)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(68, 13)
        Me.Label17.TabIndex = 72
        Me.Label17.Text = "Observação:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(9, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 13)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "Número Documento:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(225, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Nome do Cliente:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(138, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 56
        Me.Label1.Text = "Código Cliente:"
        '
        'txtOBS
        '
        Me.txtOBS.Location = New System.Drawing.Point(9, 373)
        Me.txtOBS.Multiline = True
        Me.txtOBS.Name = "txtOBS"
        Me.txtOBS.Size = New System.Drawing.Size(769, 71)
        Me.txtOBS.TabIndex = 20
        '
        'txtNumDoc
        '
        Me.txtNumDoc.Location = New System.Drawing.Point(12, 70)
        Me.txtNumDoc.MaxLength = 50
        Me.txtNumDoc.Name = "txtNumDoc"
        Me.txtNumDoc.Size = New System.Drawing.Size(123, 20)
        Me.txtNumDoc.TabIndex = 0
        '
        'txtCliente
        '
        Me.txtCliente.Location = New System.Drawing.Point(228, 70)
        Me.txtCliente.MaxLength = 50
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(370, 20)
        Me.txtCliente.TabIndex = 2
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(141, 70)
        Me.txtCodigo.MaxLength = 5
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(77, 20)
        Me.txtCodigo.TabIndex = 1
        '
        'btExplorarClientes
        '
        Me.btExplorarClientes.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btExplorarClientes.Image = CType(resources.GetObject("btExplorarClientes.Image"), System.Drawing.Image)
        Me.btExplorarClientes.Location = New System.Drawing.Point(604, 54)
        Me.btExplorarClientes.Name = "btExplorarClientes"
        Me.btExplorarClientes.Size = New System.Drawing.Size(43, 41)
        Me.btExplorarClientes.TabIndex = 75
        Me.ToolTip1.SetToolTip(Me.btExplorarClientes, "Explorar Clientes")
        Me.btExplorarClientes.UseVisualStyleBackColor = True
        '
        'ComboEmpresas
        '
        Me.ComboEmpresas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboEmpresas.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboEmpresas.FormattingEnabled = True
        Me.ComboEmpresas.Location = New System.Drawing.Point(591, 0)
        Me.ComboEmpresas.Name = "ComboEmpresas"
        Me.ComboEmpresas.Size = New System.Drawing.Size(187, 32)
        Me.ComboEmpresas.TabIndex = 85
        Me.ComboEmpresas.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtContabil)
        Me.GroupBox1.Controls.Add(Me.txtCCusto)
        Me.GroupBox1.Controls.Add(Me.txtRepresentante)
        Me.GroupBox1.Controls.Add(Me.txtVendedor)
        Me.GroupBox1.Controls.Add(Me.txtRepresComiss)
        Me.GroupBox1.Controls.Add(Me.txtVendedorComiss)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 266)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(769, 62)
        Me.GroupBox1.TabIndex = 86
        Me.GroupBox1.TabStop = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(222, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 13)
        Me.Label18.TabIndex = 90
        Me.Label18.Text = "Representante:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(6, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 13)
        Me.Label19.TabIndex = 89
        Me.Label19.Text = "Vendedor:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(346, 18)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(82, 13)
        Me.Label20.TabIndex = 88
        Me.Label20.Text = "Valor Comissão:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(132, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(82, 13)
        Me.Label21.TabIndex = 87
        Me.Label21.Text = "Valor Comissão:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(434, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(86, 13)
        Me.Label13.TabIndex = 86
        Me.Label13.Text = "Centro de Custo:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(583, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 13)
        Me.Label9.TabIndex = 85
        Me.Label9.Text = "Conta/Contábil:"
        '
        'txtContabil
        '
        Me.txtContabil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtContabil.FormattingEnabled = True
        Me.txtContabil.Location = New System.Drawing.Point(586, 34)
        Me.txtContabil.Name = "txtContabil"
        Me.txtContabil.Size = New System.Drawing.Size(177, 21)
        Me.txtContabil.TabIndex = 25
        '
        'txtCCusto
        '
        Me.txtCCusto.FormattingEnabled = True
        Me.txtCCusto.Location = New System.Drawing.Point(434, 34)
        Me.txtCCusto.Name = "txtCCusto"
        Me.txtCCusto.Size = New System.Drawing.Size(146, 21)
        Me.txtCCusto.TabIndex = 24
        '
        'txtRepresentante
        '
        Me.txtRepresentante.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtRepresentante.FormattingEnabled = True
        Me.txtRepresentante.Location = New System.Drawing.Point(223, 33)
        Me.txtRepresentante.Name = "txtRepresentante"
        Me.txtRepresentante.Size = New System.Drawing.Size(120, 21)
        Me.txtRepresentante.TabIndex = 22
        '
        'txtVendedor
        '
        Me.txtVendedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtVendedor.FormattingEnabled = True
        Me.txtVendedor.Location = New System.Drawing.Point(6, 32)
        Me.txtVendedor.Name = "txtVendedor"
        Me.txtVendedor.Size = New System.Drawing.Size(120, 21)
        Me.txtVendedor.TabIndex = 20
        '
        'txtRepresComiss
        '
        Me.txtRepresComiss.Location = New System.Drawing.Point(349, 34)
        Me.txtRepresComiss.MaxLength = 50
        Me.txtRepresComiss.Name = "txtRepresComiss"
        Me.txtRepresComiss.Size = New System.Drawing.Size(79, 20)
        Me.txtRepresComiss.TabIndex = 23
        '
        'txtVendedorComiss
        '
        Me.txtVendedorComiss.Location = New System.Drawing.Point(132, 33)
        Me.txtVendedorComiss.MaxLength = 10
        Me.txtVendedorComiss.Name = "txtVendedorComiss"
        Me.txtVendedorComiss.Size = New System.Drawing.Size(85, 20)
        Me.txtVendedorComiss.TabIndex = 21
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.TxtBordero)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.CheckValidadeDesconto)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.DateValidadeDesc)
        Me.GroupBox2.Controls.Add(Me.txtAgencia)
        Me.GroupBox2.Controls.Add(Me.txtBanco)
        Me.GroupBox2.Controls.Add(Me.txtNumBanco)
        Me.GroupBox2.Controls.Add(Me.txtAcrescimo)
        Me.GroupBox2.Controls.Add(Me.txtDesconto)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 203)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(769, 57)
        Me.GroupBox2.TabIndex = 87
        Me.GroupBox2.TabStop = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(668, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(47, 13)
        Me.Label22.TabIndex = 79
        Me.Label22.Text = "Bordero:"
        '
        'TxtBordero
        '
        Me.TxtBordero.Location = New System.Drawing.Point(671, 29)
        Me.TxtBordero.MaxLength = 50
        Me.TxtBordero.Name = "TxtBordero"
        Me.TxtBordero.Size = New System.Drawing.Size(93, 20)
        Me.TxtBordero.TabIndex = 21
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(399, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(49, 13)
        Me.Label16.TabIndex = 77
        Me.Label16.Text = "Agência:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(506, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(96, 13)
        Me.Label15.TabIndex = 76
        Me.Label15.Text = "Número do Banco:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(129, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(79, 13)
        Me.Label14.TabIndex = 75
        Me.Label14.Text = "Validade Desc."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(348, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 13)
        Me.Label8.TabIndex = 74
        Me.Label8.Text = "Banco:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(6, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 73
        Me.Label7.Text = "Desconto:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(215, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 72
        Me.Label6.Text = "Acréscimo:"
        '
        'DateValidadeDesc
        '
        Me.DateValidadeDesc.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateValidadeDesc.Location = New System.Drawing.Point(112, 29)
        Me.DateValidadeDesc.Name = "DateValidadeDesc"
        Me.DateValidadeDesc.Size = New System.Drawing.Size(100, 20)
        Me.DateValidadeDesc.TabIndex = 15
        '
        'txtAgencia
        '
        Me.txtAgencia.Location = New System.Drawing.Point(399, 29)
        Me.txtAgencia.MaxLength = 50
        Me.txtAgencia.Name = "txtAgencia"
        Me.txtAgencia.Size = New System.Drawing.Size(101, 20)
        Me.txtAgencia.TabIndex = 19
        '
        'txtBanco
        '
        Me.txtBanco.Location = New System.Drawing.Point(349, 29)
        Me.txtBanco.MaxLength = 4
        Me.txtBanco.Name = "txtBanco"
        Me.txtBanco.Size = New System.Drawing.Size(45, 20)
        Me.txtBanco.TabIndex = 18
        '
        'txtNumBanco
        '
        Me.txtNumBanco.Location = New System.Drawing.Point(506, 29)
        Me.txtNumBanco.MaxLength = 50
        Me.txtNumBanco.Name = "txtNumBanco"
        Me.txtNumBanco.Size = New System.Drawing.Size(162, 20)
        Me.txtNumBanco.TabIndex = 20
        '
        'txtAcrescimo
        '
        Me.txtAcrescimo.Location = New System.Drawing.Point(220, 29)
        Me.txtAcrescimo.MaxLength = 15
        Me.txtAcrescimo.Name = "txtAcrescimo"
        Me.txtAcrescimo.Size = New System.Drawing.Size(122, 20)
        Me.txtAcrescimo.TabIndex = 16
        '
        'txtDesconto
        '
        Me.txtDesconto.Location = New System.Drawing.Point(6, 29)
        Me.txtDesconto.MaxLength = 15
        Me.txtDesconto.Name = "txtDesconto"
        Me.txtDesconto.Size = New System.Drawing.Size(100, 20)
        Me.txtDesconto.TabIndex = 13
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.CheckPagamento)
        Me.GroupBox3.Controls.Add(Me.cbTipoDoc)
        Me.GroupBox3.Controls.Add(Me.DateVencimento)
        Me.GroupBox3.Controls.Add(Me.DatePagamento)
        Me.GroupBox3.Controls.Add(Me.DateEmissão)
        Me.GroupBox3.Controls.Add(Me.txtValor)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 132)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(766, 65)
        Me.GroupBox3.TabIndex = 78
        Me.GroupBox3.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(443, 10)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 13)
        Me.Label12.TabIndex = 72
        Me.Label12.Text = "Vencimento:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(3, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(104, 13)
        Me.Label11.TabIndex = 71
        Me.Label11.Text = "Tipo de Documento:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(219, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 13)
        Me.Label10.TabIndex = 70
        Me.Label10.Text = "Emissão:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(619, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 69
        Me.Label4.Text = "Pagamento:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(343, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 68
        Me.Label3.Text = "Valor:"
        '
        'CheckPagamento
        '
        Me.CheckPagamento.AutoSize = True
        Me.CheckPagamento.Location = New System.Drawing.Point(604, 9)
        Me.CheckPagamento.Name = "CheckPagamento"
        Me.CheckPagamento.Size = New System.Drawing.Size(15, 14)
        Me.CheckPagamento.TabIndex = 31
        Me.CheckPagamento.UseVisualStyleBackColor = True
        '
        'cbTipoDoc
        '
        Me.cbTipoDoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoDoc.FormattingEnabled = True
        Me.cbTipoDoc.Location = New System.Drawing.Point(6, 27)
        Me.cbTipoDoc.MaxLength = 30
        Me.cbTipoDoc.Name = "cbTipoDoc"
        Me.cbTipoDoc.Size = New System.Drawing.Size(201, 21)
        Me.cbTipoDoc.TabIndex = 8
        '
        'DateVencimento
        '
        Me.DateVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateVencimento.Location = New System.Drawing.Point(446, 26)
        Me.DateVencimento.Name = "DateVencimento"
        Me.DateVencimento.Size = New System.Drawing.Size(149, 20)
        Me.DateVencimento.TabIndex = 11
        '
        'DatePagamento
        '
        Me.DatePagamento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DatePagamento.Location = New System.Drawing.Point(601, 26)
        Me.DatePagamento.Name = "DatePagamento"
        Me.DatePagamento.Size = New System.Drawing.Size(159, 20)
        Me.DatePagamento.TabIndex = 12
        '
        'DateEmissão
        '
        Me.DateEmissão.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateEmissão.Location = New System.Drawing.Point(217, 26)
        Me.DateEmissão.Name = "DateEmissão"
        Me.DateEmissão.Size = New System.Drawing.Size(123, 20)
        Me.DateEmissão.TabIndex = 9
        '
        'txtValor
        '
        Me.txtValor.Location = New System.Drawing.Point(346, 26)
        Me.txtValor.MaxLength = 15
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(94, 20)
        Me.txtValor.TabIndex = 10
        '
        'ail
        '
        Me.ail.AutoSize = True
        Me.ail.ForeColor = System.Drawing.Color.Blue
        Me.ail.Location = New System.Drawing.Point(616, 297)
        Me.ail.Name = "ail"
        Me.ail.Size = New System.Drawing.Size(96, 13)
        Me.ail.TabIndex = 81
        Me.ail.Text = "Número do Banco:"
        '
        'txtemail
        '
        Me.txtemail.Location = New System.Drawing.Point(229, 347)
        Me.txtemail.MaxLength = 50
        Me.txtemail.Name = "txtemail"
        Me.txtemail.Size = New System.Drawing.Size(360, 20)
        Me.txtemail.TabIndex = 80
        Me.txtemail.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(231, 331)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(34, 13)
        Me.Label23.TabIndex = 81
        Me.Label23.Text = "email:"
        Me.Label23.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(593, 331)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(63, 13)
        Me.Label24.TabIndex = 92
        Me.Label24.Text = "Nota Fiscal:"
        '
        'txtnotafiscal
        '
        Me.txtnotafiscal.Location = New System.Drawing.Point(596, 347)
        Me.txtnotafiscal.MaxLength = 50
        Me.txtnotafiscal.Name = "txtnotafiscal"
        Me.txtnotafiscal.Size = New System.Drawing.Size(95, 20)
        Me.txtnotafiscal.TabIndex = 91
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(694, 331)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(46, 13)
        Me.Label25.TabIndex = 94
        Me.Label25.Text = "Parcela:"
        '
        'txtparcela
        '
        Me.txtparcela.Location = New System.Drawing.Point(697, 347)
        Me.txtparcela.MaxLength = 50
        Me.txtparcela.Name = "txtparcela"
        Me.txtparcela.Size = New System.Drawing.Size(79, 20)
        Me.txtparcela.TabIndex = 93
        '
        'ComboBoleto
        '
        Me.ComboBoleto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoleto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoleto.FormattingEnabled = True
        Me.ComboBoleto.Items.AddRange(New Object() {"Boleto-Bradesco", "Boleto-Brasil", "Boleto-Caixa", "Boleto-Inter", "Boleto-Inter-API", "Boleto-Itau", "Boleto-Santander"})
        Me.ComboBoleto.Location = New System.Drawing.Point(653, 69)
        Me.ComboBoleto.Name = "ComboBoleto"
        Me.ComboBoleto.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoleto.TabIndex = 95
        '
        'Label26
        '
        Me.Label26.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(650, 54)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(77, 13)
        Me.Label26.TabIndex = 96
        Me.Label26.Text = "Boleto Padrão:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(9, 95)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(91, 13)
        Me.Label27.TabIndex = 98
        Me.Label27.Text = "Código de Barras:"
        '
        'txtCodBarras
        '
        Me.txtCodBarras.Location = New System.Drawing.Point(12, 110)
        Me.txtCodBarras.MaxLength = 60
        Me.txtCodBarras.Name = "txtCodBarras"
        Me.txtCodBarras.Size = New System.Drawing.Size(370, 20)
        Me.txtCodBarras.TabIndex = 97
        '
        'CheckAutoDocumento
        '
        Me.CheckAutoDocumento.AutoSize = True
        Me.CheckAutoDocumento.Location = New System.Drawing.Point(117, 54)
        Me.CheckAutoDocumento.Name = "CheckAutoDocumento"
        Me.CheckAutoDocumento.Size = New System.Drawing.Size(15, 14)
        Me.CheckAutoDocumento.TabIndex = 80
        Me.CheckAutoDocumento.UseVisualStyleBackColor = True
        '
        'Recebimentos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(793, 456)
        Me.Controls.Add(Me.CheckAutoDocumento)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.txtCodBarras)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.ComboBoleto)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txtparcela)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txtnotafiscal)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.txtemail)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ComboEmpresas)
        Me.Controls.Add(Me.btExplorarClientes)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtOBS)
        Me.Controls.Add(Me.txtNumDoc)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Recebimentos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Recebimentos"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
