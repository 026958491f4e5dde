Partial Class Compras
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Compras))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtemail = New System.Windows.Forms.TextBox()
        Me.txtRazaoFornecedor = New System.Windows.Forms.TextBox()
        Me.txtCodFornecedor = New System.Windows.Forms.TextBox()
        Me.btPesquisaForn = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btOK = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtTotalProdutos = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTotalIPI = New System.Windows.Forms.TextBox()
        Me.txtTotalICMSST = New System.Windows.Forms.TextBox()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.DataGridCompra = New System.Windows.Forms.DataGridView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DataEntregaProd = New System.Windows.Forms.DateTimePicker()
        Me.btPesquisaProdutos = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtVrIPI = New System.Windows.Forms.TextBox()
        Me.txtICMSsubst = New System.Windows.Forms.TextBox()
        Me.txtIPI = New System.Windows.Forms.TextBox()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.txtQTE = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDescProduto = New System.Windows.Forms.TextBox()
        Me.txtCodProduto = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.DataRecebida = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.DataCompra = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CheckRecebido = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ComboStatus = New System.Windows.Forms.ComboBox()
        Me.btHora = New System.Windows.Forms.Button()
        Me.DataEntrega = New System.Windows.Forms.DateTimePicker()
        Me.txtHora = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.cbCondPagto = New System.Windows.Forms.ComboBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.cbComprador = New System.Windows.Forms.ComboBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.txtContato = New System.Windows.Forms.TextBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.txtOBS = New System.Windows.Forms.TextBox()
        Me.txtFrete = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Limpar = New System.Windows.Forms.ToolStripButton()
        Me.Salvar = New System.Windows.Forms.ToolStripButton()
        Me.Excluir = New System.Windows.Forms.ToolStripButton()
        Me.Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.Relatorios = New System.Windows.Forms.ToolStripButton()
        Me.EnviarEmail = New System.Windows.Forms.ToolStripButton()
        Me.VerificarEstoqueMinimo = New System.Windows.Forms.ToolStripButton()
        Me.EDI = New System.Windows.Forms.ToolStripButton()
        Me.Sair = New System.Windows.Forms.ToolStripButton()
        Me.BarradeMenus = New System.Windows.Forms.ToolStrip()
        Me.Configurar = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.BarradeMenus.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtemail)
        Me.GroupBox1.Controls.Add(Me.txtRazaoFornecedor)
        Me.GroupBox1.Controls.Add(Me.txtCodFornecedor)
        Me.GroupBox1.Controls.Add(Me.btPesquisaForn)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Red
        Me.GroupBox1.Location = New System.Drawing.Point(12, 57)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(783, 41)
        Me.GroupBox1.TabIndex = 71
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Fornecedor "
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(545, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 13)
        Me.Label16.TabIndex = 87
        Me.Label16.Text = " e-mail "
        '
        'txtemail
        '
        Me.txtemail.Location = New System.Drawing.Point(548, 16)
        Me.txtemail.Name = "txtemail"
        Me.txtemail.Size = New System.Drawing.Size(229, 20)
        Me.txtemail.TabIndex = 3
        '
        'txtRazaoFornecedor
        '
        Me.txtRazaoFornecedor.Location = New System.Drawing.Point(73, 16)
        Me.txtRazaoFornecedor.Name = "txtRazaoFornecedor"
        Me.txtRazaoFornecedor.Size = New System.Drawing.Size(432, 20)
        Me.txtRazaoFornecedor.TabIndex = 1
        '
        'txtCodFornecedor
        '
        Me.txtCodFornecedor.Location = New System.Drawing.Point(8, 16)
        Me.txtCodFornecedor.MaxLength = 5
        Me.txtCodFornecedor.Name = "txtCodFornecedor"
        Me.txtCodFornecedor.Size = New System.Drawing.Size(59, 20)
        Me.txtCodFornecedor.TabIndex = 1
        '
        'btPesquisaForn
        '
        Me.btPesquisaForn.ImageIndex = 0
        Me.btPesquisaForn.ImageList = Me.ImageList1
        Me.btPesquisaForn.Location = New System.Drawing.Point(511, 16)
        Me.btPesquisaForn.Name = "btPesquisaForn"
        Me.btPesquisaForn.Size = New System.Drawing.Size(31, 21)
        Me.btPesquisaForn.TabIndex = 2
        Me.btPesquisaForn.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "procurar2.ico")
        Me.ImageList1.Images.SetKeyName(1, "Impressora.ico")
        Me.ImageList1.Images.SetKeyName(2, "Ajuda.ico")
        Me.ImageList1.Images.SetKeyName(3, "Gravar.ico")
        Me.ImageList1.Images.SetKeyName(4, "Lixeira.ico")
        Me.ImageList1.Images.SetKeyName(5, "limpar.ico")
        Me.ImageList1.Images.SetKeyName(6, "MAIL10.ICO")
        Me.ImageList1.Images.SetKeyName(7, "MAPIF2L.ICO")
        '
        'btOK
        '
        Me.btOK.Image = CType(resources.GetObject("btOK.Image"), System.Drawing.Image)
        Me.btOK.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.btOK.Location = New System.Drawing.Point(569, 56)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(42, 35)
        Me.btOK.TabIndex = 10
        Me.btOK.Text = "F3"
        Me.btOK.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btOK.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.txtTotalProdutos)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtTotalIPI)
        Me.GroupBox2.Controls.Add(Me.txtTotalICMSST)
        Me.GroupBox2.Controls.Add(Me.txtTotal)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Red
        Me.GroupBox2.Location = New System.Drawing.Point(801, 42)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(173, 135)
        Me.GroupBox2.TabIndex = 72
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Total R$"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(9, 57)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 13)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "Produto"
        '
        'txtTotalProdutos
        '
        Me.txtTotalProdutos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalProdutos.Enabled = False
        Me.txtTotalProdutos.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalProdutos.Location = New System.Drawing.Point(62, 44)
        Me.txtTotalProdutos.Name = "txtTotalProdutos"
        Me.txtTotalProdutos.Size = New System.Drawing.Size(105, 26)
        Me.txtTotalProdutos.TabIndex = 5
        Me.txtTotalProdutos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(9, 111)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(23, 13)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "IPI "
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(9, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "ICMS ST"
        '
        'txtTotalIPI
        '
        Me.txtTotalIPI.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalIPI.Enabled = False
        Me.txtTotalIPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalIPI.Location = New System.Drawing.Point(62, 100)
        Me.txtTotalIPI.Name = "txtTotalIPI"
        Me.txtTotalIPI.Size = New System.Drawing.Size(105, 26)
        Me.txtTotalIPI.TabIndex = 2
        Me.txtTotalIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalICMSST
        '
        Me.txtTotalICMSST.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalICMSST.Enabled = False
        Me.txtTotalICMSST.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalICMSST.Location = New System.Drawing.Point(62, 72)
        Me.txtTotalICMSST.Name = "txtTotalICMSST"
        Me.txtTotalICMSST.Size = New System.Drawing.Size(105, 26)
        Me.txtTotalICMSST.TabIndex = 1
        Me.txtTotalICMSST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotal
        '
        Me.txtTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.Location = New System.Drawing.Point(6, 15)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(161, 26)
        Me.txtTotal.TabIndex = 0
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DataGridCompra
        '
        Me.DataGridCompra.AllowUserToAddRows = False
        Me.DataGridCompra.AllowUserToDeleteRows = False
        Me.DataGridCompra.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridCompra.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridCompra.Location = New System.Drawing.Point(20, 104)
        Me.DataGridCompra.Name = "DataGridCompra"
        Me.DataGridCompra.ReadOnly = True
        Me.DataGridCompra.RowHeadersVisible = False
        Me.DataGridCompra.Size = New System.Drawing.Size(769, 526)
        Me.DataGridCompra.TabIndex = 74
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.PictureBox1)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.DataEntregaProd)
        Me.GroupBox3.Controls.Add(Me.btOK)
        Me.GroupBox3.Controls.Add(Me.btPesquisaProdutos)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txtVrIPI)
        Me.GroupBox3.Controls.Add(Me.txtICMSsubst)
        Me.GroupBox3.Controls.Add(Me.txtIPI)
        Me.GroupBox3.Controls.Add(Me.txtValor)
        Me.GroupBox3.Controls.Add(Me.txtQTE)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.txtDescProduto)
        Me.GroupBox3.Controls.Add(Me.txtCodProduto)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 636)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(962, 96)
        Me.GroupBox3.TabIndex = 75
        Me.GroupBox3.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(856, 40)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox1.TabIndex = 85
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(617, 56)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 35)
        Me.Button1.TabIndex = 87
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DataEntregaProd
        '
        Me.DataEntregaProd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataEntregaProd.Location = New System.Drawing.Point(470, 71)
        Me.DataEntregaProd.Name = "DataEntregaProd"
        Me.DataEntregaProd.Size = New System.Drawing.Size(79, 20)
        Me.DataEntregaProd.TabIndex = 9
        '
        'btPesquisaProdutos
        '
        Me.btPesquisaProdutos.ImageIndex = 0
        Me.btPesquisaProdutos.ImageList = Me.ImageList1
        Me.btPesquisaProdutos.Location = New System.Drawing.Point(617, 19)
        Me.btPesquisaProdutos.Name = "btPesquisaProdutos"
        Me.btPesquisaProdutos.Size = New System.Drawing.Size(42, 30)
        Me.btPesquisaProdutos.TabIndex = 13
        Me.btPesquisaProdutos.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(467, 56)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 13)
        Me.Label10.TabIndex = 86
        Me.Label10.Text = "Entrega"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(382, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 85
        Me.Label9.Text = "Icms Subst"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(297, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 84
        Me.Label8.Text = "Vr.IPI"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(212, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(31, 13)
        Me.Label7.TabIndex = 83
        Me.Label7.Text = "% IPI"
        '
        'txtVrIPI
        '
        Me.txtVrIPI.Location = New System.Drawing.Point(300, 70)
        Me.txtVrIPI.Name = "txtVrIPI"
        Me.txtVrIPI.Size = New System.Drawing.Size(79, 20)
        Me.txtVrIPI.TabIndex = 7
        '
        'txtICMSsubst
        '
        Me.txtICMSsubst.Location = New System.Drawing.Point(385, 71)
        Me.txtICMSsubst.Name = "txtICMSsubst"
        Me.txtICMSsubst.Size = New System.Drawing.Size(79, 20)
        Me.txtICMSsubst.TabIndex = 8
        '
        'txtIPI
        '
        Me.txtIPI.Location = New System.Drawing.Point(215, 70)
        Me.txtIPI.Name = "txtIPI"
        Me.txtIPI.Size = New System.Drawing.Size(79, 20)
        Me.txtIPI.TabIndex = 6
        '
        'txtValor
        '
        Me.txtValor.Location = New System.Drawing.Point(130, 70)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(79, 20)
        Me.txtValor.TabIndex = 5
        '
        'txtQTE
        '
        Me.txtQTE.Location = New System.Drawing.Point(8, 70)
        Me.txtQTE.Name = "txtQTE"
        Me.txtQTE.Size = New System.Drawing.Size(116, 20)
        Me.txtQTE.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(127, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 13)
        Me.Label6.TabIndex = 76
        Me.Label6.Text = "Valor"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(5, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Quantidade"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(127, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Descrição"
        '
        'txtDescProduto
        '
        Me.txtDescProduto.Location = New System.Drawing.Point(130, 28)
        Me.txtDescProduto.Name = "txtDescProduto"
        Me.txtDescProduto.Size = New System.Drawing.Size(481, 20)
        Me.txtDescProduto.TabIndex = 1
        '
        'txtCodProduto
        '
        Me.txtCodProduto.Location = New System.Drawing.Point(8, 28)
        Me.txtCodProduto.MaxLength = 5
        Me.txtCodProduto.Name = "txtCodProduto"
        Me.txtCodProduto.Size = New System.Drawing.Size(116, 20)
        Me.txtCodProduto.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(5, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Código"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(5, 70)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 13)
        Me.Label15.TabIndex = 91
        Me.Label15.Text = "Recebida:"
        '
        'DataRecebida
        '
        Me.DataRecebida.Enabled = False
        Me.DataRecebida.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataRecebida.Location = New System.Drawing.Point(75, 63)
        Me.DataRecebida.Name = "DataRecebida"
        Me.DataRecebida.Size = New System.Drawing.Size(92, 20)
        Me.DataRecebida.TabIndex = 11
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.DataCompra)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.txtNumero)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.ForeColor = System.Drawing.Color.Red
        Me.GroupBox4.Location = New System.Drawing.Point(801, 183)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(173, 68)
        Me.GroupBox4.TabIndex = 76
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Compra"
        '
        'DataCompra
        '
        Me.DataCompra.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataCompra.Location = New System.Drawing.Point(68, 42)
        Me.DataCompra.Name = "DataCompra"
        Me.DataCompra.Size = New System.Drawing.Size(99, 20)
        Me.DataCompra.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(6, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(33, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Data:"
        '
        'txtNumero
        '
        Me.txtNumero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumero.Location = New System.Drawing.Point(68, 19)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(99, 20)
        Me.txtNumero.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(6, 25)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(47, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Número:"
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.CheckRecebido)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.ComboStatus)
        Me.GroupBox5.Controls.Add(Me.btHora)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.DataEntrega)
        Me.GroupBox5.Controls.Add(Me.DataRecebida)
        Me.GroupBox5.Controls.Add(Me.txtHora)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.ForeColor = System.Drawing.Color.Red
        Me.GroupBox5.Location = New System.Drawing.Point(801, 257)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(173, 118)
        Me.GroupBox5.TabIndex = 77
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Entrega"
        '
        'CheckRecebido
        '
        Me.CheckRecebido.AutoSize = True
        Me.CheckRecebido.Location = New System.Drawing.Point(57, 69)
        Me.CheckRecebido.Name = "CheckRecebido"
        Me.CheckRecebido.Size = New System.Drawing.Size(15, 14)
        Me.CheckRecebido.TabIndex = 94
        Me.CheckRecebido.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(9, 95)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(37, 13)
        Me.Label19.TabIndex = 93
        Me.Label19.Text = "Status"
        '
        'ComboStatus
        '
        Me.ComboStatus.FormattingEnabled = True
        Me.ComboStatus.Items.AddRange(New Object() {"0 - Em Aberto", "1 - Parcial", "2 - Entregue"})
        Me.ComboStatus.Location = New System.Drawing.Point(68, 87)
        Me.ComboStatus.Name = "ComboStatus"
        Me.ComboStatus.Size = New System.Drawing.Size(99, 21)
        Me.ComboStatus.TabIndex = 92
        '
        'btHora
        '
        Me.btHora.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btHora.Location = New System.Drawing.Point(136, 38)
        Me.btHora.Name = "btHora"
        Me.btHora.Size = New System.Drawing.Size(31, 20)
        Me.btHora.TabIndex = 87
        Me.btHora.Text = "OK"
        Me.btHora.UseVisualStyleBackColor = True
        '
        'DataEntrega
        '
        Me.DataEntrega.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataEntrega.Location = New System.Drawing.Point(68, 16)
        Me.DataEntrega.Name = "DataEntrega"
        Me.DataEntrega.Size = New System.Drawing.Size(99, 20)
        Me.DataEntrega.TabIndex = 4
        '
        'txtHora
        '
        Me.txtHora.Location = New System.Drawing.Point(68, 38)
        Me.txtHora.Name = "txtHora"
        Me.txtHora.Size = New System.Drawing.Size(62, 20)
        Me.txtHora.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(6, 45)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(33, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Hora:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(6, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 13)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Data:"
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.cbCondPagto)
        Me.GroupBox6.ForeColor = System.Drawing.Color.Red
        Me.GroupBox6.Location = New System.Drawing.Point(801, 381)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(173, 48)
        Me.GroupBox6.TabIndex = 78
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Condição de Pagamento"
        '
        'cbCondPagto
        '
        Me.cbCondPagto.FormattingEnabled = True
        Me.cbCondPagto.Location = New System.Drawing.Point(9, 19)
        Me.cbCondPagto.Name = "cbCondPagto"
        Me.cbCondPagto.Size = New System.Drawing.Size(158, 21)
        Me.cbCondPagto.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.cbComprador)
        Me.GroupBox7.ForeColor = System.Drawing.Color.Red
        Me.GroupBox7.Location = New System.Drawing.Point(801, 555)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(173, 44)
        Me.GroupBox7.TabIndex = 79
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Comprador"
        '
        'cbComprador
        '
        Me.cbComprador.FormattingEnabled = True
        Me.cbComprador.Location = New System.Drawing.Point(6, 16)
        Me.cbComprador.Name = "cbComprador"
        Me.cbComprador.Size = New System.Drawing.Size(161, 21)
        Me.cbComprador.TabIndex = 0
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.Controls.Add(Me.txtContato)
        Me.GroupBox8.ForeColor = System.Drawing.Color.Red
        Me.GroupBox8.Location = New System.Drawing.Point(801, 508)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(173, 41)
        Me.GroupBox8.TabIndex = 80
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Contato"
        '
        'txtContato
        '
        Me.txtContato.Location = New System.Drawing.Point(8, 15)
        Me.txtContato.Name = "txtContato"
        Me.txtContato.Size = New System.Drawing.Size(159, 20)
        Me.txtContato.TabIndex = 0
        '
        'GroupBox9
        '
        Me.GroupBox9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox9.Controls.Add(Me.txtOBS)
        Me.GroupBox9.ForeColor = System.Drawing.Color.Red
        Me.GroupBox9.Location = New System.Drawing.Point(801, 435)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(173, 67)
        Me.GroupBox9.TabIndex = 81
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Obs."
        '
        'txtOBS
        '
        Me.txtOBS.Location = New System.Drawing.Point(8, 19)
        Me.txtOBS.Multiline = True
        Me.txtOBS.Name = "txtOBS"
        Me.txtOBS.Size = New System.Drawing.Size(159, 39)
        Me.txtOBS.TabIndex = 0
        '
        'txtFrete
        '
        Me.txtFrete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFrete.Location = New System.Drawing.Point(807, 610)
        Me.txtFrete.Name = "txtFrete"
        Me.txtFrete.Size = New System.Drawing.Size(129, 20)
        Me.txtFrete.TabIndex = 82
        Me.txtFrete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(806, 597)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 83
        Me.Label1.Text = "Frete R$"
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(942, 602)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(33, 28)
        Me.Button2.TabIndex = 84
        Me.ToolTip1.SetToolTip(Me.Button2, "Recalcular")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Limpar
        '
        Me.Limpar.Image = CType(resources.GetObject("Limpar.Image"), System.Drawing.Image)
        Me.Limpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Limpar.Name = "Limpar"
        Me.Limpar.Size = New System.Drawing.Size(48, 51)
        Me.Limpar.Text = "Limpar"
        Me.Limpar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Salvar
        '
        Me.Salvar.Image = CType(resources.GetObject("Salvar.Image"), System.Drawing.Image)
        Me.Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Salvar.Name = "Salvar"
        Me.Salvar.Size = New System.Drawing.Size(45, 51)
        Me.Salvar.Text = "Gravar"
        Me.Salvar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Salvar.ToolTipText = "Salvar"
        '
        'Excluir
        '
        Me.Excluir.Image = CType(resources.GetObject("Excluir.Image"), System.Drawing.Image)
        Me.Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Excluir.Name = "Excluir"
        Me.Excluir.Size = New System.Drawing.Size(49, 51)
        Me.Excluir.Text = "Excluir "
        Me.Excluir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Pesquisar
        '
        Me.Pesquisar.Image = CType(resources.GetObject("Pesquisar.Image"), System.Drawing.Image)
        Me.Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Pesquisar.Name = "Pesquisar"
        Me.Pesquisar.Size = New System.Drawing.Size(64, 51)
        Me.Pesquisar.Text = "Pesquisar "
        Me.Pesquisar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Pesquisar.ToolTipText = "Localizar pedidos"
        '
        'Relatorios
        '
        Me.Relatorios.Image = CType(resources.GetObject("Relatorios.Image"), System.Drawing.Image)
        Me.Relatorios.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Relatorios.Name = "Relatorios"
        Me.Relatorios.Size = New System.Drawing.Size(57, 51)
        Me.Relatorios.Text = "Imprimir"
        Me.Relatorios.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Relatorios.ToolTipText = "Imprimir Pedido"
        '
        'EnviarEmail
        '
        Me.EnviarEmail.Image = CType(resources.GetObject("EnviarEmail.Image"), System.Drawing.Image)
        Me.EnviarEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EnviarEmail.Name = "EnviarEmail"
        Me.EnviarEmail.Size = New System.Drawing.Size(45, 51)
        Me.EnviarEmail.Text = "e-mail"
        Me.EnviarEmail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.EnviarEmail.ToolTipText = "Enviar pedido de compra por e-mail"
        '
        'VerificarEstoqueMinimo
        '
        Me.VerificarEstoqueMinimo.Image = CType(resources.GetObject("VerificarEstoqueMinimo.Image"), System.Drawing.Image)
        Me.VerificarEstoqueMinimo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.VerificarEstoqueMinimo.Name = "VerificarEstoqueMinimo"
        Me.VerificarEstoqueMinimo.Size = New System.Drawing.Size(53, 51)
        Me.VerificarEstoqueMinimo.Text = "Estoque"
        Me.VerificarEstoqueMinimo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.VerificarEstoqueMinimo.ToolTipText = "Verificar estoque minimo"
        '
        'EDI
        '
        Me.EDI.Image = CType(resources.GetObject("EDI.Image"), System.Drawing.Image)
        Me.EDI.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.EDI.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EDI.Name = "EDI"
        Me.EDI.Size = New System.Drawing.Size(36, 51)
        Me.EDI.Tag = "EDI"
        Me.EDI.Text = "EDI"
        Me.EDI.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.EDI.ToolTipText = "Enviar arquivo texto"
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
        'BarradeMenus
        '
        Me.BarradeMenus.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.BarradeMenus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Limpar, Me.Salvar, Me.Excluir, Me.Pesquisar, Me.Relatorios, Me.EnviarEmail, Me.VerificarEstoqueMinimo, Me.EDI, Me.Sair, Me.Configurar})
        Me.BarradeMenus.Location = New System.Drawing.Point(0, 0)
        Me.BarradeMenus.Name = "BarradeMenus"
        Me.BarradeMenus.Size = New System.Drawing.Size(986, 54)
        Me.BarradeMenus.TabIndex = 70
        Me.BarradeMenus.Text = "BarradeMenus"
        '
        'Configurar
        '
        Me.Configurar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Configurar.Image = CType(resources.GetObject("Configurar.Image"), System.Drawing.Image)
        Me.Configurar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Configurar.Name = "Configurar"
        Me.Configurar.Size = New System.Drawing.Size(36, 51)
        Me.Configurar.Tag = "Configurar"
        Me.Configurar.Text = "Configurar"
        Me.Configurar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Compras
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(986, 739)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtFrete)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.DataGridCompra)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BarradeMenus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Compras"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compras"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DataGridCompra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.BarradeMenus.ResumeLayout(False)
        Me.BarradeMenus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
