Partial Class CadClientes
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CadClientes))
        Me.lblNome = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.lblRG = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.ConsumidorFinal = New System.Windows.Forms.CheckBox()
        Me.BtnÚltimo = New System.Windows.Forms.Button()
        Me.BtnPróximo = New System.Windows.Forms.Button()
        Me.BtnAnterior = New System.Windows.Forms.Button()
        Me.BtnPrimeiro = New System.Windows.Forms.Button()
        Me.TabControl3 = New System.Windows.Forms.TabControl()
        Me.TabTelefones = New System.Windows.Forms.TabPage()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.ExcluirTelefone = New System.Windows.Forms.Button()
        Me.btTelefones = New System.Windows.Forms.Button()
        Me.DataGridViewTelefones = New System.Windows.Forms.DataGridView()
        Me.TabEndereços = New System.Windows.Forms.TabPage()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btEnderecos = New System.Windows.Forms.Button()
        Me.DataGridViewEndereços = New System.Windows.Forms.DataGridView()
        Me.TabObs = New System.Windows.Forms.TabPage()
        Me.txtCampoObservação = New System.Windows.Forms.TextBox()
        Me.txtObervaçãoInserir = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TabContatos = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DataGridViewContatos = New System.Windows.Forms.DataGridView()
        Me.btContatos = New System.Windows.Forms.Button()
        Me.TabOrçamentos = New System.Windows.Forms.TabPage()
        Me.BtOrçamentos = New System.Windows.Forms.Button()
        Me.DataGridViewOrça = New System.Windows.Forms.DataGridView()
        Me.TabPedidos = New System.Windows.Forms.TabPage()
        Me.BTPedidos = New System.Windows.Forms.Button()
        Me.DataGridViewPedidos = New System.Windows.Forms.DataGridView()
        Me.MenuContextoPedidos = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AbrirPedido = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbrirProduto = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabCompras = New System.Windows.Forms.TabPage()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.CmbCompras = New System.Windows.Forms.ComboBox()
        Me.LblSaldoCompras = New System.Windows.Forms.Label()
        Me.DataGridViewCompras = New System.Windows.Forms.DataGridView()
        Me.BtCompras = New System.Windows.Forms.Button()
        Me.TabFinanceiro = New System.Windows.Forms.TabPage()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.CmbFinanceiro = New System.Windows.Forms.ComboBox()
        Me.LblSaldo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridViewFinanceiro = New System.Windows.Forms.DataGridView()
        Me.BtFinanceiro = New System.Windows.Forms.Button()
        Me.TabCatálogo = New System.Windows.Forms.TabPage()
        Me.CheckGerarBoleto = New System.Windows.Forms.CheckBox()
        Me.CheckBloquearFrete = New System.Windows.Forms.CheckBox()
        Me.TextHorarioRecebMercadoria = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtParâmetro2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtParâmetro1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtCódigoTransporte = New System.Windows.Forms.TextBox()
        Me.txtNomeTransportadora = New System.Windows.Forms.TextBox()
        Me.btSocio = New System.Windows.Forms.Button()
        Me.btGraficoVendas = New System.Windows.Forms.Button()
        Me.txtUltimaCompra = New System.Windows.Forms.TextBox()
        Me.txtAlteracao = New System.Windows.Forms.TextBox()
        Me.txtCadastro = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CheckIPI = New System.Windows.Forms.CheckBox()
        Me.txtCodigoSuframa = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtEmailEnvioNFe = New System.Windows.Forms.TextBox()
        Me.txtCondiçãoPagamento = New System.Windows.Forms.ComboBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtLimiteCredito = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtSituacao = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtRegiao = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtSeguimento = New System.Windows.Forms.ComboBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtClassificação = New System.Windows.Forms.ComboBox()
        Me.txtRepresentante = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtVendedor = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.btPesquisaTransporte = New System.Windows.Forms.Button()
        Me.TabNotaFiscal = New System.Windows.Forms.TabPage()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.cmbNotasFiscais = New System.Windows.Forms.ComboBox()
        Me.LblSaldoNotas = New System.Windows.Forms.Label()
        Me.DataGridViewNotaFiscal = New System.Windows.Forms.DataGridView()
        Me.MenuContextoNotas = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AbrirNFe = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabNFSe = New System.Windows.Forms.TabPage()
        Me.DataGridViewNFSe = New System.Windows.Forms.DataGridView()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Fem = New System.Windows.Forms.RadioButton()
        Me.Masc = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Juridica = New System.Windows.Forms.RadioButton()
        Me.Fisica = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtNascimento = New System.Windows.Forms.MaskedTextBox()
        Me.txtRG = New System.Windows.Forms.TextBox()
        Me.txtCPf = New System.Windows.Forms.TextBox()
        Me.txtCodigoCliente = New System.Windows.Forms.TextBox()
        Me.txtSobrenome = New System.Windows.Forms.TextBox()
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblRSocial = New System.Windows.Forms.Label()
        Me.lblSobrenome = New System.Windows.Forms.Label()
        Me.lblFantasia = New System.Windows.Forms.Label()
        Me.lblIE = New System.Windows.Forms.Label()
        Me.lblCPF = New System.Windows.Forms.Label()
        Me.lblCNPJ = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.BTAjuda = New System.Windows.Forms.ToolBarButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker8 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker9 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker10 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker11 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker12 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker13 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker14 = New System.ComponentModel.BackgroundWorker()
        Me.Sair = New System.Windows.Forms.ToolBarButton()
        Me.Contatos = New System.Windows.Forms.ToolBarButton()
        Me.Ajuda = New System.Windows.Forms.ToolBarButton()
        Me.Email = New System.Windows.Forms.ToolBarButton()
        Me.Pesquisar = New System.Windows.Forms.ToolBarButton()
        Me.Excluir = New System.Windows.Forms.ToolBarButton()
        Me.Salvar = New System.Windows.Forms.ToolBarButton()
        Me.Limpar = New System.Windows.Forms.ToolBarButton()
        Me.Novo = New System.Windows.Forms.ToolBarButton()
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.Relatório = New System.Windows.Forms.ToolBarButton()
        Me.comboEmpresas = New System.Windows.Forms.ComboBox()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.TabPage1.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabTelefones.SuspendLayout()
        CType(Me.DataGridViewTelefones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabEndereços.SuspendLayout()
        CType(Me.DataGridViewEndereços, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabObs.SuspendLayout()
        Me.TabContatos.SuspendLayout()
        CType(Me.DataGridViewContatos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabOrçamentos.SuspendLayout()
        CType(Me.DataGridViewOrça, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPedidos.SuspendLayout()
        CType(Me.DataGridViewPedidos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuContextoPedidos.SuspendLayout()
        Me.TabCompras.SuspendLayout()
        CType(Me.DataGridViewCompras, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabFinanceiro.SuspendLayout()
        CType(Me.DataGridViewFinanceiro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCatálogo.SuspendLayout()
        Me.TabNotaFiscal.SuspendLayout()
        CType(Me.DataGridViewNotaFiscal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuContextoNotas.SuspendLayout()
        Me.TabNFSe.SuspendLayout()
        CType(Me.DataGridViewNFSe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblNome
        '
        Me.lblNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNome.ForeColor = System.Drawing.Color.Blue
        Me.lblNome.Location = New System.Drawing.Point(8, 42)
        Me.lblNome.Name = "lblNome"
        Me.lblNome.Size = New System.Drawing.Size(48, 16)
        Me.lblNome.TabIndex = 1
        Me.lblNome.Text = "Nome"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(420, 60)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(281, 20)
        Me.txtEmail.TabIndex = 7
        '
        'Label36
        '
        Me.Label36.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(680, 539)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(53, 16)
        Me.Label36.TabIndex = 18
        Me.Label36.Text = "Salvar"
        '
        'Label35
        '
        Me.Label35.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Red
        Me.Label35.Location = New System.Drawing.Point(648, 539)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(37, 16)
        Me.Label35.TabIndex = 17
        Me.Label35.Text = "F10-"
        '
        'Label34
        '
        Me.Label34.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(491, 539)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(72, 13)
        Me.Label34.TabIndex = 16
        Me.Label34.Text = "Telefones"
        '
        'Label33
        '
        Me.Label33.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Red
        Me.Label33.Location = New System.Drawing.Point(467, 539)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(32, 16)
        Me.Label33.TabIndex = 15
        Me.Label33.Text = "F8-"
        '
        'lblRG
        '
        Me.lblRG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRG.ForeColor = System.Drawing.Color.Blue
        Me.lblRG.Location = New System.Drawing.Point(388, 20)
        Me.lblRG.Name = "lblRG"
        Me.lblRG.Size = New System.Drawing.Size(24, 16)
        Me.lblRG.TabIndex = 10
        Me.lblRG.Text = "RG"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Novo (1).png")
        Me.ImageList1.Images.SetKeyName(1, "Limpar.png")
        Me.ImageList1.Images.SetKeyName(2, "gravaa2.png")
        Me.ImageList1.Images.SetKeyName(3, "Excluir (2).png")
        Me.ImageList1.Images.SetKeyName(4, "pesquisarlupa.png")
        Me.ImageList1.Images.SetKeyName(5, "email.ico")
        Me.ImageList1.Images.SetKeyName(6, "Ajuda.png")
        Me.ImageList1.Images.SetKeyName(7, "Pedido (1).png")
        Me.ImageList1.Images.SetKeyName(8, "Sair (1).png")
        Me.ImageList1.Images.SetKeyName(9, "cancel-peq.png")
        Me.ImageList1.Images.SetKeyName(10, "Confirma (2).ico")
        Me.ImageList1.Images.SetKeyName(11, "2-Hot-Printer-icon.png")
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ConsumidorFinal)
        Me.TabPage1.Controls.Add(Me.BtnÚltimo)
        Me.TabPage1.Controls.Add(Me.BtnPróximo)
        Me.TabPage1.Controls.Add(Me.BtnAnterior)
        Me.TabPage1.Controls.Add(Me.BtnPrimeiro)
        Me.TabPage1.Controls.Add(Me.TabControl3)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 20)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(733, 465)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Cliente(s)"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ConsumidorFinal
        '
        Me.ConsumidorFinal.AutoSize = True
        Me.ConsumidorFinal.ForeColor = System.Drawing.Color.Blue
        Me.ConsumidorFinal.Location = New System.Drawing.Point(275, 18)
        Me.ConsumidorFinal.Name = "ConsumidorFinal"
        Me.ConsumidorFinal.Size = New System.Drawing.Size(103, 17)
        Me.ConsumidorFinal.TabIndex = 12
        Me.ConsumidorFinal.Text = "ConsumidorFinal"
        Me.ConsumidorFinal.UseVisualStyleBackColor = True
        '
        'BtnÚltimo
        '
        Me.BtnÚltimo.Image = My.Resources.Resources.Ultimo
        Me.BtnÚltimo.Location = New System.Drawing.Point(689, 0)
        Me.BtnÚltimo.Name = "BtnÚltimo"
        Me.BtnÚltimo.Size = New System.Drawing.Size(40, 41)
        Me.BtnÚltimo.TabIndex = 11
        Me.BtnÚltimo.UseVisualStyleBackColor = True
        '
        'BtnPróximo
        '
        Me.BtnPróximo.Image = My.Resources.Resources.Posterior
        Me.BtnPróximo.Location = New System.Drawing.Point(650, 0)
        Me.BtnPróximo.Name = "BtnPróximo"
        Me.BtnPróximo.Size = New System.Drawing.Size(40, 41)
        Me.BtnPróximo.TabIndex = 10
        Me.BtnPróximo.UseVisualStyleBackColor = True
        '
        'BtnAnterior
        '
        Me.BtnAnterior.Image = My.Resources.Resources.Anterio
        Me.BtnAnterior.Location = New System.Drawing.Point(611, 0)
        Me.BtnAnterior.Name = "BtnAnterior"
        Me.BtnAnterior.Size = New System.Drawing.Size(40, 41)
        Me.BtnAnterior.TabIndex = 9
        Me.BtnAnterior.UseVisualStyleBackColor = True
        '
        'BtnPrimeiro
        '
        Me.BtnPrimeiro.Image = My.Resources.Resources.Primeiro
        Me.BtnPrimeiro.Location = New System.Drawing.Point(571, 0)
        Me.BtnPrimeiro.Name = "BtnPrimeiro"
        Me.BtnPrimeiro.Size = New System.Drawing.Size(40, 41)
        Me.BtnPrimeiro.TabIndex = 8
        Me.BtnPrimeiro.UseVisualStyleBackColor = True
        '
        'TabControl3
        '
        Me.TabControl3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl3.Controls.Add(Me.TabTelefones)
        Me.TabControl3.Controls.Add(Me.TabEndereços)
        Me.TabControl3.Controls.Add(Me.TabObs)
        Me.TabControl3.Controls.Add(Me.TabContatos)
        Me.TabControl3.Controls.Add(Me.TabOrçamentos)
        Me.TabControl3.Controls.Add(Me.TabPedidos)
        Me.TabControl3.Controls.Add(Me.TabCompras)
        Me.TabControl3.Controls.Add(Me.TabFinanceiro)
        Me.TabControl3.Controls.Add(Me.TabCatálogo)
        Me.TabControl3.Controls.Add(Me.TabNotaFiscal)
        Me.TabControl3.Controls.Add(Me.TabNFSe)
        Me.TabControl3.Location = New System.Drawing.Point(7, 134)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(718, 328)
        Me.TabControl3.TabIndex = 7
        '
        'TabTelefones
        '
        Me.TabTelefones.Controls.Add(Me.Button5)
        Me.TabTelefones.Controls.Add(Me.ExcluirTelefone)
        Me.TabTelefones.Controls.Add(Me.btTelefones)
        Me.TabTelefones.Controls.Add(Me.DataGridViewTelefones)
        Me.TabTelefones.Location = New System.Drawing.Point(4, 22)
        Me.TabTelefones.Name = "TabTelefones"
        Me.TabTelefones.Padding = New System.Windows.Forms.Padding(3)
        Me.TabTelefones.Size = New System.Drawing.Size(710, 302)
        Me.TabTelefones.TabIndex = 0
        Me.TabTelefones.Text = " Telefones "
        Me.TabTelefones.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(686, 59)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(24, 24)
        Me.Button5.TabIndex = 36
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'ExcluirTelefone
        '
        Me.ExcluirTelefone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExcluirTelefone.Image = My.Resources.Resources.cancel_peq
        Me.ExcluirTelefone.Location = New System.Drawing.Point(687, 28)
        Me.ExcluirTelefone.Name = "ExcluirTelefone"
        Me.ExcluirTelefone.Size = New System.Drawing.Size(23, 25)
        Me.ExcluirTelefone.TabIndex = 35
        Me.ExcluirTelefone.UseVisualStyleBackColor = True
        '
        'btTelefones
        '
        Me.btTelefones.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btTelefones.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btTelefones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btTelefones.Image = CType(resources.GetObject("btTelefones.Image"), System.Drawing.Image)
        Me.btTelefones.Location = New System.Drawing.Point(686, 0)
        Me.btTelefones.Name = "btTelefones"
        Me.btTelefones.Size = New System.Drawing.Size(24, 22)
        Me.btTelefones.TabIndex = 33
        Me.btTelefones.TabStop = False
        Me.btTelefones.Tag = ""
        '
        'DataGridViewTelefones
        '
        Me.DataGridViewTelefones.AllowUserToAddRows = False
        Me.DataGridViewTelefones.AllowUserToDeleteRows = False
        Me.DataGridViewTelefones.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewTelefones.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewTelefones.Location = New System.Drawing.Point(0, 0)
        Me.DataGridViewTelefones.Name = "DataGridViewTelefones"
        Me.DataGridViewTelefones.ReadOnly = True
        Me.DataGridViewTelefones.RowHeadersVisible = False
        Me.DataGridViewTelefones.RowTemplate.Height = 60
        Me.DataGridViewTelefones.Size = New System.Drawing.Size(686, 302)
        Me.DataGridViewTelefones.TabIndex = 23
        '
        'TabEndereços
        '
        Me.TabEndereços.Controls.Add(Me.Button2)
        Me.TabEndereços.Controls.Add(Me.btEnderecos)
        Me.TabEndereços.Controls.Add(Me.DataGridViewEndereços)
        Me.TabEndereços.Location = New System.Drawing.Point(4, 22)
        Me.TabEndereços.Name = "TabEndereços"
        Me.TabEndereços.Padding = New System.Windows.Forms.Padding(3)
        Me.TabEndereços.Size = New System.Drawing.Size(710, 302)
        Me.TabEndereços.TabIndex = 8
        Me.TabEndereços.Text = "Endereços"
        Me.TabEndereços.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Image = My.Resources.Resources.cancel_peq
        Me.Button2.Location = New System.Drawing.Point(687, 29)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(23, 25)
        Me.Button2.TabIndex = 113
        Me.Button2.Text = " "
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btEnderecos
        '
        Me.btEnderecos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btEnderecos.BackColor = System.Drawing.SystemColors.Control
        Me.btEnderecos.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btEnderecos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btEnderecos.Image = CType(resources.GetObject("btEnderecos.Image"), System.Drawing.Image)
        Me.btEnderecos.Location = New System.Drawing.Point(686, 0)
        Me.btEnderecos.Name = "btEnderecos"
        Me.btEnderecos.Size = New System.Drawing.Size(24, 23)
        Me.btEnderecos.TabIndex = 112
        Me.btEnderecos.TabStop = False
        Me.btEnderecos.UseVisualStyleBackColor = False
        '
        'DataGridViewEndereços
        '
        Me.DataGridViewEndereços.AllowUserToAddRows = False
        Me.DataGridViewEndereços.AllowUserToDeleteRows = False
        Me.DataGridViewEndereços.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewEndereços.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewEndereços.Location = New System.Drawing.Point(0, 0)
        Me.DataGridViewEndereços.Name = "DataGridViewEndereços"
        Me.DataGridViewEndereços.ReadOnly = True
        Me.DataGridViewEndereços.RowHeadersVisible = False
        Me.DataGridViewEndereços.RowTemplate.Height = 30
        Me.DataGridViewEndereços.Size = New System.Drawing.Size(686, 301)
        Me.DataGridViewEndereços.TabIndex = 0
        '
        'TabObs
        '
        Me.TabObs.Controls.Add(Me.txtCampoObservação)
        Me.TabObs.Controls.Add(Me.txtObervaçãoInserir)
        Me.TabObs.Controls.Add(Me.Label18)
        Me.TabObs.Location = New System.Drawing.Point(4, 22)
        Me.TabObs.Name = "TabObs"
        Me.TabObs.Padding = New System.Windows.Forms.Padding(3)
        Me.TabObs.Size = New System.Drawing.Size(710, 302)
        Me.TabObs.TabIndex = 1
        Me.TabObs.Text = " Observações "
        Me.TabObs.UseVisualStyleBackColor = True
        '
        'txtCampoObservação
        '
        Me.txtCampoObservação.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCampoObservação.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCampoObservação.Location = New System.Drawing.Point(10, 31)
        Me.txtCampoObservação.Multiline = True
        Me.txtCampoObservação.Name = "txtCampoObservação"
        Me.txtCampoObservação.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCampoObservação.Size = New System.Drawing.Size(688, 270)
        Me.txtCampoObservação.TabIndex = 27
        '
        'txtObervaçãoInserir
        '
        Me.txtObervaçãoInserir.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObervaçãoInserir.DropDownWidth = 240
        Me.txtObervaçãoInserir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObervaçãoInserir.Location = New System.Drawing.Point(52, 4)
        Me.txtObervaçãoInserir.Name = "txtObervaçãoInserir"
        Me.txtObervaçãoInserir.Size = New System.Drawing.Size(617, 21)
        Me.txtObervaçãoInserir.TabIndex = 26
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(7, 9)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 16)
        Me.Label18.TabIndex = 25
        Me.Label18.Text = "Inserir:"
        '
        'TabContatos
        '
        Me.TabContatos.Controls.Add(Me.Button1)
        Me.TabContatos.Controls.Add(Me.DataGridViewContatos)
        Me.TabContatos.Controls.Add(Me.btContatos)
        Me.TabContatos.Location = New System.Drawing.Point(4, 22)
        Me.TabContatos.Name = "TabContatos"
        Me.TabContatos.Padding = New System.Windows.Forms.Padding(3)
        Me.TabContatos.Size = New System.Drawing.Size(710, 302)
        Me.TabContatos.TabIndex = 2
        Me.TabContatos.Text = "Contatos"
        Me.TabContatos.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Image = My.Resources.Resources.cancel_peq
        Me.Button1.Location = New System.Drawing.Point(687, 29)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 25)
        Me.Button1.TabIndex = 35
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DataGridViewContatos
        '
        Me.DataGridViewContatos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewContatos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewContatos.Location = New System.Drawing.Point(3, 6)
        Me.DataGridViewContatos.Name = "DataGridViewContatos"
        Me.DataGridViewContatos.ReadOnly = True
        Me.DataGridViewContatos.RowHeadersVisible = False
        Me.DataGridViewContatos.RowTemplate.Height = 30
        Me.DataGridViewContatos.Size = New System.Drawing.Size(684, 290)
        Me.DataGridViewContatos.TabIndex = 4
        '
        'btContatos
        '
        Me.btContatos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btContatos.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btContatos.Image = CType(resources.GetObject("btContatos.Image"), System.Drawing.Image)
        Me.btContatos.Location = New System.Drawing.Point(686, 6)
        Me.btContatos.Name = "btContatos"
        Me.btContatos.Size = New System.Drawing.Size(24, 23)
        Me.btContatos.TabIndex = 3
        '
        'TabOrçamentos
        '
        Me.TabOrçamentos.Controls.Add(Me.BtOrçamentos)
        Me.TabOrçamentos.Controls.Add(Me.DataGridViewOrça)
        Me.TabOrçamentos.Location = New System.Drawing.Point(4, 22)
        Me.TabOrçamentos.Name = "TabOrçamentos"
        Me.TabOrçamentos.Padding = New System.Windows.Forms.Padding(3)
        Me.TabOrçamentos.Size = New System.Drawing.Size(710, 302)
        Me.TabOrçamentos.TabIndex = 3
        Me.TabOrçamentos.Text = "Orçamentos"
        Me.TabOrçamentos.UseVisualStyleBackColor = True
        '
        'BtOrçamentos
        '
        Me.BtOrçamentos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtOrçamentos.BackColor = System.Drawing.SystemColors.Control
        Me.BtOrçamentos.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtOrçamentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtOrçamentos.Image = CType(resources.GetObject("BtOrçamentos.Image"), System.Drawing.Image)
        Me.BtOrçamentos.Location = New System.Drawing.Point(686, 0)
        Me.BtOrçamentos.Name = "BtOrçamentos"
        Me.BtOrçamentos.Size = New System.Drawing.Size(24, 23)
        Me.BtOrçamentos.TabIndex = 112
        Me.BtOrçamentos.TabStop = False
        Me.BtOrçamentos.UseVisualStyleBackColor = False
        '
        'DataGridViewOrça
        '
        Me.DataGridViewOrça.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewOrça.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewOrça.Location = New System.Drawing.Point(0, 0)
        Me.DataGridViewOrça.Name = "DataGridViewOrça"
        Me.DataGridViewOrça.ReadOnly = True
        Me.DataGridViewOrça.RowHeadersVisible = False
        Me.DataGridViewOrça.RowTemplate.Height = 30
        Me.DataGridViewOrça.Size = New System.Drawing.Size(685, 279)
        Me.DataGridViewOrça.TabIndex = 0
        '
        'TabPedidos
        '
        Me.TabPedidos.Controls.Add(Me.BTPedidos)
        Me.TabPedidos.Controls.Add(Me.DataGridViewPedidos)
        Me.TabPedidos.Location = New System.Drawing.Point(4, 22)
        Me.TabPedidos.Name = "TabPedidos"
        Me.TabPedidos.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPedidos.Size = New System.Drawing.Size(710, 302)
        Me.TabPedidos.TabIndex = 4
        Me.TabPedidos.Text = "Pedidos"
        Me.TabPedidos.UseVisualStyleBackColor = True
        '
        'BTPedidos
        '
        Me.BTPedidos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTPedidos.BackColor = System.Drawing.SystemColors.Control
        Me.BTPedidos.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BTPedidos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTPedidos.Image = CType(resources.GetObject("BTPedidos.Image"), System.Drawing.Image)
        Me.BTPedidos.Location = New System.Drawing.Point(686, 0)
        Me.BTPedidos.Name = "BTPedidos"
        Me.BTPedidos.Size = New System.Drawing.Size(24, 23)
        Me.BTPedidos.TabIndex = 112
        Me.BTPedidos.TabStop = False
        Me.BTPedidos.UseVisualStyleBackColor = False
        '
        'DataGridViewPedidos
        '
        Me.DataGridViewPedidos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewPedidos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewPedidos.ContextMenuStrip = Me.MenuContextoPedidos
        Me.DataGridViewPedidos.Location = New System.Drawing.Point(3, 0)
        Me.DataGridViewPedidos.Name = "DataGridViewPedidos"
        Me.DataGridViewPedidos.ReadOnly = True
        Me.DataGridViewPedidos.RowHeadersVisible = False
        Me.DataGridViewPedidos.RowTemplate.Height = 30
        Me.DataGridViewPedidos.Size = New System.Drawing.Size(683, 272)
        Me.DataGridViewPedidos.TabIndex = 0
        '
        'MenuContextoPedidos
        '
        Me.MenuContextoPedidos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AbrirPedido, Me.AbrirProduto})
        Me.MenuContextoPedidos.Name = "MenuContextoPedidos"
        Me.MenuContextoPedidos.Size = New System.Drawing.Size(147, 48)
        '
        'AbrirPedido
        '
        Me.AbrirPedido.Name = "AbrirPedido"
        Me.AbrirPedido.Size = New System.Drawing.Size(146, 22)
        Me.AbrirPedido.Text = "Abrir Pedido"
        '
        'AbrirProduto
        '
        Me.AbrirProduto.Name = "AbrirProduto"
        Me.AbrirProduto.Size = New System.Drawing.Size(146, 22)
        Me.AbrirProduto.Text = "Abrir Produto"
        '
        'TabCompras
        '
        Me.TabCompras.Controls.Add(Me.Button4)
        Me.TabCompras.Controls.Add(Me.CmbCompras)
        Me.TabCompras.Controls.Add(Me.LblSaldoCompras)
        Me.TabCompras.Controls.Add(Me.DataGridViewCompras)
        Me.TabCompras.Controls.Add(Me.BtCompras)
        Me.TabCompras.Location = New System.Drawing.Point(4, 22)
        Me.TabCompras.Name = "TabCompras"
        Me.TabCompras.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCompras.Size = New System.Drawing.Size(710, 302)
        Me.TabCompras.TabIndex = 5
        Me.TabCompras.Text = "Compras"
        Me.TabCompras.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.Location = New System.Drawing.Point(613, 267)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 122
        Me.Button4.Text = "Imprimir"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'CmbCompras
        '
        Me.CmbCompras.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CmbCompras.BackColor = System.Drawing.SystemColors.Menu
        Me.CmbCompras.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbCompras.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCompras.FormattingEnabled = True
        Me.CmbCompras.Location = New System.Drawing.Point(6, 270)
        Me.CmbCompras.Name = "CmbCompras"
        Me.CmbCompras.Size = New System.Drawing.Size(155, 26)
        Me.CmbCompras.Sorted = True
        Me.CmbCompras.TabIndex = 121
        '
        'LblSaldoCompras
        '
        Me.LblSaldoCompras.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblSaldoCompras.AutoSize = True
        Me.LblSaldoCompras.ForeColor = System.Drawing.Color.Red
        Me.LblSaldoCompras.Location = New System.Drawing.Point(336, 277)
        Me.LblSaldoCompras.Name = "LblSaldoCompras"
        Me.LblSaldoCompras.Size = New System.Drawing.Size(28, 13)
        Me.LblSaldoCompras.TabIndex = 120
        Me.LblSaldoCompras.Text = "0,00"
        '
        'DataGridViewCompras
        '
        Me.DataGridViewCompras.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewCompras.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewCompras.Location = New System.Drawing.Point(3, 3)
        Me.DataGridViewCompras.Name = "DataGridViewCompras"
        Me.DataGridViewCompras.RowHeadersVisible = False
        Me.DataGridViewCompras.RowTemplate.Height = 30
        Me.DataGridViewCompras.Size = New System.Drawing.Size(685, 261)
        Me.DataGridViewCompras.TabIndex = 0
        '
        'BtCompras
        '
        Me.BtCompras.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtCompras.BackColor = System.Drawing.SystemColors.Control
        Me.BtCompras.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtCompras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCompras.Image = CType(resources.GetObject("BtCompras.Image"), System.Drawing.Image)
        Me.BtCompras.Location = New System.Drawing.Point(686, 0)
        Me.BtCompras.Name = "BtCompras"
        Me.BtCompras.Size = New System.Drawing.Size(24, 23)
        Me.BtCompras.TabIndex = 112
        Me.BtCompras.TabStop = False
        Me.BtCompras.UseVisualStyleBackColor = False
        '
        'TabFinanceiro
        '
        Me.TabFinanceiro.Controls.Add(Me.Button3)
        Me.TabFinanceiro.Controls.Add(Me.CmbFinanceiro)
        Me.TabFinanceiro.Controls.Add(Me.LblSaldo)
        Me.TabFinanceiro.Controls.Add(Me.Label1)
        Me.TabFinanceiro.Controls.Add(Me.DataGridViewFinanceiro)
        Me.TabFinanceiro.Controls.Add(Me.BtFinanceiro)
        Me.TabFinanceiro.Location = New System.Drawing.Point(4, 22)
        Me.TabFinanceiro.Name = "TabFinanceiro"
        Me.TabFinanceiro.Padding = New System.Windows.Forms.Padding(3)
        Me.TabFinanceiro.Size = New System.Drawing.Size(710, 302)
        Me.TabFinanceiro.TabIndex = 6
        Me.TabFinanceiro.Text = "Financeiro"
        Me.TabFinanceiro.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(687, 29)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(24, 23)
        Me.Button3.TabIndex = 120
        Me.Button3.TabStop = False
        Me.Button3.UseVisualStyleBackColor = False
        '
        'CmbFinanceiro
        '
        Me.CmbFinanceiro.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CmbFinanceiro.BackColor = System.Drawing.SystemColors.Menu
        Me.CmbFinanceiro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbFinanceiro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbFinanceiro.FormattingEnabled = True
        Me.CmbFinanceiro.Location = New System.Drawing.Point(9, 273)
        Me.CmbFinanceiro.Name = "CmbFinanceiro"
        Me.CmbFinanceiro.Size = New System.Drawing.Size(155, 26)
        Me.CmbFinanceiro.Sorted = True
        Me.CmbFinanceiro.TabIndex = 119
        '
        'LblSaldo
        '
        Me.LblSaldo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblSaldo.AutoSize = True
        Me.LblSaldo.ForeColor = System.Drawing.Color.Red
        Me.LblSaldo.Location = New System.Drawing.Point(339, 280)
        Me.LblSaldo.Name = "LblSaldo"
        Me.LblSaldo.Size = New System.Drawing.Size(28, 13)
        Me.LblSaldo.TabIndex = 118
        Me.LblSaldo.Text = "0,00"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(170, 280)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 117
        Me.Label1.Text = "Saldo R$"
        '
        'DataGridViewFinanceiro
        '
        Me.DataGridViewFinanceiro.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewFinanceiro.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewFinanceiro.Location = New System.Drawing.Point(0, 0)
        Me.DataGridViewFinanceiro.Name = "DataGridViewFinanceiro"
        Me.DataGridViewFinanceiro.ReadOnly = True
        Me.DataGridViewFinanceiro.RowHeadersVisible = False
        Me.DataGridViewFinanceiro.RowTemplate.Height = 30
        Me.DataGridViewFinanceiro.Size = New System.Drawing.Size(689, 267)
        Me.DataGridViewFinanceiro.TabIndex = 0
        '
        'BtFinanceiro
        '
        Me.BtFinanceiro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtFinanceiro.BackColor = System.Drawing.SystemColors.Control
        Me.BtFinanceiro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtFinanceiro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtFinanceiro.Image = CType(resources.GetObject("BtFinanceiro.Image"), System.Drawing.Image)
        Me.BtFinanceiro.Location = New System.Drawing.Point(686, 0)
        Me.BtFinanceiro.Name = "BtFinanceiro"
        Me.BtFinanceiro.Size = New System.Drawing.Size(24, 23)
        Me.BtFinanceiro.TabIndex = 112
        Me.BtFinanceiro.TabStop = False
        Me.BtFinanceiro.UseVisualStyleBackColor = False
        '
        'TabCatálogo
        '
        Me.TabCatálogo.BackColor = System.Drawing.Color.Transparent
        Me.TabCatálogo.Controls.Add(Me.CheckGerarBoleto)
        Me.TabCatálogo.Controls.Add(Me.CheckBloquearFrete)
        Me.TabCatálogo.Controls.Add(Me.TextHorarioRecebMercadoria)
        Me.TabCatálogo.Controls.Add(Me.Label4)
        Me.TabCatálogo.Controls.Add(Me.TxtParâmetro2)
        Me.TabCatálogo.Controls.Add(Me.Label3)
        Me.TabCatálogo.Controls.Add(Me.TxtParâmetro1)
        Me.TabCatálogo.Controls.Add(Me.Label2)
        Me.TabCatálogo.Controls.Add(Me.TxtCódigoTransporte)
        Me.TabCatálogo.Controls.Add(Me.txtNomeTransportadora)
        Me.TabCatálogo.Controls.Add(Me.btSocio)
        Me.TabCatálogo.Controls.Add(Me.btGraficoVendas)
        Me.TabCatálogo.Controls.Add(Me.txtUltimaCompra)
        Me.TabCatálogo.Controls.Add(Me.txtAlteracao)
        Me.TabCatálogo.Controls.Add(Me.txtCadastro)
        Me.TabCatálogo.Controls.Add(Me.Label38)
        Me.TabCatálogo.Controls.Add(Me.Label37)
        Me.TabCatálogo.Controls.Add(Me.Label15)
        Me.TabCatálogo.Controls.Add(Me.CheckIPI)
        Me.TabCatálogo.Controls.Add(Me.txtCodigoSuframa)
        Me.TabCatálogo.Controls.Add(Me.Label48)
        Me.TabCatálogo.Controls.Add(Me.txtEmailEnvioNFe)
        Me.TabCatálogo.Controls.Add(Me.txtCondiçãoPagamento)
        Me.TabCatálogo.Controls.Add(Me.Label45)
        Me.TabCatálogo.Controls.Add(Me.Label46)
        Me.TabCatálogo.Controls.Add(Me.Label47)
        Me.TabCatálogo.Controls.Add(Me.txtLimiteCredito)
        Me.TabCatálogo.Controls.Add(Me.Label44)
        Me.TabCatálogo.Controls.Add(Me.txtSituacao)
        Me.TabCatálogo.Controls.Add(Me.Label43)
        Me.TabCatálogo.Controls.Add(Me.txtRegiao)
        Me.TabCatálogo.Controls.Add(Me.Label42)
        Me.TabCatálogo.Controls.Add(Me.Label17)
        Me.TabCatálogo.Controls.Add(Me.txtSeguimento)
        Me.TabCatálogo.Controls.Add(Me.Label41)
        Me.TabCatálogo.Controls.Add(Me.txtClassificação)
        Me.TabCatálogo.Controls.Add(Me.txtRepresentante)
        Me.TabCatálogo.Controls.Add(Me.Label40)
        Me.TabCatálogo.Controls.Add(Me.txtVendedor)
        Me.TabCatálogo.Controls.Add(Me.Label39)
        Me.TabCatálogo.Controls.Add(Me.btPesquisaTransporte)
        Me.TabCatálogo.Location = New System.Drawing.Point(4, 22)
        Me.TabCatálogo.Name = "TabCatálogo"
        Me.TabCatálogo.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCatálogo.Size = New System.Drawing.Size(710, 302)
        Me.TabCatálogo.TabIndex = 7
        Me.TabCatálogo.Text = "Catálogo"
        '
        'CheckGerarBoleto
        '
        Me.CheckGerarBoleto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckGerarBoleto.AutoSize = True
        Me.CheckGerarBoleto.ForeColor = System.Drawing.Color.Red
        Me.CheckGerarBoleto.Location = New System.Drawing.Point(614, 80)
        Me.CheckGerarBoleto.Name = "CheckGerarBoleto"
        Me.CheckGerarBoleto.Size = New System.Drawing.Size(85, 17)
        Me.CheckGerarBoleto.TabIndex = 65
        Me.CheckGerarBoleto.Text = "Gerar Boleto"
        Me.CheckGerarBoleto.UseVisualStyleBackColor = True
        '
        'CheckBloquearFrete
        '
        Me.CheckBloquearFrete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBloquearFrete.AutoSize = True
        Me.CheckBloquearFrete.ForeColor = System.Drawing.Color.Red
        Me.CheckBloquearFrete.Location = New System.Drawing.Point(565, 120)
        Me.CheckBloquearFrete.Name = "CheckBloquearFrete"
        Me.CheckBloquearFrete.Size = New System.Drawing.Size(95, 17)
        Me.CheckBloquearFrete.TabIndex = 21
        Me.CheckBloquearFrete.Text = "Bloquear Frete"
        Me.CheckBloquearFrete.UseVisualStyleBackColor = True
        '
        'TextHorarioRecebMercadoria
        '
        Me.TextHorarioRecebMercadoria.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextHorarioRecebMercadoria.Location = New System.Drawing.Point(380, 250)
        Me.TextHorarioRecebMercadoria.MaxLength = 100
        Me.TextHorarioRecebMercadoria.Name = "TextHorarioRecebMercadoria"
        Me.TextHorarioRecebMercadoria.Size = New System.Drawing.Size(317, 20)
        Me.TextHorarioRecebMercadoria.TabIndex = 63
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(377, 235)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(210, 19)
        Me.Label4.TabIndex = 64
        Me.Label4.Text = "Horario de Recebimento de Mercadoria"
        '
        'TxtParâmetro2
        '
        Me.TxtParâmetro2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtParâmetro2.Location = New System.Drawing.Point(479, 214)
        Me.TxtParâmetro2.Name = "TxtParâmetro2"
        Me.TxtParâmetro2.Size = New System.Drawing.Size(219, 20)
        Me.TxtParâmetro2.TabIndex = 61
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(475, 198)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 16)
        Me.Label3.TabIndex = 62
        Me.Label3.Text = "Catálogo2"
        '
        'TxtParâmetro1
        '
        Me.TxtParâmetro1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtParâmetro1.Location = New System.Drawing.Point(382, 214)
        Me.TxtParâmetro1.Name = "TxtParâmetro1"
        Me.TxtParâmetro1.Size = New System.Drawing.Size(88, 20)
        Me.TxtParâmetro1.TabIndex = 59
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(378, 198)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 16)
        Me.Label2.TabIndex = 60
        Me.Label2.Text = "Catálogo1"
        '
        'TxtCódigoTransporte
        '
        Me.TxtCódigoTransporte.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtCódigoTransporte.Location = New System.Drawing.Point(384, 137)
        Me.TxtCódigoTransporte.Name = "TxtCódigoTransporte"
        Me.TxtCódigoTransporte.Size = New System.Drawing.Size(51, 20)
        Me.TxtCódigoTransporte.TabIndex = 29
        '
        'txtNomeTransportadora
        '
        Me.txtNomeTransportadora.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNomeTransportadora.Enabled = False
        Me.txtNomeTransportadora.Location = New System.Drawing.Point(436, 137)
        Me.txtNomeTransportadora.Name = "txtNomeTransportadora"
        Me.txtNomeTransportadora.Size = New System.Drawing.Size(224, 20)
        Me.txtNomeTransportadora.TabIndex = 30
        '
        'btSocio
        '
        Me.btSocio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSocio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btSocio.Location = New System.Drawing.Point(201, 65)
        Me.btSocio.Name = "btSocio"
        Me.btSocio.Size = New System.Drawing.Size(159, 33)
        Me.btSocio.TabIndex = 35
        Me.btSocio.Text = "Sócios"
        '
        'btGraficoVendas
        '
        Me.btGraficoVendas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btGraficoVendas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGraficoVendas.Location = New System.Drawing.Point(201, 25)
        Me.btGraficoVendas.Name = "btGraficoVendas"
        Me.btGraficoVendas.Size = New System.Drawing.Size(159, 35)
        Me.btGraficoVendas.TabIndex = 34
        Me.btGraficoVendas.Text = "Gráfico de Vendas"
        Me.btGraficoVendas.Visible = False
        '
        'txtUltimaCompra
        '
        Me.txtUltimaCompra.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUltimaCompra.Enabled = False
        Me.txtUltimaCompra.Location = New System.Drawing.Point(600, 21)
        Me.txtUltimaCompra.Name = "txtUltimaCompra"
        Me.txtUltimaCompra.Size = New System.Drawing.Size(97, 20)
        Me.txtUltimaCompra.TabIndex = 57
        '
        'txtAlteracao
        '
        Me.txtAlteracao.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAlteracao.Enabled = False
        Me.txtAlteracao.Location = New System.Drawing.Point(486, 21)
        Me.txtAlteracao.Name = "txtAlteracao"
        Me.txtAlteracao.Size = New System.Drawing.Size(111, 20)
        Me.txtAlteracao.TabIndex = 56
        '
        'txtCadastro
        '
        Me.txtCadastro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCadastro.Enabled = False
        Me.txtCadastro.Location = New System.Drawing.Point(383, 21)
        Me.txtCadastro.Name = "txtCadastro"
        Me.txtCadastro.Size = New System.Drawing.Size(101, 20)
        Me.txtCadastro.TabIndex = 55
        '
        'Label38
        '
        Me.Label38.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(483, 6)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(56, 16)
        Me.Label38.TabIndex = 54
        Me.Label38.Text = "Alteração"
        '
        'Label37
        '
        Me.Label37.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Location = New System.Drawing.Point(377, 6)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(56, 16)
        Me.Label37.TabIndex = 53
        Me.Label37.Text = "Cadastro"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(597, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 16)
        Me.Label15.TabIndex = 58
        Me.Label15.Text = "Última Compra"
        '
        'CheckIPI
        '
        Me.CheckIPI.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckIPI.ForeColor = System.Drawing.Color.Blue
        Me.CheckIPI.Location = New System.Drawing.Point(564, 178)
        Me.CheckIPI.Name = "CheckIPI"
        Me.CheckIPI.Size = New System.Drawing.Size(96, 16)
        Me.CheckIPI.TabIndex = 33
        Me.CheckIPI.Text = "Ipi Suspenso"
        '
        'txtCodigoSuframa
        '
        Me.txtCodigoSuframa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCodigoSuframa.Location = New System.Drawing.Point(382, 174)
        Me.txtCodigoSuframa.Name = "txtCodigoSuframa"
        Me.txtCodigoSuframa.Size = New System.Drawing.Size(169, 20)
        Me.txtCodigoSuframa.TabIndex = 32
        '
        'Label48
        '
        Me.Label48.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label48.ForeColor = System.Drawing.Color.Blue
        Me.Label48.Location = New System.Drawing.Point(378, 158)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(92, 16)
        Me.Label48.TabIndex = 51
        Me.Label48.Text = "Código Suframa"
        '
        'txtEmailEnvioNFe
        '
        Me.txtEmailEnvioNFe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailEnvioNFe.Location = New System.Drawing.Point(382, 60)
        Me.txtEmailEnvioNFe.MaxLength = 100
        Me.txtEmailEnvioNFe.Name = "txtEmailEnvioNFe"
        Me.txtEmailEnvioNFe.Size = New System.Drawing.Size(316, 20)
        Me.txtEmailEnvioNFe.TabIndex = 27
        '
        'txtCondiçãoPagamento
        '
        Me.txtCondiçãoPagamento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCondiçãoPagamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtCondiçãoPagamento.DropDownWidth = 232
        Me.txtCondiçãoPagamento.Location = New System.Drawing.Point(382, 97)
        Me.txtCondiçãoPagamento.Name = "txtCondiçãoPagamento"
        Me.txtCondiçãoPagamento.Size = New System.Drawing.Size(316, 21)
        Me.txtCondiçãoPagamento.TabIndex = 28
        '
        'Label45
        '
        Me.Label45.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label45.ForeColor = System.Drawing.Color.Blue
        Me.Label45.Location = New System.Drawing.Point(378, 121)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(88, 16)
        Me.Label45.TabIndex = 42
        Me.Label45.Text = "Transportadora"
        '
        'Label46
        '
        Me.Label46.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(380, 82)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(136, 16)
        Me.Label46.TabIndex = 46
        Me.Label46.Text = "Condição de Pagamento:"
        '
        'Label47
        '
        Me.Label47.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label47.ForeColor = System.Drawing.Color.Blue
        Me.Label47.Location = New System.Drawing.Point(380, 44)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(184, 16)
        Me.Label47.TabIndex = 48
        Me.Label47.Text = "E-Mail para Envio de NF Eletrônica"
        '
        'txtLimiteCredito
        '
        Me.txtLimiteCredito.Location = New System.Drawing.Point(8, 269)
        Me.txtLimiteCredito.Name = "txtLimiteCredito"
        Me.txtLimiteCredito.Size = New System.Drawing.Size(176, 20)
        Me.txtLimiteCredito.TabIndex = 26
        Me.txtLimiteCredito.Text = " "
        Me.txtLimiteCredito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label44
        '
        Me.Label44.ForeColor = System.Drawing.Color.Blue
        Me.Label44.Location = New System.Drawing.Point(7, 256)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(120, 11)
        Me.Label44.TabIndex = 31
        Me.Label44.Text = "Limite de Crédito R$"
        '
        'txtSituacao
        '
        Me.txtSituacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtSituacao.DropDownWidth = 160
        Me.txtSituacao.Location = New System.Drawing.Point(8, 233)
        Me.txtSituacao.Name = "txtSituacao"
        Me.txtSituacao.Size = New System.Drawing.Size(176, 21)
        Me.txtSituacao.TabIndex = 25
        '
        'Label43
        '
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(6, 217)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(61, 14)
        Me.Label43.TabIndex = 29
        Me.Label43.Text = "Situação"
        '
        'txtRegiao
        '
        Me.txtRegiao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtRegiao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtRegiao.DropDownWidth = 160
        Me.txtRegiao.Location = New System.Drawing.Point(10, 193)
        Me.txtRegiao.Name = "txtRegiao"
        Me.txtRegiao.Size = New System.Drawing.Size(175, 21)
        Me.txtRegiao.TabIndex = 24
        '
        'Label42
        '
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(7, 174)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(48, 16)
        Me.Label42.TabIndex = 27
        Me.Label42.Text = "Região"
        '
        'Label17
        '
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(10, 89)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 14)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "Classificação"
        '
        'txtSeguimento
        '
        Me.txtSeguimento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSeguimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtSeguimento.DropDownWidth = 160
        Me.txtSeguimento.Location = New System.Drawing.Point(10, 149)
        Me.txtSeguimento.Name = "txtSeguimento"
        Me.txtSeguimento.Size = New System.Drawing.Size(175, 21)
        Me.txtSeguimento.TabIndex = 23
        '
        'Label41
        '
        Me.Label41.ForeColor = System.Drawing.Color.Blue
        Me.Label41.Location = New System.Drawing.Point(7, 130)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(72, 16)
        Me.Label41.TabIndex = 25
        Me.Label41.Text = "Seguimento"
        '
        'txtClassificação
        '
        Me.txtClassificação.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtClassificação.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtClassificação.DropDownWidth = 160
        Me.txtClassificação.Location = New System.Drawing.Point(10, 106)
        Me.txtClassificação.Name = "txtClassificação"
        Me.txtClassificação.Size = New System.Drawing.Size(175, 21)
        Me.txtClassificação.TabIndex = 22
        '
        'txtRepresentante
        '
        Me.txtRepresentante.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtRepresentante.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtRepresentante.DropDownWidth = 160
        Me.txtRepresentante.Location = New System.Drawing.Point(10, 65)
        Me.txtRepresentante.Name = "txtRepresentante"
        Me.txtRepresentante.Size = New System.Drawing.Size(175, 21)
        Me.txtRepresentante.TabIndex = 21
        '
        'Label40
        '
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(7, 49)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(80, 14)
        Me.Label40.TabIndex = 21
        Me.Label40.Text = "Representante"
        '
        'txtVendedor
        '
        Me.txtVendedor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtVendedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtVendedor.DropDownWidth = 159
        Me.txtVendedor.Location = New System.Drawing.Point(10, 25)
        Me.txtVendedor.Name = "txtVendedor"
        Me.txtVendedor.Size = New System.Drawing.Size(174, 21)
        Me.txtVendedor.TabIndex = 20
        '
        'Label39
        '
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(7, 9)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(56, 11)
        Me.Label39.TabIndex = 19
        Me.Label39.Text = "Vendedor"
        '
        'btPesquisaTransporte
        '
        Me.btPesquisaTransporte.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btPesquisaTransporte.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btPesquisaTransporte.Image = CType(resources.GetObject("btPesquisaTransporte.Image"), System.Drawing.Image)
        Me.btPesquisaTransporte.Location = New System.Drawing.Point(666, 125)
        Me.btPesquisaTransporte.Name = "btPesquisaTransporte"
        Me.btPesquisaTransporte.Size = New System.Drawing.Size(32, 32)
        Me.btPesquisaTransporte.TabIndex = 31
        '
        'TabNotaFiscal
        '
        Me.TabNotaFiscal.Controls.Add(Me.Button6)
        Me.TabNotaFiscal.Controls.Add(Me.cmbNotasFiscais)
        Me.TabNotaFiscal.Controls.Add(Me.LblSaldoNotas)
        Me.TabNotaFiscal.Controls.Add(Me.DataGridViewNotaFiscal)
        Me.TabNotaFiscal.Location = New System.Drawing.Point(4, 22)
        Me.TabNotaFiscal.Name = "TabNotaFiscal"
        Me.TabNotaFiscal.Size = New System.Drawing.Size(710, 302)
        Me.TabNotaFiscal.TabIndex = 9
        Me.TabNotaFiscal.Text = "Nota Fiscal"
        Me.TabNotaFiscal.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Image = My.Resources.Resources.luupa
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.Location = New System.Drawing.Point(653, 273)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(54, 23)
        Me.Button6.TabIndex = 122
        Me.Button6.Text = "PDF"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button6.UseVisualStyleBackColor = True
        '
        'cmbNotasFiscais
        '
        Me.cmbNotasFiscais.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbNotasFiscais.BackColor = System.Drawing.SystemColors.Menu
        Me.cmbNotasFiscais.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbNotasFiscais.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNotasFiscais.FormattingEnabled = True
        Me.cmbNotasFiscais.Location = New System.Drawing.Point(5, 273)
        Me.cmbNotasFiscais.Name = "cmbNotasFiscais"
        Me.cmbNotasFiscais.Size = New System.Drawing.Size(155, 26)
        Me.cmbNotasFiscais.Sorted = True
        Me.cmbNotasFiscais.TabIndex = 121
        '
        'LblSaldoNotas
        '
        Me.LblSaldoNotas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblSaldoNotas.AutoSize = True
        Me.LblSaldoNotas.ForeColor = System.Drawing.Color.Red
        Me.LblSaldoNotas.Location = New System.Drawing.Point(335, 280)
        Me.LblSaldoNotas.Name = "LblSaldoNotas"
        Me.LblSaldoNotas.Size = New System.Drawing.Size(28, 13)
        Me.LblSaldoNotas.TabIndex = 120
        Me.LblSaldoNotas.Text = "0,00"
        '
        'DataGridViewNotaFiscal
        '
        Me.DataGridViewNotaFiscal.AllowUserToAddRows = False
        Me.DataGridViewNotaFiscal.AllowUserToDeleteRows = False
        Me.DataGridViewNotaFiscal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewNotaFiscal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewNotaFiscal.ContextMenuStrip = Me.MenuContextoNotas
        Me.DataGridViewNotaFiscal.Location = New System.Drawing.Point(-4, 3)
        Me.DataGridViewNotaFiscal.Name = "DataGridViewNotaFiscal"
        Me.DataGridViewNotaFiscal.ReadOnly = True
        Me.DataGridViewNotaFiscal.RowHeadersVisible = False
        Me.DataGridViewNotaFiscal.RowTemplate.Height = 30
        Me.DataGridViewNotaFiscal.Size = New System.Drawing.Size(711, 267)
        Me.DataGridViewNotaFiscal.TabIndex = 0
        '
        'MenuContextoNotas
        '
        Me.MenuContextoNotas.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AbrirNFe})
        Me.MenuContextoNotas.Name = "MenuContextoNotas"
        Me.MenuContextoNotas.Size = New System.Drawing.Size(130, 26)
        '
        'AbrirNFe
        '
        Me.AbrirNFe.Name = "AbrirNFe"
        Me.AbrirNFe.Size = New System.Drawing.Size(129, 22)
        Me.AbrirNFe.Text = "Abrir NF-e"
        '
        'TabNFSe
        '
        Me.TabNFSe.Controls.Add(Me.DataGridViewNFSe)
        Me.TabNFSe.Location = New System.Drawing.Point(4, 22)
        Me.TabNFSe.Name = "TabNFSe"
        Me.TabNFSe.Padding = New System.Windows.Forms.Padding(3)
        Me.TabNFSe.Size = New System.Drawing.Size(710, 302)
        Me.TabNFSe.TabIndex = 10
        Me.TabNFSe.Text = "NFS-e"
        Me.TabNFSe.UseVisualStyleBackColor = True
        '
        'DataGridViewNFSe
        '
        Me.DataGridViewNFSe.AllowUserToAddRows = False
        Me.DataGridViewNFSe.AllowUserToDeleteRows = False
        Me.DataGridViewNFSe.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewNFSe.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewNFSe.ContextMenuStrip = Me.MenuContextoNotas
        Me.DataGridViewNFSe.Location = New System.Drawing.Point(0, 18)
        Me.DataGridViewNFSe.Name = "DataGridViewNFSe"
        Me.DataGridViewNFSe.ReadOnly = True
        Me.DataGridViewNFSe.RowHeadersVisible = False
        Me.DataGridViewNFSe.RowTemplate.Height = 30
        Me.DataGridViewNFSe.Size = New System.Drawing.Size(711, 267)
        Me.DataGridViewNFSe.TabIndex = 1
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Fem)
        Me.GroupBox5.Controls.Add(Me.Masc)
        Me.GroupBox5.ForeColor = System.Drawing.Color.Red
        Me.GroupBox5.Location = New System.Drawing.Point(152, 1)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(110, 40)
        Me.GroupBox5.TabIndex = 6
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Sexo"
        '
        'Fem
        '
        Me.Fem.ForeColor = System.Drawing.Color.Blue
        Me.Fem.Location = New System.Drawing.Point(60, 19)
        Me.Fem.Name = "Fem"
        Me.Fem.Size = New System.Drawing.Size(48, 16)
        Me.Fem.TabIndex = 29
        Me.Fem.Text = "Fem"
        '
        'Masc
        '
        Me.Masc.ForeColor = System.Drawing.Color.Blue
        Me.Masc.Location = New System.Drawing.Point(8, 19)
        Me.Masc.Name = "Masc"
        Me.Masc.Size = New System.Drawing.Size(56, 16)
        Me.Masc.TabIndex = 27
        Me.Masc.Text = "Masc"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Juridica)
        Me.GroupBox4.Controls.Add(Me.Fisica)
        Me.GroupBox4.ForeColor = System.Drawing.Color.Red
        Me.GroupBox4.Location = New System.Drawing.Point(8, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(136, 40)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Tipo Pessoa"
        '
        'Juridica
        '
        Me.Juridica.ForeColor = System.Drawing.Color.Blue
        Me.Juridica.Location = New System.Drawing.Point(64, 19)
        Me.Juridica.Name = "Juridica"
        Me.Juridica.Size = New System.Drawing.Size(64, 16)
        Me.Juridica.TabIndex = 26
        Me.Juridica.Text = "Juridica"
        '
        'Fisica
        '
        Me.Fisica.ForeColor = System.Drawing.Color.Blue
        Me.Fisica.Location = New System.Drawing.Point(8, 19)
        Me.Fisica.Name = "Fisica"
        Me.Fisica.Size = New System.Drawing.Size(56, 16)
        Me.Fisica.TabIndex = 25
        Me.Fisica.Text = "Física"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.txtNascimento)
        Me.GroupBox3.Controls.Add(Me.txtRG)
        Me.GroupBox3.Controls.Add(Me.txtCPf)
        Me.GroupBox3.Controls.Add(Me.txtEmail)
        Me.GroupBox3.Controls.Add(Me.txtCodigoCliente)
        Me.GroupBox3.Controls.Add(Me.txtSobrenome)
        Me.GroupBox3.Controls.Add(Me.txtNome)
        Me.GroupBox3.Controls.Add(Me.lblNome)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.lblRSocial)
        Me.GroupBox3.Controls.Add(Me.lblSobrenome)
        Me.GroupBox3.Controls.Add(Me.lblFantasia)
        Me.GroupBox3.Controls.Add(Me.lblRG)
        Me.GroupBox3.Controls.Add(Me.lblIE)
        Me.GroupBox3.Controls.Add(Me.lblCPF)
        Me.GroupBox3.Controls.Add(Me.lblCNPJ)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(8, 40)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(717, 88)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Identificação"
        '
        'txtNascimento
        '
        Me.txtNascimento.Location = New System.Drawing.Point(623, 16)
        Me.txtNascimento.Mask = "00/00/0000"
        Me.txtNascimento.Name = "txtNascimento"
        Me.txtNascimento.Size = New System.Drawing.Size(79, 20)
        Me.txtNascimento.TabIndex = 4
        Me.txtNascimento.ValidatingType = GetType(Date)
        '
        'txtRG
        '
        Me.txtRG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRG.Location = New System.Drawing.Point(420, 16)
        Me.txtRG.MaxLength = 50
        Me.txtRG.Name = "txtRG"
        Me.txtRG.Size = New System.Drawing.Size(115, 20)
        Me.txtRG.TabIndex = 3
        '
        'txtCPf
        '
        Me.txtCPf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCPf.Location = New System.Drawing.Point(168, 16)
        Me.txtCPf.Name = "txtCPf"
        Me.txtCPf.Size = New System.Drawing.Size(214, 20)
        Me.txtCPf.TabIndex = 2
        '
        'txtCodigoCliente
        '
        Me.txtCodigoCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoCliente.Location = New System.Drawing.Point(71, 15)
        Me.txtCodigoCliente.Name = "txtCodigoCliente"
        Me.txtCodigoCliente.Size = New System.Drawing.Size(57, 20)
        Me.txtCodigoCliente.TabIndex = 1
        '
        'txtSobrenome
        '
        Me.txtSobrenome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSobrenome.Location = New System.Drawing.Point(71, 59)
        Me.txtSobrenome.MaxLength = 50
        Me.txtSobrenome.Name = "txtSobrenome"
        Me.txtSobrenome.Size = New System.Drawing.Size(311, 20)
        Me.txtSobrenome.TabIndex = 6
        '
        'txtNome
        '
        Me.txtNome.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNome.Location = New System.Drawing.Point(71, 37)
        Me.txtNome.MaxLength = 65
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(311, 20)
        Me.txtNome.TabIndex = 5
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(8, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(48, 16)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Código"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(386, 65)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(48, 16)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "e-mail"
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(554, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(64, 16)
        Me.Label19.TabIndex = 12
        Me.Label19.Text = "Nascimento"
        '
        'lblRSocial
        '
        Me.lblRSocial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRSocial.ForeColor = System.Drawing.Color.Blue
        Me.lblRSocial.Location = New System.Drawing.Point(9, 43)
        Me.lblRSocial.Name = "lblRSocial"
        Me.lblRSocial.Size = New System.Drawing.Size(56, 16)
        Me.lblRSocial.TabIndex = 20
        Me.lblRSocial.Text = "R. Social"
        '
        'lblSobrenome
        '
        Me.lblSobrenome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSobrenome.ForeColor = System.Drawing.Color.Blue
        Me.lblSobrenome.Location = New System.Drawing.Point(8, 64)
        Me.lblSobrenome.Name = "lblSobrenome"
        Me.lblSobrenome.Size = New System.Drawing.Size(64, 16)
        Me.lblSobrenome.TabIndex = 2
        Me.lblSobrenome.Text = "Sobrenome"
        '
        'lblFantasia
        '
        Me.lblFantasia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFantasia.ForeColor = System.Drawing.Color.Blue
        Me.lblFantasia.Location = New System.Drawing.Point(10, 63)
        Me.lblFantasia.Name = "lblFantasia"
        Me.lblFantasia.Size = New System.Drawing.Size(56, 16)
        Me.lblFantasia.TabIndex = 21
        Me.lblFantasia.Text = "Fantasia"
        '
        'lblIE
        '
        Me.lblIE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIE.ForeColor = System.Drawing.Color.Blue
        Me.lblIE.Location = New System.Drawing.Point(388, 20)
        Me.lblIE.Name = "lblIE"
        Me.lblIE.Size = New System.Drawing.Size(18, 17)
        Me.lblIE.TabIndex = 18
        Me.lblIE.Text = "IE"
        '
        'lblCPF
        '
        Me.lblCPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCPF.ForeColor = System.Drawing.Color.Blue
        Me.lblCPF.Location = New System.Drawing.Point(135, 19)
        Me.lblCPF.Name = "lblCPF"
        Me.lblCPF.Size = New System.Drawing.Size(32, 16)
        Me.lblCPF.TabIndex = 8
        Me.lblCPF.Text = "CPF"
        '
        'lblCNPJ
        '
        Me.lblCNPJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCNPJ.ForeColor = System.Drawing.Color.Blue
        Me.lblCNPJ.Location = New System.Drawing.Point(132, 19)
        Me.lblCNPJ.Name = "lblCNPJ"
        Me.lblCNPJ.Size = New System.Drawing.Size(40, 16)
        Me.lblCNPJ.TabIndex = 19
        Me.lblCNPJ.Text = "CNPJ"
        '
        'Label32
        '
        Me.Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(370, 539)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(91, 16)
        Me.Label32.TabIndex = 14
        Me.Label32.Text = "Endereços"
        '
        'Label31
        '
        Me.Label31.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Red
        Me.Label31.Location = New System.Drawing.Point(346, 539)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(32, 16)
        Me.Label31.TabIndex = 13
        Me.Label31.Text = "F7-"
        '
        'BTAjuda
        '
        Me.BTAjuda.Name = "BTAjuda"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(0, 48)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(164, 0)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(741, 489)
        Me.TabControl1.TabIndex = 2
        '
        'Label30
        '
        Me.Label30.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(276, 539)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(83, 16)
        Me.Label30.TabIndex = 12
        Me.Label30.Text = "Explorar"
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.Name = "ToolBarButton6"
        Me.ToolBarButton6.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.ToolBarButton6.Tag = ""
        '
        'Label29
        '
        Me.Label29.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Red
        Me.Label29.Location = New System.Drawing.Point(252, 539)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(32, 16)
        Me.Label29.TabIndex = 11
        Me.Label29.Text = "F6-"
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(88, 539)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(32, 16)
        Me.Label22.TabIndex = 5
        Me.Label22.Text = "F2-"
        '
        'Label23
        '
        Me.Label23.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(112, 539)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(48, 16)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Novo"
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(32, 539)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(48, 16)
        Me.Label21.TabIndex = 4
        Me.Label21.Text = "Ajuda"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Red
        Me.Label27.Location = New System.Drawing.Point(161, 539)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(32, 16)
        Me.Label27.TabIndex = 9
        Me.Label27.Text = "F5-"
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(1, 540)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(32, 16)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "F1-"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(190, 539)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(56, 16)
        Me.Label28.TabIndex = 10
        Me.Label28.Text = "Excluir"
        '
        'Sair
        '
        Me.Sair.ImageIndex = 8
        Me.Sair.Name = "Sair"
        Me.Sair.Tag = "Sair"
        Me.Sair.ToolTipText = "Sair"
        '
        'Contatos
        '
        Me.Contatos.ImageIndex = 7
        Me.Contatos.Name = "Contatos"
        Me.Contatos.Tag = "Contatos"
        Me.Contatos.ToolTipText = "Abrir Contatos"
        '
        'Ajuda
        '
        Me.Ajuda.ImageIndex = 6
        Me.Ajuda.Name = "Ajuda"
        Me.Ajuda.Tag = "Ajuda"
        Me.Ajuda.ToolTipText = "Ajuda"
        '
        'Email
        '
        Me.Email.ImageIndex = 5
        Me.Email.Name = "Email"
        Me.Email.Tag = "Email"
        Me.Email.ToolTipText = "Enviar E-mail"
        '
        'Pesquisar
        '
        Me.Pesquisar.ImageIndex = 4
        Me.Pesquisar.Name = "Pesquisar"
        Me.Pesquisar.Tag = "Pesquisar"
        Me.Pesquisar.ToolTipText = "Procurar Clientes"
        '
        'Excluir
        '
        Me.Excluir.ImageIndex = 9
        Me.Excluir.Name = "Excluir"
        Me.Excluir.Tag = "Excluir"
        Me.Excluir.ToolTipText = "Excluir Clientes"
        '
        'Salvar
        '
        Me.Salvar.ImageIndex = 10
        Me.Salvar.Name = "Salvar"
        Me.Salvar.Tag = "Salvar"
        Me.Salvar.ToolTipText = "Gravar Aterações"
        '
        'Limpar
        '
        Me.Limpar.ImageIndex = 1
        Me.Limpar.Name = "Limpar"
        Me.Limpar.Tag = "Limpar"
        Me.Limpar.ToolTipText = "Limpar Tela"
        '
        'Novo
        '
        Me.Novo.ImageIndex = 0
        Me.Novo.Name = "Novo"
        Me.Novo.Tag = "Novo"
        Me.Novo.ToolTipText = "Incluir Novo Cliente"
        '
        'ToolBar1
        '
        Me.ToolBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.Novo, Me.Limpar, Me.Salvar, Me.Excluir, Me.Pesquisar, Me.Email, Me.Ajuda, Me.Contatos, Me.Relatório, Me.Sair})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(45, 44)
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(742, 44)
        Me.ToolBar1.TabIndex = 19
        '
        'Relatório
        '
        Me.Relatório.ImageIndex = 11
        Me.Relatório.Name = "Relatório"
        Me.Relatório.Tag = "Relatório"
        Me.Relatório.ToolTipText = "Relatório de Clientes"
        '
        'comboEmpresas
        '
        Me.comboEmpresas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboEmpresas.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboEmpresas.FormattingEnabled = True
        Me.comboEmpresas.Location = New System.Drawing.Point(531, 0)
        Me.comboEmpresas.Name = "comboEmpresas"
        Me.comboEmpresas.Size = New System.Drawing.Size(210, 33)
        Me.comboEmpresas.TabIndex = 20
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'CadClientes
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(741, 559)
        Me.Controls.Add(Me.comboEmpresas)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "CadClientes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Clientes"
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabControl3.ResumeLayout(False)
        Me.TabTelefones.ResumeLayout(False)
        CType(Me.DataGridViewTelefones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabEndereços.ResumeLayout(False)
        CType(Me.DataGridViewEndereços, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabObs.ResumeLayout(False)
        Me.TabObs.PerformLayout()
        Me.TabContatos.ResumeLayout(False)
        CType(Me.DataGridViewContatos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabOrçamentos.ResumeLayout(False)
        CType(Me.DataGridViewOrça, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPedidos.ResumeLayout(False)
        CType(Me.DataGridViewPedidos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuContextoPedidos.ResumeLayout(False)
        Me.TabCompras.ResumeLayout(False)
        Me.TabCompras.PerformLayout()
        CType(Me.DataGridViewCompras, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabFinanceiro.ResumeLayout(False)
        Me.TabFinanceiro.PerformLayout()
        CType(Me.DataGridViewFinanceiro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCatálogo.ResumeLayout(False)
        Me.TabCatálogo.PerformLayout()
        Me.TabNotaFiscal.ResumeLayout(False)
        Me.TabNotaFiscal.PerformLayout()
        CType(Me.DataGridViewNotaFiscal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuContextoNotas.ResumeLayout(False)
        Me.TabNFSe.ResumeLayout(False)
        CType(Me.DataGridViewNFSe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
