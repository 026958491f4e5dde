Partial Class CadFornecedores
    Inherits System.Windows.Forms.Form

    'OBSERVAçÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CadFornecedores))
        Me.BarradeMenus = New System.Windows.Forms.ToolStrip()
        Me.Novo = New System.Windows.Forms.ToolStripButton()
        Me.Limpar = New System.Windows.Forms.ToolStripButton()
        Me.Salvar = New System.Windows.Forms.ToolStripButton()
        Me.Excluir = New System.Windows.Forms.ToolStripButton()
        Me.Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.Email = New System.Windows.Forms.ToolStripButton()
        Me.CódigoOriginal = New System.Windows.Forms.ToolStripButton()
        Me.Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnPrimeiro = New System.Windows.Forms.ToolStripButton()
        Me.BtnAnterior = New System.Windows.Forms.ToolStripButton()
        Me.BtnPróximo = New System.Windows.Forms.ToolStripButton()
        Me.BtnÚltimo = New System.Windows.Forms.ToolStripButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TabPrincipal = New System.Windows.Forms.TabControl()
        Me.TabFornecedores = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtCelular = New System.Windows.Forms.MaskedTextBox()
        Me.txtTelefone2 = New System.Windows.Forms.MaskedTextBox()
        Me.txtFax = New System.Windows.Forms.MaskedTextBox()
        Me.txtTelefone1 = New System.Windows.Forms.MaskedTextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtSite = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtRamal1 = New System.Windows.Forms.TextBox()
        Me.txtRamal2 = New System.Windows.Forms.TextBox()
        Me.txtContato = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtCEP = New System.Windows.Forms.MaskedTextBox()
        Me.txtCidade = New System.Windows.Forms.ComboBox()
        Me.txtUF = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBairro = New System.Windows.Forms.TextBox()
        Me.txtComplemento = New System.Windows.Forms.TextBox()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.txtRua = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckFisica = New System.Windows.Forms.RadioButton()
        Me.CheckJuridica = New System.Windows.Forms.RadioButton()
        Me.txtIE = New System.Windows.Forms.TextBox()
        Me.LblIE = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFantasia = New System.Windows.Forms.TextBox()
        Me.txtRazaoSocial = New System.Windows.Forms.TextBox()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCNPJ = New System.Windows.Forms.MaskedTextBox()
        Me.txtCPF = New System.Windows.Forms.MaskedTextBox()
        Me.lblCNPJ = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabCatalogos = New System.Windows.Forms.TabPage()
        Me.txtDataCadastro = New System.Windows.Forms.TextBox()
        Me.btInserir = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Inativo = New System.Windows.Forms.RadioButton()
        Me.Ativo = New System.Windows.Forms.RadioButton()
        Me.txtObservacao = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtSeguimento = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TabFicha = New System.Windows.Forms.TabPage()
        Me.LblSaldo = New System.Windows.Forms.Label()
        Me.Saldolbl = New System.Windows.Forms.Label()
        Me.txtSaldoFicha = New System.Windows.Forms.ComboBox()
        Me.DataFicha = New System.Windows.Forms.DataGridView()
        Me.TabNota = New System.Windows.Forms.TabPage()
        Me.DataNotaFiscal = New System.Windows.Forms.DataGridView()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ComboEmpresas = New System.Windows.Forms.ComboBox()
        Me.BarradeMenus.SuspendLayout()
        Me.TabPrincipal.SuspendLayout()
        Me.TabFornecedores.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabCatalogos.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabFicha.SuspendLayout()
        CType(Me.DataFicha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabNota.SuspendLayout()
        CType(Me.DataNotaFiscal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarradeMenus
        '
        Me.BarradeMenus.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.BarradeMenus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Novo, Me.Limpar, Me.Salvar, Me.Excluir, Me.Pesquisar, Me.Email, Me.CódigoOriginal, Me.Ajuda, Me.ToolStripButton1, Me.Sair, Me.ToolStripSeparator1, Me.btnPrimeiro, Me.BtnAnterior, Me.BtnPróximo, Me.BtnÚltimo})
        Me.BarradeMenus.Location = New System.Drawing.Point(0, 0)
        Me.BarradeMenus.Name = "BarradeMenus"
        Me.BarradeMenus.Size = New System.Drawing.Size(884, 39)
        Me.BarradeMenus.TabIndex = 39
        Me.BarradeMenus.Text = "BarradeMenus"
        '
        'Novo
        '
        Me.Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Novo.Image = CType(resources.GetObject("Novo.Image"), System.Drawing.Image)
        Me.Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Novo.Name = "Novo"
        Me.Novo.Size = New System.Drawing.Size(36, 36)
        Me.Novo.Text = "Novo"
        Me.Novo.ToolTipText = "Incluir Novo Fornecedor"
        '
        'Limpar
        '
        Me.Limpar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Limpar.Image = CType(resources.GetObject("Limpar.Image"), System.Drawing.Image)
        Me.Limpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Limpar.Name = "Limpar"
        Me.Limpar.Size = New System.Drawing.Size(36, 36)
        Me.Limpar.Text = "Limpar"
        Me.Limpar.ToolTipText = "Limpar Tela"
        '
        'Salvar
        '
        Me.Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Salvar.Image = CType(resources.GetObject("Salvar.Image"), System.Drawing.Image)
        Me.Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Salvar.Name = "Salvar"
        Me.Salvar.Size = New System.Drawing.Size(36, 36)
        Me.Salvar.Text = "Salvar"
        Me.Salvar.ToolTipText = "Gravar Alterações"
        '
        'Excluir
        '
        Me.Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Excluir.Image = CType(resources.GetObject("Excluir.Image"), System.Drawing.Image)
        Me.Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Excluir.Name = "Excluir"
        Me.Excluir.Size = New System.Drawing.Size(36, 36)
        Me.Excluir.Text = "Excluir"
        Me.Excluir.ToolTipText = "Excluir Fornecedor"
        '
        'Pesquisar
        '
        Me.Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Pesquisar.Image = CType(resources.GetObject("Pesquisar.Image"), System.Drawing.Image)
        Me.Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Pesquisar.Name = "Pesquisar"
        Me.Pesquisar.Size = New System.Drawing.Size(36, 36)
        Me.Pesquisar.Text = "Pesquisar"
        Me.Pesquisar.ToolTipText = "Pesquisar Fornecedores"
        '
        'Email
        '
        Me.Email.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Email.Image = CType(resources.GetObject("Email.Image"), System.Drawing.Image)
        Me.Email.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Email.Name = "Email"
        Me.Email.Size = New System.Drawing.Size(36, 36)
        Me.Email.Text = "Email"
        Me.Email.ToolTipText = "Enviar E-Mail"
        '
        'CódigoOriginal
        '
        Me.CódigoOriginal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CódigoOriginal.Image = CType(resources.GetObject("CódigoOriginal.Image"), System.Drawing.Image)
        Me.CódigoOriginal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CódigoOriginal.Name = "CódigoOriginal"
        Me.CódigoOriginal.Size = New System.Drawing.Size(36, 36)
        Me.CódigoOriginal.Text = "Código Original"
        Me.CódigoOriginal.ToolTipText = "Código Original do Fornecedor"
        '
        'Ajuda
        '
        Me.Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Ajuda.Image = CType(resources.GetObject("Ajuda.Image"), System.Drawing.Image)
        Me.Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Ajuda.Name = "Ajuda"
        Me.Ajuda.Size = New System.Drawing.Size(36, 36)
        Me.Ajuda.Text = "Ajuda"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton1.Text = "Imprimir Documento"
        '
        'Sair
        '
        Me.Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Sair.Image = CType(resources.GetObject("Sair.Image"), System.Drawing.Image)
        Me.Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Sair.Name = "Sair"
        Me.Sair.Size = New System.Drawing.Size(36, 36)
        Me.Sair.Text = "Sair"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'btnPrimeiro
        '
        Me.btnPrimeiro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPrimeiro.Image = CType(resources.GetObject("btnPrimeiro.Image"), System.Drawing.Image)
        Me.btnPrimeiro.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrimeiro.Name = "btnPrimeiro"
        Me.btnPrimeiro.Size = New System.Drawing.Size(36, 36)
        Me.btnPrimeiro.Text = "ToolStripButton2"
        '
        'BtnAnterior
        '
        Me.BtnAnterior.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnAnterior.Image = CType(resources.GetObject("BtnAnterior.Image"), System.Drawing.Image)
        Me.BtnAnterior.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnAnterior.Name = "BtnAnterior"
        Me.BtnAnterior.Size = New System.Drawing.Size(36, 36)
        Me.BtnAnterior.Text = "ToolStripButton3"
        '
        'BtnPróximo
        '
        Me.BtnPróximo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnPróximo.Image = CType(resources.GetObject("BtnPróximo.Image"), System.Drawing.Image)
        Me.BtnPróximo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnPróximo.Name = "BtnPróximo"
        Me.BtnPróximo.Size = New System.Drawing.Size(36, 36)
        Me.BtnPróximo.Text = "ToolStripButton4"
        '
        'BtnÚltimo
        '
        Me.BtnÚltimo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnÚltimo.Image = CType(resources.GetObject("BtnÚltimo.Image"), System.Drawing.Image)
        Me.BtnÚltimo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnÚltimo.Name = "BtnÚltimo"
        Me.BtnÚltimo.Size = New System.Drawing.Size(36, 36)
        Me.BtnÚltimo.Text = "ToolStripButton5"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "")
        Me.ImageList1.Images.SetKeyName(12, "")
        '
        'Label34
        '
        Me.Label34.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(717, 467)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(37, 16)
        Me.Label34.TabIndex = 54
        Me.Label34.Text = "Sair"
        '
        'Label33
        '
        Me.Label33.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Red
        Me.Label33.Location = New System.Drawing.Point(671, 467)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(40, 16)
        Me.Label33.TabIndex = 53
        Me.Label33.Text = "F12 -"
        '
        'Label32
        '
        Me.Label32.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(602, 467)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(58, 16)
        Me.Label32.TabIndex = 52
        Me.Label32.Text = "Salvar"
        '
        'Label31
        '
        Me.Label31.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Red
        Me.Label31.Location = New System.Drawing.Point(557, 467)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(40, 16)
        Me.Label31.TabIndex = 51
        Me.Label31.Text = "F10 -"
        '
        'Label28
        '
        Me.Label28.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(477, 467)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(74, 14)
        Me.Label28.TabIndex = 48
        Me.Label28.Text = "Explorar"
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Red
        Me.Label27.Location = New System.Drawing.Point(439, 467)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(32, 13)
        Me.Label27.TabIndex = 47
        Me.Label27.Text = "F5 -"
        '
        'Label26
        '
        Me.Label26.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(373, 467)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(56, 16)
        Me.Label26.TabIndex = 46
        Me.Label26.Text = "Excluir"
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Red
        Me.Label25.Location = New System.Drawing.Point(335, 467)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(32, 16)
        Me.Label25.TabIndex = 45
        Me.Label25.Text = "F3 -"
        '
        'Label24
        '
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(271, 467)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(58, 16)
        Me.Label24.TabIndex = 44
        Me.Label24.Text = "Novo"
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.Location = New System.Drawing.Point(239, 467)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(32, 16)
        Me.Label23.TabIndex = 43
        Me.Label23.Text = "F2 -"
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(177, 467)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(56, 16)
        Me.Label22.TabIndex = 42
        Me.Label22.Text = "Ajuda"
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Red
        Me.Label21.Location = New System.Drawing.Point(143, 467)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(32, 16)
        Me.Label21.TabIndex = 41
        Me.Label21.Text = "F1 -"
        '
        'TabPrincipal
        '
        Me.TabPrincipal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabPrincipal.Controls.Add(Me.TabFornecedores)
        Me.TabPrincipal.Controls.Add(Me.TabPage2)
        Me.TabPrincipal.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TabPrincipal.Location = New System.Drawing.Point(4, 45)
        Me.TabPrincipal.Name = "TabPrincipal"
        Me.TabPrincipal.Padding = New System.Drawing.Point(148, 3)
        Me.TabPrincipal.SelectedIndex = 0
        Me.TabPrincipal.Size = New System.Drawing.Size(876, 419)
        Me.TabPrincipal.TabIndex = 40
        Me.TabPrincipal.TabStop = False
        '
        'TabFornecedores
        '
        Me.TabFornecedores.Controls.Add(Me.GroupBox3)
        Me.TabFornecedores.Controls.Add(Me.GroupBox2)
        Me.TabFornecedores.Controls.Add(Me.GroupBox1)
        Me.TabFornecedores.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabFornecedores.Location = New System.Drawing.Point(4, 22)
        Me.TabFornecedores.Name = "TabFornecedores"
        Me.TabFornecedores.Size = New System.Drawing.Size(868, 393)
        Me.TabFornecedores.TabIndex = 0
        Me.TabFornecedores.Text = "Fornecedores"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.txtCelular)
        Me.GroupBox3.Controls.Add(Me.txtTelefone2)
        Me.GroupBox3.Controls.Add(Me.txtFax)
        Me.GroupBox3.Controls.Add(Me.txtTelefone1)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.txtSite)
        Me.GroupBox3.Controls.Add(Me.txtEmail)
        Me.GroupBox3.Controls.Add(Me.txtRamal1)
        Me.GroupBox3.Controls.Add(Me.txtRamal2)
        Me.GroupBox3.Controls.Add(Me.txtContato)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.Label38)
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox3.Location = New System.Drawing.Point(8, 215)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(851, 146)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Telefone"
        '
        'txtCelular
        '
        Me.txtCelular.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCelular.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCelular.Location = New System.Drawing.Point(711, 72)
        Me.txtCelular.Mask = "(###) ##### - ####"
        Me.txtCelular.Name = "txtCelular"
        Me.txtCelular.Size = New System.Drawing.Size(134, 22)
        Me.txtCelular.TabIndex = 14
        '
        'txtTelefone2
        '
        Me.txtTelefone2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTelefone2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelefone2.Location = New System.Drawing.Point(518, 72)
        Me.txtTelefone2.Mask = "(###) #### - ####"
        Me.txtTelefone2.Name = "txtTelefone2"
        Me.txtTelefone2.Size = New System.Drawing.Size(132, 22)
        Me.txtTelefone2.TabIndex = 12
        '
        'txtFax
        '
        Me.txtFax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFax.Location = New System.Drawing.Point(710, 32)
        Me.txtFax.Mask = "(###) #### - ####"
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(130, 22)
        Me.txtFax.TabIndex = 11
        '
        'txtTelefone1
        '
        Me.txtTelefone1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTelefone1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelefone1.Location = New System.Drawing.Point(518, 32)
        Me.txtTelefone1.Mask = "(###) #### - ####"
        Me.txtTelefone1.Name = "txtTelefone1"
        Me.txtTelefone1.Size = New System.Drawing.Size(132, 22)
        Me.txtTelefone1.TabIndex = 9
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(654, 56)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 16)
        Me.Label16.TabIndex = 20
        Me.Label16.Text = "Ramal"
        '
        'txtSite
        '
        Me.txtSite.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSite.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtSite.Location = New System.Drawing.Point(520, 120)
        Me.txtSite.MaxLength = 50
        Me.txtSite.Name = "txtSite"
        Me.txtSite.Size = New System.Drawing.Size(320, 20)
        Me.txtSite.TabIndex = 16
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtEmail.Location = New System.Drawing.Point(8, 120)
        Me.txtEmail.MaxLength = 64
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(493, 20)
        Me.txtEmail.TabIndex = 15
        '
        'txtRamal1
        '
        Me.txtRamal1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRamal1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRamal1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtRamal1.Location = New System.Drawing.Point(656, 33)
        Me.txtRamal1.MaxLength = 10
        Me.txtRamal1.Name = "txtRamal1"
        Me.txtRamal1.Size = New System.Drawing.Size(48, 20)
        Me.txtRamal1.TabIndex = 10
        '
        'txtRamal2
        '
        Me.txtRamal2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRamal2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRamal2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtRamal2.Location = New System.Drawing.Point(657, 75)
        Me.txtRamal2.MaxLength = 10
        Me.txtRamal2.Name = "txtRamal2"
        Me.txtRamal2.Size = New System.Drawing.Size(48, 20)
        Me.txtRamal2.TabIndex = 13
        '
        'txtContato
        '
        Me.txtContato.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtContato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContato.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtContato.Location = New System.Drawing.Point(8, 32)
        Me.txtContato.MaxLength = 25
        Me.txtContato.Name = "txtContato"
        Me.txtContato.Size = New System.Drawing.Size(493, 20)
        Me.txtContato.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(8, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(221, 16)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Contato"
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(517, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 16)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "Telefone 1"
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(517, 57)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(64, 15)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Telefone 2"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(654, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 16)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "Ramal"
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(707, 14)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(24, 16)
        Me.Label17.TabIndex = 21
        Me.Label17.Text = "Fax"
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(707, 56)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(48, 16)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Celular"
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(5, 104)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 13)
        Me.Label19.TabIndex = 23
        Me.Label19.Text = "Email"
        '
        'Label20
        '
        Me.Label20.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(340, 104)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(245, 0)
        Me.Label20.TabIndex = 24
        '
        'Label38
        '
        Me.Label38.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(517, 104)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(104, 16)
        Me.Label38.TabIndex = 25
        Me.Label38.Text = "Home Page (Site)"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.txtCEP)
        Me.GroupBox2.Controls.Add(Me.txtCidade)
        Me.GroupBox2.Controls.Add(Me.txtUF)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtBairro)
        Me.GroupBox2.Controls.Add(Me.txtComplemento)
        Me.GroupBox2.Controls.Add(Me.txtNumero)
        Me.GroupBox2.Controls.Add(Me.txtRua)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label39)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(8, 111)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(851, 100)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Endereço"
        '
        'txtCEP
        '
        Me.txtCEP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCEP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCEP.Location = New System.Drawing.Point(740, 70)
        Me.txtCEP.Mask = "##### - ###"
        Me.txtCEP.Name = "txtCEP"
        Me.txtCEP.Size = New System.Drawing.Size(100, 22)
        Me.txtCEP.TabIndex = 7
        '
        'txtCidade
        '
        Me.txtCidade.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCidade.FormattingEnabled = True
        Me.txtCidade.Location = New System.Drawing.Point(536, 69)
        Me.txtCidade.MaxLength = 25
        Me.txtCidade.Name = "txtCidade"
        Me.txtCidade.Size = New System.Drawing.Size(198, 21)
        Me.txtCidade.TabIndex = 6
        '
        'txtUF
        '
        Me.txtUF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUF.FormattingEnabled = True
        Me.txtUF.Location = New System.Drawing.Point(480, 69)
        Me.txtUF.MaxLength = 2
        Me.txtUF.Name = "txtUF"
        Me.txtUF.Size = New System.Drawing.Size(48, 21)
        Me.txtUF.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(627, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Complemento"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(536, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 16)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Número"
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(7, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(221, 16)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Rua/Av."
        '
        'txtBairro
        '
        Me.txtBairro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBairro.Location = New System.Drawing.Point(8, 70)
        Me.txtBairro.MaxLength = 25
        Me.txtBairro.Name = "txtBairro"
        Me.txtBairro.Size = New System.Drawing.Size(465, 20)
        Me.txtBairro.TabIndex = 4
        '
        'txtComplemento
        '
        Me.txtComplemento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComplemento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComplemento.Location = New System.Drawing.Point(629, 32)
        Me.txtComplemento.MaxLength = 50
        Me.txtComplemento.Name = "txtComplemento"
        Me.txtComplemento.Size = New System.Drawing.Size(211, 20)
        Me.txtComplemento.TabIndex = 3
        '
        'txtNumero
        '
        Me.txtNumero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumero.Location = New System.Drawing.Point(539, 32)
        Me.txtNumero.MaxLength = 6
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(82, 20)
        Me.txtNumero.TabIndex = 2
        '
        'txtRua
        '
        Me.txtRua.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRua.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRua.Location = New System.Drawing.Point(8, 32)
        Me.txtRua.MaxLength = 50
        Me.txtRua.Name = "txtRua"
        Me.txtRua.Size = New System.Drawing.Size(524, 20)
        Me.txtRua.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(5, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(213, 16)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Bairro"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(533, 55)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 16)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Cidade"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(477, 55)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 16)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "UF"
        '
        'Label39
        '
        Me.Label39.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(738, 56)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(32, 16)
        Me.Label39.TabIndex = 20
        Me.Label39.Text = "Cep"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.CheckFisica)
        Me.GroupBox1.Controls.Add(Me.CheckJuridica)
        Me.GroupBox1.Controls.Add(Me.txtIE)
        Me.GroupBox1.Controls.Add(Me.LblIE)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtFantasia)
        Me.GroupBox1.Controls.Add(Me.txtRazaoSocial)
        Me.GroupBox1.Controls.Add(Me.txtCodigo)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtCNPJ)
        Me.GroupBox1.Controls.Add(Me.txtCPF)
        Me.GroupBox1.Controls.Add(Me.lblCNPJ)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(851, 102)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Identificação"
        '
        'CheckFisica
        '
        Me.CheckFisica.AutoSize = True
        Me.CheckFisica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckFisica.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckFisica.Location = New System.Drawing.Point(629, 14)
        Me.CheckFisica.Name = "CheckFisica"
        Me.CheckFisica.Size = New System.Drawing.Size(52, 17)
        Me.CheckFisica.TabIndex = 3
        Me.CheckFisica.TabStop = True
        Me.CheckFisica.Text = "Fisica"
        Me.CheckFisica.UseVisualStyleBackColor = True
        '
        'CheckJuridica
        '
        Me.CheckJuridica.AutoSize = True
        Me.CheckJuridica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckJuridica.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckJuridica.Location = New System.Drawing.Point(687, 14)
        Me.CheckJuridica.Name = "CheckJuridica"
        Me.CheckJuridica.Size = New System.Drawing.Size(61, 17)
        Me.CheckJuridica.TabIndex = 3
        Me.CheckJuridica.TabStop = True
        Me.CheckJuridica.Text = "Juridica"
        Me.CheckJuridica.UseVisualStyleBackColor = True
        '
        'txtIE
        '
        Me.txtIE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIE.Location = New System.Drawing.Point(628, 71)
        Me.txtIE.MaxLength = 20
        Me.txtIE.Name = "txtIE"
        Me.txtIE.Size = New System.Drawing.Size(214, 22)
        Me.txtIE.TabIndex = 6
        '
        'LblIE
        '
        Me.LblIE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblIE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblIE.ForeColor = System.Drawing.Color.Blue
        Me.LblIE.Location = New System.Drawing.Point(627, 57)
        Me.LblIE.Name = "LblIE"
        Me.LblIE.Size = New System.Drawing.Size(99, 16)
        Me.LblIE.TabIndex = 14
        Me.LblIE.Text = "Inscricão Estadual"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(7, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Código"
        '
        'txtFantasia
        '
        Me.txtFantasia.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFantasia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFantasia.Location = New System.Drawing.Point(8, 71)
        Me.txtFantasia.MaxLength = 20
        Me.txtFantasia.Name = "txtFantasia"
        Me.txtFantasia.Size = New System.Drawing.Size(605, 20)
        Me.txtFantasia.TabIndex = 5
        '
        'txtRazaoSocial
        '
        Me.txtRazaoSocial.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRazaoSocial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRazaoSocial.Location = New System.Drawing.Point(84, 32)
        Me.txtRazaoSocial.MaxLength = 50
        Me.txtRazaoSocial.Name = "txtRazaoSocial"
        Me.txtRazaoSocial.Size = New System.Drawing.Size(528, 20)
        Me.txtRazaoSocial.TabIndex = 2
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(8, 32)
        Me.txtCodigo.MaxLength = 5
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(64, 20)
        Me.txtCodigo.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(81, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Razão Social"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(8, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Fantasia"
        '
        'txtCNPJ
        '
        Me.txtCNPJ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCNPJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCNPJ.Location = New System.Drawing.Point(629, 32)
        Me.txtCNPJ.Mask = "##,###,###/####-##"
        Me.txtCNPJ.Name = "txtCNPJ"
        Me.txtCNPJ.Size = New System.Drawing.Size(213, 22)
        Me.txtCNPJ.TabIndex = 4
        '
        'txtCPF
        '
        Me.txtCPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCPF.Location = New System.Drawing.Point(628, 33)
        Me.txtCPF.Mask = "###,###,###,##"
        Me.txtCPF.Name = "txtCPF"
        Me.txtCPF.Size = New System.Drawing.Size(214, 22)
        Me.txtCPF.TabIndex = 4
        '
        'lblCNPJ
        '
        Me.lblCNPJ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCNPJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCNPJ.ForeColor = System.Drawing.Color.Blue
        Me.lblCNPJ.Location = New System.Drawing.Point(627, 16)
        Me.lblCNPJ.Name = "lblCNPJ"
        Me.lblCNPJ.Size = New System.Drawing.Size(40, 16)
        Me.lblCNPJ.TabIndex = 12
        Me.lblCNPJ.Text = "CNPJ"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TabControl2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(868, 393)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Diversos"
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl2.Controls.Add(Me.TabCatalogos)
        Me.TabControl2.Controls.Add(Me.TabFicha)
        Me.TabControl2.Controls.Add(Me.TabNota)
        Me.TabControl2.Location = New System.Drawing.Point(14, 4)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(678, 364)
        Me.TabControl2.TabIndex = 15
        Me.TabControl2.TabStop = False
        '
        'TabCatalogos
        '
        Me.TabCatalogos.BackColor = System.Drawing.SystemColors.Control
        Me.TabCatalogos.Controls.Add(Me.txtDataCadastro)
        Me.TabCatalogos.Controls.Add(Me.btInserir)
        Me.TabCatalogos.Controls.Add(Me.GroupBox4)
        Me.TabCatalogos.Controls.Add(Me.txtObservacao)
        Me.TabCatalogos.Controls.Add(Me.Label36)
        Me.TabCatalogos.Controls.Add(Me.Label37)
        Me.TabCatalogos.Controls.Add(Me.txtSeguimento)
        Me.TabCatalogos.Controls.Add(Me.Label35)
        Me.TabCatalogos.Location = New System.Drawing.Point(4, 22)
        Me.TabCatalogos.Name = "TabCatalogos"
        Me.TabCatalogos.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCatalogos.Size = New System.Drawing.Size(670, 338)
        Me.TabCatalogos.TabIndex = 0
        Me.TabCatalogos.Text = "Catalogos"
        '
        'txtDataCadastro
        '
        Me.txtDataCadastro.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtDataCadastro.Location = New System.Drawing.Point(99, 312)
        Me.txtDataCadastro.Name = "txtDataCadastro"
        Me.txtDataCadastro.Size = New System.Drawing.Size(100, 20)
        Me.txtDataCadastro.TabIndex = 22
        '
        'btInserir
        '
        Me.btInserir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btInserir.Image = My.Resources.Resources.fill_down
        Me.btInserir.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btInserir.Location = New System.Drawing.Point(327, 47)
        Me.btInserir.Name = "btInserir"
        Me.btInserir.Size = New System.Drawing.Size(75, 23)
        Me.btInserir.TabIndex = 21
        Me.btInserir.Text = "Inserir:"
        Me.btInserir.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.Inativo)
        Me.GroupBox4.Controls.Add(Me.Ativo)
        Me.GroupBox4.ForeColor = System.Drawing.Color.Red
        Me.GroupBox4.Location = New System.Drawing.Point(408, 14)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(256, 56)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Situação"
        '
        'Inativo
        '
        Me.Inativo.ForeColor = System.Drawing.Color.Blue
        Me.Inativo.Location = New System.Drawing.Point(145, 19)
        Me.Inativo.Name = "Inativo"
        Me.Inativo.Size = New System.Drawing.Size(64, 26)
        Me.Inativo.TabIndex = 1
        Me.Inativo.Text = "Inativo"
        '
        'Ativo
        '
        Me.Ativo.ForeColor = System.Drawing.Color.Blue
        Me.Ativo.Location = New System.Drawing.Point(68, 19)
        Me.Ativo.Name = "Ativo"
        Me.Ativo.Size = New System.Drawing.Size(59, 26)
        Me.Ativo.TabIndex = 0
        Me.Ativo.Text = "Ativo"
        '
        'txtObservacao
        '
        Me.txtObservacao.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObservacao.Location = New System.Drawing.Point(9, 76)
        Me.txtObservacao.Multiline = True
        Me.txtObservacao.Name = "txtObservacao"
        Me.txtObservacao.Size = New System.Drawing.Size(655, 233)
        Me.txtObservacao.TabIndex = 2
        '
        'Label36
        '
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(6, 57)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(298, 16)
        Me.Label36.TabIndex = 18
        Me.Label36.Text = "Observação:"
        '
        'Label37
        '
        Me.Label37.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Location = New System.Drawing.Point(6, 319)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(96, 16)
        Me.Label37.TabIndex = 19
        Me.Label37.Text = "Data de Cadastro:"
        '
        'txtSeguimento
        '
        Me.txtSeguimento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSeguimento.DropDownWidth = 304
        Me.txtSeguimento.Location = New System.Drawing.Point(73, 23)
        Me.txtSeguimento.Name = "txtSeguimento"
        Me.txtSeguimento.Size = New System.Drawing.Size(329, 21)
        Me.txtSeguimento.TabIndex = 1
        '
        'Label35
        '
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(6, 26)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(298, 16)
        Me.Label35.TabIndex = 17
        Me.Label35.Text = "Seguimento:"
        '
        'TabFicha
        '
        Me.TabFicha.BackColor = System.Drawing.SystemColors.Control
        Me.TabFicha.Controls.Add(Me.LblSaldo)
        Me.TabFicha.Controls.Add(Me.Saldolbl)
        Me.TabFicha.Controls.Add(Me.txtSaldoFicha)
        Me.TabFicha.Controls.Add(Me.DataFicha)
        Me.TabFicha.Location = New System.Drawing.Point(4, 22)
        Me.TabFicha.Name = "TabFicha"
        Me.TabFicha.Padding = New System.Windows.Forms.Padding(3)
        Me.TabFicha.Size = New System.Drawing.Size(670, 338)
        Me.TabFicha.TabIndex = 1
        Me.TabFicha.Text = "Ficha Financeira"
        '
        'LblSaldo
        '
        Me.LblSaldo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblSaldo.AutoSize = True
        Me.LblSaldo.Location = New System.Drawing.Point(225, 316)
        Me.LblSaldo.Name = "LblSaldo"
        Me.LblSaldo.Size = New System.Drawing.Size(0, 13)
        Me.LblSaldo.TabIndex = 3
        '
        'Saldolbl
        '
        Me.Saldolbl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Saldolbl.AutoSize = True
        Me.Saldolbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Saldolbl.ForeColor = System.Drawing.Color.Red
        Me.Saldolbl.Location = New System.Drawing.Point(158, 314)
        Me.Saldolbl.Name = "Saldolbl"
        Me.Saldolbl.Size = New System.Drawing.Size(61, 15)
        Me.Saldolbl.TabIndex = 2
        Me.Saldolbl.Text = "Saldo R$:"
        '
        'txtSaldoFicha
        '
        Me.txtSaldoFicha.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSaldoFicha.BackColor = System.Drawing.SystemColors.Control
        Me.txtSaldoFicha.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtSaldoFicha.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtSaldoFicha.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaldoFicha.FormattingEnabled = True
        Me.txtSaldoFicha.Location = New System.Drawing.Point(6, 311)
        Me.txtSaldoFicha.Name = "txtSaldoFicha"
        Me.txtSaldoFicha.Size = New System.Drawing.Size(146, 26)
        Me.txtSaldoFicha.TabIndex = 1
        '
        'DataFicha
        '
        Me.DataFicha.AllowUserToAddRows = False
        Me.DataFicha.AllowUserToDeleteRows = False
        Me.DataFicha.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataFicha.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataFicha.Location = New System.Drawing.Point(-1, -2)
        Me.DataFicha.Name = "DataFicha"
        Me.DataFicha.ReadOnly = True
        Me.DataFicha.RowHeadersVisible = False
        Me.DataFicha.Size = New System.Drawing.Size(674, 305)
        Me.DataFicha.TabIndex = 0
        '
        'TabNota
        '
        Me.TabNota.BackColor = System.Drawing.SystemColors.Control
        Me.TabNota.Controls.Add(Me.DataNotaFiscal)
        Me.TabNota.Location = New System.Drawing.Point(4, 22)
        Me.TabNota.Name = "TabNota"
        Me.TabNota.Padding = New System.Windows.Forms.Padding(3)
        Me.TabNota.Size = New System.Drawing.Size(670, 338)
        Me.TabNota.TabIndex = 3
        Me.TabNota.Text = "Nota Fiscal"
        '
        'DataNotaFiscal
        '
        Me.DataNotaFiscal.AllowUserToAddRows = False
        Me.DataNotaFiscal.AllowUserToDeleteRows = False
        Me.DataNotaFiscal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataNotaFiscal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataNotaFiscal.Location = New System.Drawing.Point(-1, -3)
        Me.DataNotaFiscal.Name = "DataNotaFiscal"
        Me.DataNotaFiscal.ReadOnly = True
        Me.DataNotaFiscal.RowHeadersVisible = False
        Me.DataNotaFiscal.Size = New System.Drawing.Size(675, 338)
        Me.DataNotaFiscal.TabIndex = 0
        '
        'Label41
        '
        Me.Label41.ForeColor = System.Drawing.Color.Blue
        Me.Label41.Location = New System.Drawing.Point(11, 10)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(80, 16)
        Me.Label41.TabIndex = 10
        Me.Label41.Text = "Classificar Por:"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.RadioButton2)
        Me.GroupBox5.Controls.Add(Me.RadioButton1)
        Me.GroupBox5.Location = New System.Drawing.Point(411, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(176, 32)
        Me.GroupBox5.TabIndex = 12
        Me.GroupBox5.TabStop = False
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(115, 10)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(55, 16)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Geral"
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(6, 10)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(120, 16)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Últimas Compras"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(602, 10)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(80, 16)
        Me.CheckBox1.TabIndex = 13
        Me.CheckBox1.Text = "Movimento"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownWidth = 153
        Me.ComboBox2.Location = New System.Drawing.Point(97, 6)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(299, 21)
        Me.ComboBox2.TabIndex = 11
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(0, 41)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(699, 283)
        Me.DataGridView1.TabIndex = 0
        '
        'ComboEmpresas
        '
        Me.ComboEmpresas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboEmpresas.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboEmpresas.FormattingEnabled = True
        Me.ComboEmpresas.Location = New System.Drawing.Point(518, 0)
        Me.ComboEmpresas.Name = "ComboEmpresas"
        Me.ComboEmpresas.Size = New System.Drawing.Size(193, 28)
        Me.ComboEmpresas.TabIndex = 55
        Me.ComboEmpresas.Visible = False
        '
        'CadFornecedores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 492)
        Me.Controls.Add(Me.ComboEmpresas)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.TabPrincipal)
        Me.Controls.Add(Me.BarradeMenus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "CadFornecedores"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro/Alteração de Fornecedores"
        Me.BarradeMenus.ResumeLayout(False)
        Me.BarradeMenus.PerformLayout()
        Me.TabPrincipal.ResumeLayout(False)
        Me.TabFornecedores.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabCatalogos.ResumeLayout(False)
        Me.TabCatalogos.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.TabFicha.ResumeLayout(False)
        Me.TabFicha.PerformLayout()
        CType(Me.DataFicha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabNota.ResumeLayout(False)
        CType(Me.DataNotaFiscal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
