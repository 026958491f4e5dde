<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Retira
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Retira))
        Me.txtCodCliente = New System.Windows.Forms.TextBox()
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdbBaixados = New System.Windows.Forms.RadioButton()
        Me.rdbEmAberto = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPedidoInicial = New System.Windows.Forms.TextBox()
        Me.txtPedidoFinal = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDataInicial = New System.Windows.Forms.MaskedTextBox()
        Me.txtDataFinal = New System.Windows.Forms.MaskedTextBox()
        Me.cbxSelecionaEmpresa = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmdConfirma = New System.Windows.Forms.Button()
        Me.btnProcurarCliente = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmdRelatorioGeral = New System.Windows.Forms.Button()
        Me.cmdRelatorioCupom = New System.Windows.Forms.Button()
        Me.cmdRelatorio = New System.Windows.Forms.Button()
        Me.dgvRetira = New System.Windows.Forms.DataGridView()
        Me.BtnSair = New System.Windows.Forms.Button()
        Me.BtnAgrupar = New System.Windows.Forms.Button()
        Me.cmdBaixar = New System.Windows.Forms.Button()
        Me.cmdLimpar = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtTotal = New System.Windows.Forms.TextBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvRetira, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtCodCliente
        '
        Me.txtCodCliente.Location = New System.Drawing.Point(6, 28)
        Me.txtCodCliente.Name = "txtCodCliente"
        Me.txtCodCliente.Size = New System.Drawing.Size(74, 20)
        Me.txtCodCliente.TabIndex = 0
        Me.txtCodCliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNome
        '
        Me.txtNome.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNome.BackColor = System.Drawing.SystemColors.Window
        Me.txtNome.ForeColor = System.Drawing.Color.Black
        Me.txtNome.Location = New System.Drawing.Point(92, 28)
        Me.txtNome.Name = "txtNome"
        Me.txtNome.ReadOnly = True
        Me.txtNome.Size = New System.Drawing.Size(907, 20)
        Me.txtNome.TabIndex = 11111111
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(6, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Cod Cliente"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(89, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Nome"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(732, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Listar Período de:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(910, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "a"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdbBaixados)
        Me.GroupBox2.Controls.Add(Me.rdbEmAberto)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 67)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(285, 36)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        '
        'rdbBaixados
        '
        Me.rdbBaixados.AutoSize = True
        Me.rdbBaixados.ForeColor = System.Drawing.Color.Red
        Me.rdbBaixados.Location = New System.Drawing.Point(188, 12)
        Me.rdbBaixados.Name = "rdbBaixados"
        Me.rdbBaixados.Size = New System.Drawing.Size(68, 17)
        Me.rdbBaixados.TabIndex = 18
        Me.rdbBaixados.TabStop = True
        Me.rdbBaixados.Text = "Baixados"
        Me.rdbBaixados.UseVisualStyleBackColor = True
        '
        'rdbEmAberto
        '
        Me.rdbEmAberto.AutoSize = True
        Me.rdbEmAberto.ForeColor = System.Drawing.Color.Red
        Me.rdbEmAberto.Location = New System.Drawing.Point(31, 12)
        Me.rdbEmAberto.Name = "rdbEmAberto"
        Me.rdbEmAberto.Size = New System.Drawing.Size(74, 17)
        Me.rdbEmAberto.TabIndex = 17
        Me.rdbEmAberto.TabStop = True
        Me.rdbEmAberto.Text = "Em Aberto"
        Me.rdbEmAberto.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(319, 82)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Listar Pedido N° de:"
        '
        'txtPedidoInicial
        '
        Me.txtPedidoInicial.Location = New System.Drawing.Point(426, 76)
        Me.txtPedidoInicial.Name = "txtPedidoInicial"
        Me.txtPedidoInicial.Size = New System.Drawing.Size(77, 20)
        Me.txtPedidoInicial.TabIndex = 5
        Me.txtPedidoInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPedidoFinal
        '
        Me.txtPedidoFinal.Location = New System.Drawing.Point(523, 76)
        Me.txtPedidoFinal.Name = "txtPedidoFinal"
        Me.txtPedidoFinal.Size = New System.Drawing.Size(80, 20)
        Me.txtPedidoFinal.TabIndex = 6
        Me.txtPedidoFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(506, 81)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "a"
        '
        'txtDataInicial
        '
        Me.txtDataInicial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataInicial.Location = New System.Drawing.Point(829, 76)
        Me.txtDataInicial.Mask = "00/00/0000"
        Me.txtDataInicial.Name = "txtDataInicial"
        Me.txtDataInicial.Size = New System.Drawing.Size(74, 20)
        Me.txtDataInicial.TabIndex = 2
        Me.txtDataInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDataInicial.ValidatingType = GetType(Date)
        '
        'txtDataFinal
        '
        Me.txtDataFinal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataFinal.Location = New System.Drawing.Point(928, 76)
        Me.txtDataFinal.Mask = "00/00/0000"
        Me.txtDataFinal.Name = "txtDataFinal"
        Me.txtDataFinal.Size = New System.Drawing.Size(71, 20)
        Me.txtDataFinal.TabIndex = 3
        Me.txtDataFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDataFinal.ValidatingType = GetType(Date)
        '
        'cbxSelecionaEmpresa
        '
        Me.cbxSelecionaEmpresa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxSelecionaEmpresa.FormattingEnabled = True
        Me.cbxSelecionaEmpresa.Location = New System.Drawing.Point(878, 4)
        Me.cbxSelecionaEmpresa.Name = "cbxSelecionaEmpresa"
        Me.cbxSelecionaEmpresa.Size = New System.Drawing.Size(121, 21)
        Me.cbxSelecionaEmpresa.TabIndex = 11111113
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(821, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Empresa:"
        '
        'cmdConfirma
        '
        Me.cmdConfirma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConfirma.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdConfirma.ForeColor = System.Drawing.Color.Black
        Me.cmdConfirma.Image = CType(resources.GetObject("cmdConfirma.Image"), System.Drawing.Image)
        Me.cmdConfirma.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdConfirma.Location = New System.Drawing.Point(1005, 64)
        Me.cmdConfirma.Name = "cmdConfirma"
        Me.cmdConfirma.Size = New System.Drawing.Size(59, 56)
        Me.cmdConfirma.TabIndex = 4
        Me.cmdConfirma.Text = "Con&firma"
        Me.cmdConfirma.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdConfirma.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdConfirma.UseVisualStyleBackColor = True
        '
        'btnProcurarCliente
        '
        Me.btnProcurarCliente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProcurarCliente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnProcurarCliente.ForeColor = System.Drawing.Color.Black
        Me.btnProcurarCliente.Image = CType(resources.GetObject("btnProcurarCliente.Image"), System.Drawing.Image)
        Me.btnProcurarCliente.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnProcurarCliente.Location = New System.Drawing.Point(1005, 4)
        Me.btnProcurarCliente.Name = "btnProcurarCliente"
        Me.btnProcurarCliente.Size = New System.Drawing.Size(59, 56)
        Me.btnProcurarCliente.TabIndex = 12
        Me.btnProcurarCliente.Text = "&Clientes"
        Me.btnProcurarCliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnProcurarCliente.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(89, 494)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "DEL - Delete"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(5, 494)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 13)
        Me.Label10.TabIndex = 11111115
        Me.Label10.Text = "F3 - Clientes"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.cmdRelatorioGeral)
        Me.GroupBox1.Controls.Add(Me.cmdRelatorioCupom)
        Me.GroupBox1.Controls.Add(Me.cmdRelatorio)
        Me.GroupBox1.Controls.Add(Me.dgvRetira)
        Me.GroupBox1.Controls.Add(Me.BtnSair)
        Me.GroupBox1.Controls.Add(Me.BtnAgrupar)
        Me.GroupBox1.Controls.Add(Me.cmdBaixar)
        Me.GroupBox1.Controls.Add(Me.cmdLimpar)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.TxtTotal)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 126)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1069, 365)
        Me.GroupBox1.TabIndex = 11111116
        Me.GroupBox1.TabStop = False
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button5.Location = New System.Drawing.Point(628, 290)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(60, 67)
        Me.Button5.TabIndex = 11111133
        Me.Button5.Text = "Saldo R$"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button4.Location = New System.Drawing.Point(504, 290)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(60, 67)
        Me.Button4.TabIndex = 11111132
        Me.Button4.Text = "Alterar"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button3.FlatAppearance.BorderSize = 3
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.ForeColor = System.Drawing.Color.Black
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button3.Location = New System.Drawing.Point(128, 290)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(60, 67)
        Me.Button3.TabIndex = 11111131
        Me.Button3.Text = "&Estorno de baixa"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.Location = New System.Drawing.Point(440, 290)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(62, 67)
        Me.Button2.TabIndex = 11111130
        Me.Button2.Text = "Gerenciar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.Location = New System.Drawing.Point(378, 290)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 67)
        Me.Button1.TabIndex = 11111129
        Me.Button1.Text = "Gerar Boleto"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cmdRelatorioGeral
        '
        Me.cmdRelatorioGeral.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdRelatorioGeral.FlatAppearance.BorderSize = 3
        Me.cmdRelatorioGeral.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRelatorioGeral.ForeColor = System.Drawing.Color.Black
        Me.cmdRelatorioGeral.Image = CType(resources.GetObject("cmdRelatorioGeral.Image"), System.Drawing.Image)
        Me.cmdRelatorioGeral.Location = New System.Drawing.Point(190, 290)
        Me.cmdRelatorioGeral.Name = "cmdRelatorioGeral"
        Me.cmdRelatorioGeral.Size = New System.Drawing.Size(60, 67)
        Me.cmdRelatorioGeral.TabIndex = 11111128
        Me.cmdRelatorioGeral.Text = "&Relatório Geral"
        Me.cmdRelatorioGeral.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRelatorioGeral.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdRelatorioGeral.UseVisualStyleBackColor = True
        '
        'cmdRelatorioCupom
        '
        Me.cmdRelatorioCupom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdRelatorioCupom.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRelatorioCupom.Image = CType(resources.GetObject("cmdRelatorioCupom.Image"), System.Drawing.Image)
        Me.cmdRelatorioCupom.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRelatorioCupom.Location = New System.Drawing.Point(317, 290)
        Me.cmdRelatorioCupom.Name = "cmdRelatorioCupom"
        Me.cmdRelatorioCupom.Size = New System.Drawing.Size(60, 67)
        Me.cmdRelatorioCupom.TabIndex = 11111126
        Me.cmdRelatorioCupom.Text = "2° Via Pedido"
        Me.cmdRelatorioCupom.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRelatorioCupom.UseVisualStyleBackColor = True
        '
        'cmdRelatorio
        '
        Me.cmdRelatorio.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdRelatorio.FlatAppearance.BorderSize = 3
        Me.cmdRelatorio.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRelatorio.ForeColor = System.Drawing.Color.Black
        Me.cmdRelatorio.Image = CType(resources.GetObject("cmdRelatorio.Image"), System.Drawing.Image)
        Me.cmdRelatorio.Location = New System.Drawing.Point(252, 290)
        Me.cmdRelatorio.Name = "cmdRelatorio"
        Me.cmdRelatorio.Size = New System.Drawing.Size(63, 67)
        Me.cmdRelatorio.TabIndex = 11111125
        Me.cmdRelatorio.Text = "&Relatório Cliente A4"
        Me.cmdRelatorio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRelatorio.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdRelatorio.UseVisualStyleBackColor = True
        '
        'dgvRetira
        '
        Me.dgvRetira.AllowUserToAddRows = False
        Me.dgvRetira.AllowUserToDeleteRows = False
        Me.dgvRetira.AllowUserToResizeRows = False
        Me.dgvRetira.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvRetira.BackgroundColor = System.Drawing.SystemColors.ButtonShadow
        Me.dgvRetira.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRetira.Location = New System.Drawing.Point(6, 13)
        Me.dgvRetira.Name = "dgvRetira"
        Me.dgvRetira.ReadOnly = True
        Me.dgvRetira.RowHeadersVisible = False
        Me.dgvRetira.Size = New System.Drawing.Size(1058, 271)
        Me.dgvRetira.TabIndex = 11111124
        '
        'BtnSair
        '
        Me.BtnSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnSair.FlatAppearance.BorderSize = 3
        Me.BtnSair.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnSair.ForeColor = System.Drawing.Color.Black
        Me.BtnSair.Image = CType(resources.GetObject("BtnSair.Image"), System.Drawing.Image)
        Me.BtnSair.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnSair.Location = New System.Drawing.Point(690, 290)
        Me.BtnSair.Name = "BtnSair"
        Me.BtnSair.Size = New System.Drawing.Size(60, 67)
        Me.BtnSair.TabIndex = 11111117
        Me.BtnSair.Text = "&Sair"
        Me.BtnSair.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnSair.UseVisualStyleBackColor = True
        '
        'BtnAgrupar
        '
        Me.BtnAgrupar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAgrupar.FlatAppearance.BorderSize = 3
        Me.BtnAgrupar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnAgrupar.ForeColor = System.Drawing.Color.Black
        Me.BtnAgrupar.Image = CType(resources.GetObject("BtnAgrupar.Image"), System.Drawing.Image)
        Me.BtnAgrupar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnAgrupar.Location = New System.Drawing.Point(6, 290)
        Me.BtnAgrupar.Name = "BtnAgrupar"
        Me.BtnAgrupar.Size = New System.Drawing.Size(60, 67)
        Me.BtnAgrupar.TabIndex = 11111118
        Me.BtnAgrupar.Text = "&Agrupar"
        Me.BtnAgrupar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnAgrupar.UseVisualStyleBackColor = True
        '
        'cmdBaixar
        '
        Me.cmdBaixar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdBaixar.FlatAppearance.BorderSize = 3
        Me.cmdBaixar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBaixar.ForeColor = System.Drawing.Color.Black
        Me.cmdBaixar.Image = CType(resources.GetObject("cmdBaixar.Image"), System.Drawing.Image)
        Me.cmdBaixar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdBaixar.Location = New System.Drawing.Point(67, 290)
        Me.cmdBaixar.Name = "cmdBaixar"
        Me.cmdBaixar.Size = New System.Drawing.Size(60, 67)
        Me.cmdBaixar.TabIndex = 11111116
        Me.cmdBaixar.Text = "&Baixar"
        Me.cmdBaixar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdBaixar.UseVisualStyleBackColor = True
        '
        'cmdLimpar
        '
        Me.cmdLimpar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdLimpar.FlatAppearance.BorderSize = 3
        Me.cmdLimpar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLimpar.ForeColor = System.Drawing.Color.Black
        Me.cmdLimpar.Image = CType(resources.GetObject("cmdLimpar.Image"), System.Drawing.Image)
        Me.cmdLimpar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdLimpar.Location = New System.Drawing.Point(566, 290)
        Me.cmdLimpar.Name = "cmdLimpar"
        Me.cmdLimpar.Size = New System.Drawing.Size(60, 67)
        Me.cmdLimpar.TabIndex = 11111119
        Me.cmdLimpar.Text = "&Limpar"
        Me.cmdLimpar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdLimpar.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(832, 297)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 20)
        Me.Label8.TabIndex = 11111115
        Me.Label8.Text = "Total R$:"
        '
        'TxtTotal
        '
        Me.TxtTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtTotal.BackColor = System.Drawing.SystemColors.Window
        Me.TxtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotal.ForeColor = System.Drawing.Color.Black
        Me.TxtTotal.Location = New System.Drawing.Point(911, 290)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(153, 30)
        Me.TxtTotal.TabIndex = 11111121
        Me.TxtTotal.TabStop = False
        Me.TxtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Retira
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FloralWhite
        Me.ClientSize = New System.Drawing.Size(1079, 511)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cbxSelecionaEmpresa)
        Me.Controls.Add(Me.txtDataFinal)
        Me.Controls.Add(Me.txtDataInicial)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmdConfirma)
        Me.Controls.Add(Me.btnProcurarCliente)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNome)
        Me.Controls.Add(Me.txtPedidoFinal)
        Me.Controls.Add(Me.txtPedidoInicial)
        Me.Controls.Add(Me.txtCodCliente)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Retira"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Retira"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvRetira, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnProcurarCliente As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents cmdRelatorioGeral As System.Windows.Forms.Button
    Friend WithEvents cmdRelatorioCupom As System.Windows.Forms.Button
    Friend WithEvents cmdRelatorio As System.Windows.Forms.Button
    Friend WithEvents BtnSair As System.Windows.Forms.Button
    Friend WithEvents BtnAgrupar As System.Windows.Forms.Button
    Friend WithEvents cmdBaixar As System.Windows.Forms.Button
    Friend WithEvents cmdLimpar As System.Windows.Forms.Button
End Class
