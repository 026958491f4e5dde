Partial Class Caixa
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Caixa))
        Me.cmdCFe = New System.Windows.Forms.Button()
        Me.cmdSegundaVia = New System.Windows.Forms.Button()
        Me.BtnBaixados = New System.Windows.Forms.Button()
        Me.BtnTodos = New System.Windows.Forms.Button()
        Me.BtnDoDia = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.LabelValorTotal = New System.Windows.Forms.Label()
        Me.Labelrecebimento = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.dgvProdutos = New System.Windows.Forms.DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbxSelecionaEmpresa = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdAbreCaixa = New System.Windows.Forms.Button()
        Me.BtnReceber = New System.Windows.Forms.Button()
        Me.BtnAtualizar = New System.Windows.Forms.Button()
        Me.cmdSATCFe = New System.Windows.Forms.Button()
        Me.btnLançamentos = New System.Windows.Forms.Button()
        Me.btnSair = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.cmdConfigCaixa = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdRelatorios = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.totrows = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.DataDoCaixa = New System.Windows.Forms.DateTimePicker()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvProdutos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCFe
        '
        Me.cmdCFe.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCFe.ForeColor = System.Drawing.Color.White
        Me.cmdCFe.Image = My.Resources.Resources.Actions_document_print_icon__1_
        Me.cmdCFe.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCFe.Location = New System.Drawing.Point(85, 14)
        Me.cmdCFe.Name = "cmdCFe"
        Me.cmdCFe.Size = New System.Drawing.Size(72, 53)
        Me.cmdCFe.TabIndex = 5
        Me.cmdCFe.Text = "SAT"
        Me.cmdCFe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdCFe, "Fazer SAT-ECF")
        Me.cmdCFe.UseVisualStyleBackColor = True
        '
        'cmdSegundaVia
        '
        Me.cmdSegundaVia.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSegundaVia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSegundaVia.ForeColor = System.Drawing.Color.White
        Me.cmdSegundaVia.Image = My.Resources.Resources.document_scroll_icon
        Me.cmdSegundaVia.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdSegundaVia.Location = New System.Drawing.Point(161, 14)
        Me.cmdSegundaVia.Name = "cmdSegundaVia"
        Me.cmdSegundaVia.Size = New System.Drawing.Size(72, 53)
        Me.cmdSegundaVia.TabIndex = 6
        Me.cmdSegundaVia.Text = "Não Fiscal"
        Me.cmdSegundaVia.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdSegundaVia, "Segunda Via de Cupons Não-Fiscais")
        Me.cmdSegundaVia.UseVisualStyleBackColor = True
        '
        'BtnBaixados
        '
        Me.BtnBaixados.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnBaixados.ForeColor = System.Drawing.Color.White
        Me.BtnBaixados.Image = My.Resources.Resources.download_box_icon
        Me.BtnBaixados.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnBaixados.Location = New System.Drawing.Point(376, 14)
        Me.BtnBaixados.Name = "BtnBaixados"
        Me.BtnBaixados.Size = New System.Drawing.Size(72, 53)
        Me.BtnBaixados.TabIndex = 9
        Me.BtnBaixados.Text = "Baixados"
        Me.BtnBaixados.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BtnBaixados, "Pedidos já Baixados")
        Me.BtnBaixados.UseVisualStyleBackColor = True
        '
        'BtnTodos
        '
        Me.BtnTodos.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnTodos.ForeColor = System.Drawing.Color.White
        Me.BtnTodos.Image = My.Resources.Resources.Misc_Misc_Box_icon
        Me.BtnTodos.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnTodos.Location = New System.Drawing.Point(228, 14)
        Me.BtnTodos.Name = "BtnTodos"
        Me.BtnTodos.Size = New System.Drawing.Size(72, 53)
        Me.BtnTodos.TabIndex = 7
        Me.BtnTodos.Text = "- 90 Dias"
        Me.BtnTodos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BtnTodos, "Pedidos de 90 Dias Atrás")
        Me.BtnTodos.UseVisualStyleBackColor = True
        '
        'BtnDoDia
        '
        Me.BtnDoDia.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnDoDia.ForeColor = System.Drawing.Color.White
        Me.BtnDoDia.Image = My.Resources.Resources.Extract_todays_changes_icon
        Me.BtnDoDia.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnDoDia.Location = New System.Drawing.Point(302, 14)
        Me.BtnDoDia.Name = "BtnDoDia"
        Me.BtnDoDia.Size = New System.Drawing.Size(72, 53)
        Me.BtnDoDia.TabIndex = 8
        Me.BtnDoDia.Text = "Do Dia"
        Me.BtnDoDia.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BtnDoDia, "Todos Pedidos de Hoje")
        Me.BtnDoDia.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.LabelStatus)
        Me.GroupBox2.Controls.Add(Me.LabelValorTotal)
        Me.GroupBox2.Controls.Add(Me.Labelrecebimento)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 307)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(976, 60)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'LabelStatus
        '
        Me.LabelStatus.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LabelStatus.AutoSize = True
        Me.LabelStatus.BackColor = System.Drawing.Color.Snow
        Me.LabelStatus.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStatus.ForeColor = System.Drawing.Color.DimGray
        Me.LabelStatus.Location = New System.Drawing.Point(312, 16)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(0, 29)
        Me.LabelStatus.TabIndex = 2
        '
        'LabelValorTotal
        '
        Me.LabelValorTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelValorTotal.BackColor = System.Drawing.Color.White
        Me.LabelValorTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelValorTotal.Font = New System.Drawing.Font("Tahoma", 23.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelValorTotal.ForeColor = System.Drawing.Color.Black
        Me.LabelValorTotal.Location = New System.Drawing.Point(123, 14)
        Me.LabelValorTotal.Name = "LabelValorTotal"
        Me.LabelValorTotal.Size = New System.Drawing.Size(177, 39)
        Me.LabelValorTotal.TabIndex = 1
        Me.LabelValorTotal.Text = "0,00"
        Me.LabelValorTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Labelrecebimento
        '
        Me.Labelrecebimento.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Labelrecebimento.BackColor = System.Drawing.Color.Snow
        Me.Labelrecebimento.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelrecebimento.ForeColor = System.Drawing.Color.Blue
        Me.Labelrecebimento.Location = New System.Drawing.Point(809, 18)
        Me.Labelrecebimento.Name = "Labelrecebimento"
        Me.Labelrecebimento.Size = New System.Drawing.Size(154, 29)
        Me.Labelrecebimento.TabIndex = 1
        Me.Labelrecebimento.Text = "0,00"
        Me.Labelrecebimento.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Labelrecebimento.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Snow
        Me.Label2.Font = New System.Drawing.Font("Calibri", 21.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 35)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Total R$"
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Snow
        Me.Label12.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DimGray
        Me.Label12.Location = New System.Drawing.Point(641, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(153, 29)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Recebimento:"
        Me.Label12.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Location = New System.Drawing.Point(6, 81)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView1.Size = New System.Drawing.Size(976, 220)
        Me.DataGridView1.TabIndex = 0
        '
        'dgvProdutos
        '
        Me.dgvProdutos.AllowUserToAddRows = False
        Me.dgvProdutos.AllowUserToDeleteRows = False
        Me.dgvProdutos.AllowUserToResizeColumns = False
        Me.dgvProdutos.AllowUserToResizeRows = False
        Me.dgvProdutos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvProdutos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvProdutos.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.dgvProdutos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProdutos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvProdutos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvProdutos.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvProdutos.Location = New System.Drawing.Point(6, 373)
        Me.dgvProdutos.Name = "dgvProdutos"
        Me.dgvProdutos.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProdutos.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvProdutos.RowHeadersVisible = False
        Me.dgvProdutos.Size = New System.Drawing.Size(976, 132)
        Me.dgvProdutos.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(7, 511)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 20)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "F2"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(36, 511)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 20)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Atualizar"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(247, 511)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(102, 20)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "F10"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(355, 511)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 20)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "F11"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(280, 511)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 20)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Receber"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(379, 511)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 20)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Cupom Fiscal"
        '
        'cbxSelecionaEmpresa
        '
        Me.cbxSelecionaEmpresa.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxSelecionaEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxSelecionaEmpresa.FormattingEnabled = True
        Me.cbxSelecionaEmpresa.ItemHeight = 12
        Me.cbxSelecionaEmpresa.Location = New System.Drawing.Point(802, 517)
        Me.cbxSelecionaEmpresa.Name = "cbxSelecionaEmpresa"
        Me.cbxSelecionaEmpresa.Size = New System.Drawing.Size(121, 20)
        Me.cbxSelecionaEmpresa.TabIndex = 15
        Me.cbxSelecionaEmpresa.Visible = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DimGray
        Me.Label3.Location = New System.Drawing.Point(706, 518)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(121, 19)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Empresa:"
        Me.Label3.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.cmdAbreCaixa)
        Me.GroupBox3.Controls.Add(Me.BtnBaixados)
        Me.GroupBox3.Controls.Add(Me.BtnReceber)
        Me.GroupBox3.Controls.Add(Me.BtnDoDia)
        Me.GroupBox3.Controls.Add(Me.BtnTodos)
        Me.GroupBox3.Controls.Add(Me.BtnAtualizar)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Location = New System.Drawing.Point(6, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(455, 72)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Operação Caixa"
        '
        'cmdAbreCaixa
        '
        Me.cmdAbreCaixa.BackColor = System.Drawing.Color.Transparent
        Me.cmdAbreCaixa.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAbreCaixa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAbreCaixa.ForeColor = System.Drawing.Color.White
        Me.cmdAbreCaixa.Image = My.Resources.Resources.money_icon
        Me.cmdAbreCaixa.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAbreCaixa.Location = New System.Drawing.Point(154, 14)
        Me.cmdAbreCaixa.Name = "cmdAbreCaixa"
        Me.cmdAbreCaixa.Size = New System.Drawing.Size(72, 53)
        Me.cmdAbreCaixa.TabIndex = 10
        Me.cmdAbreCaixa.Text = "Abertura"
        Me.cmdAbreCaixa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdAbreCaixa, "Abertura do Caixa")
        Me.cmdAbreCaixa.UseVisualStyleBackColor = False
        '
        'BtnReceber
        '
        Me.BtnReceber.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnReceber.ForeColor = System.Drawing.Color.White
        Me.BtnReceber.Image = My.Resources.Resources.Pixelmixer_Basic_Tick
        Me.BtnReceber.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnReceber.Location = New System.Drawing.Point(6, 14)
        Me.BtnReceber.Name = "BtnReceber"
        Me.BtnReceber.Size = New System.Drawing.Size(72, 53)
        Me.BtnReceber.TabIndex = 1
        Me.BtnReceber.Text = "Receber"
        Me.BtnReceber.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BtnReceber, "Receber Pedido")
        Me.BtnReceber.UseVisualStyleBackColor = True
        '
        'BtnAtualizar
        '
        Me.BtnAtualizar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnAtualizar.ForeColor = System.Drawing.Color.White
        Me.BtnAtualizar.Image = My.Resources.Resources.Atualizar__2_
        Me.BtnAtualizar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnAtualizar.Location = New System.Drawing.Point(80, 14)
        Me.BtnAtualizar.Name = "BtnAtualizar"
        Me.BtnAtualizar.Size = New System.Drawing.Size(72, 53)
        Me.BtnAtualizar.TabIndex = 2
        Me.BtnAtualizar.Text = "Atualizar"
        Me.BtnAtualizar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BtnAtualizar, "Atualiza Pedidos")
        Me.BtnAtualizar.UseVisualStyleBackColor = True
        '
        'cmdSATCFe
        '
        Me.cmdSATCFe.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.cmdSATCFe.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSATCFe.ForeColor = System.Drawing.Color.White
        Me.cmdSATCFe.Image = My.Resources.Resources.Untitled_11
        Me.cmdSATCFe.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSATCFe.Location = New System.Drawing.Point(9, 14)
        Me.cmdSATCFe.Name = "cmdSATCFe"
        Me.cmdSATCFe.Size = New System.Drawing.Size(72, 53)
        Me.cmdSATCFe.TabIndex = 13
        Me.cmdSATCFe.Text = "Emitidos"
        Me.cmdSATCFe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdSATCFe, "Gerenciador SAT-ECF")
        Me.cmdSATCFe.UseVisualStyleBackColor = False
        '
        'btnLançamentos
        '
        Me.btnLançamentos.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnLançamentos.ForeColor = System.Drawing.Color.White
        Me.btnLançamentos.Image = My.Resources.Resources.file_info_icon
        Me.btnLançamentos.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnLançamentos.Location = New System.Drawing.Point(237, 14)
        Me.btnLançamentos.Name = "btnLançamentos"
        Me.btnLançamentos.Size = New System.Drawing.Size(72, 53)
        Me.btnLançamentos.TabIndex = 3
        Me.btnLançamentos.Text = "Lançtos"
        Me.btnLançamentos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnLançamentos, "Lançamentos")
        Me.btnLançamentos.UseVisualStyleBackColor = True
        '
        'btnSair
        '
        Me.btnSair.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSair.ForeColor = System.Drawing.Color.White
        Me.btnSair.Image = My.Resources.Resources.Visualpharm_Must_Have_Log_Out
        Me.btnSair.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSair.Location = New System.Drawing.Point(389, 14)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(72, 53)
        Me.btnSair.TabIndex = 4
        Me.btnSair.Text = "Sair"
        Me.btnSair.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnSair, "Sair")
        Me.btnSair.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.Icon = CType(resources.GetObject("ErrorProvider1.Icon"), System.Drawing.Icon)
        '
        'cmdConfigCaixa
        '
        Me.cmdConfigCaixa.BackColor = System.Drawing.Color.Transparent
        Me.cmdConfigCaixa.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdConfigCaixa.Image = My.Resources.Resources.Control_Panel_icon__1_
        Me.cmdConfigCaixa.Location = New System.Drawing.Point(959, 12)
        Me.cmdConfigCaixa.Name = "cmdConfigCaixa"
        Me.cmdConfigCaixa.Size = New System.Drawing.Size(23, 22)
        Me.cmdConfigCaixa.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.cmdConfigCaixa, "Configurações Caixa")
        Me.cmdConfigCaixa.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.cmdRelatorios)
        Me.GroupBox1.Controls.Add(Me.cmdSATCFe)
        Me.GroupBox1.Controls.Add(Me.cmdSegundaVia)
        Me.GroupBox1.Controls.Add(Me.btnSair)
        Me.GroupBox1.Controls.Add(Me.btnLançamentos)
        Me.GroupBox1.Controls.Add(Me.cmdCFe)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(483, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(470, 72)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ferramentas"
        '
        'cmdRelatorios
        '
        Me.cmdRelatorios.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRelatorios.Image = My.Resources.Resources.gráfico__2_
        Me.cmdRelatorios.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRelatorios.Location = New System.Drawing.Point(313, 14)
        Me.cmdRelatorios.Name = "cmdRelatorios"
        Me.cmdRelatorios.Size = New System.Drawing.Size(72, 53)
        Me.cmdRelatorios.TabIndex = 14
        Me.cmdRelatorios.Text = "&Relatórios"
        Me.cmdRelatorios.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdRelatorios, "Relatórios Caixa")
        Me.cmdRelatorios.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 600000
        '
        'totrows
        '
        Me.totrows.BackColor = System.Drawing.Color.Transparent
        Me.totrows.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.totrows.Location = New System.Drawing.Point(919, 317)
        Me.totrows.Name = "totrows"
        Me.totrows.Size = New System.Drawing.Size(63, 12)
        Me.totrows.TabIndex = 2
        Me.totrows.Text = "Linhas"
        Me.totrows.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(534, 511)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 20)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Comanda"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(477, 511)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 20)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "<esc>"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(126, 511)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(115, 20)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Localizar pedido"
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(101, 511)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(92, 20)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = "F3"
        '
        'DataDoCaixa
        '
        Me.DataDoCaixa.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataDoCaixa.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataDoCaixa.Location = New System.Drawing.Point(844, 511)
        Me.DataDoCaixa.Name = "DataDoCaixa"
        Me.DataDoCaixa.Size = New System.Drawing.Size(138, 29)
        Me.DataDoCaixa.TabIndex = 21
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(609, 511)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(91, 20)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "F12 - monitor"
        '
        'Caixa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FloralWhite
        Me.BackgroundImage = My.Resources.Resources.paper1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(989, 549)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.DataDoCaixa)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.totrows)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdConfigCaixa)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cbxSelecionaEmpresa)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dgvProdutos)
        Me.Controls.Add(Me.GroupBox2)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1005, 588)
        Me.MinimumSize = New System.Drawing.Size(1005, 588)
        Me.Name = "Caixa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Caixa"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvProdutos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
