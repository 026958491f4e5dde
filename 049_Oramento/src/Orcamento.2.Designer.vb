Partial Class Orcamento
    Inherits System.Windows.Forms.Form

    'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Orcamento))
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Taborcamento = New System.Windows.Forms.TabControl()
        Me.Tabitem = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.ChkSelecionarTodos = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnPesquisaProdutos = New System.Windows.Forms.Button()
        Me.txtUnitario = New System.Windows.Forms.TextBox()
        Me.btnLimpaCampos = New System.Windows.Forms.Button()
        Me.txtdataentrega = New System.Windows.Forms.MaskedTextBox()
        Me.lbliproduto = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.lbldescontovr = New System.Windows.Forms.Label()
        Me.btngrava = New System.Windows.Forms.Button()
        Me.lbldesconto = New System.Windows.Forms.Label()
        Me.lblquantidade = New System.Windows.Forms.Label()
        Me.lblcodcliente = New System.Windows.Forms.Label()
        Me.lbldescricao = New System.Windows.Forms.Label()
        Me.txtdescontovr = New System.Windows.Forms.TextBox()
        Me.txtdesconto = New System.Windows.Forms.TextBox()
        Me.txtproduto = New System.Windows.Forms.TextBox()
        Me.lblqtdestoque = New System.Windows.Forms.Label()
        Me.txtquantidade = New System.Windows.Forms.TextBox()
        Me.lbldtentegra = New System.Windows.Forms.Label()
        Me.txtdescricao = New System.Windows.Forms.TextBox()
        Me.lblvalor = New System.Windows.Forms.Label()
        Me.txtestoque = New System.Windows.Forms.TextBox()
        Me.txtcodigocliente = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Datagriditem = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AbrirKit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcluirItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtpVencimento = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtVolume = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtObs = New System.Windows.Forms.TextBox()
        Me.cmbPag = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BarradeMenus = New System.Windows.Forms.ToolStrip()
        Me.bnt_novo = New System.Windows.Forms.ToolStripButton()
        Me.GravarOrçamento = New System.Windows.Forms.ToolStripButton()
        Me.cancelar_orcamento = New System.Windows.Forms.ToolStripButton()
        Me.ProcurarOrçamento = New System.Windows.Forms.ToolStripButton()
        Me.GerarPedido = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.enviarEmail = New System.Windows.Forms.ToolStripButton()
        Me.CalcularFrete = New System.Windows.Forms.ToolStripButton()
        Me.AtualizarPreços = New System.Windows.Forms.ToolStripButton()
        Me.Impostos = New System.Windows.Forms.ToolStripButton()
        Me.Sair = New System.Windows.Forms.ToolStripButton()
        Me.btnConfig = New System.Windows.Forms.ToolStripButton()
        Me.txtcodigo = New System.Windows.Forms.TextBox()
        Me.txtcliente = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbtransportadora = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmbresponsavel = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmbtipo = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtTotalProduto = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtIcmsST = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtFrete = New System.Windows.Forms.TextBox()
        Me.lbltotal = New System.Windows.Forms.TextBox()
        Me.txtdata = New System.Windows.Forms.TextBox()
        Me.txtnumero = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.ComboEmpresas = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btProcuraClientes = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.TxtTabela = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtEmail = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Taborcamento.SuspendLayout()
        Me.Tabitem.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.Datagriditem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.BarradeMenus.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Taborcamento
        '
        Me.Taborcamento.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Taborcamento.Controls.Add(Me.Tabitem)
        Me.Taborcamento.Location = New System.Drawing.Point(12, 99)
        Me.Taborcamento.Name = "Taborcamento"
        Me.Taborcamento.SelectedIndex = 0
        Me.Taborcamento.Size = New System.Drawing.Size(856, 539)
        Me.Taborcamento.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.Taborcamento.TabIndex = 1
        Me.Taborcamento.TabStop = False
        '
        'Tabitem
        '
        Me.Tabitem.BackColor = System.Drawing.Color.FloralWhite
        Me.Tabitem.Controls.Add(Me.GroupBox8)
        Me.Tabitem.Controls.Add(Me.Label23)
        Me.Tabitem.Controls.Add(Me.Datagriditem)
        Me.Tabitem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Tabitem.Location = New System.Drawing.Point(4, 22)
        Me.Tabitem.Name = "Tabitem"
        Me.Tabitem.Padding = New System.Windows.Forms.Padding(3)
        Me.Tabitem.Size = New System.Drawing.Size(848, 513)
        Me.Tabitem.TabIndex = 0
        Me.Tabitem.Text = "Item"
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.Controls.Add(Me.ChkSelecionarTodos)
        Me.GroupBox8.Controls.Add(Me.Label9)
        Me.GroupBox8.Controls.Add(Me.btnPesquisaProdutos)
        Me.GroupBox8.Controls.Add(Me.txtUnitario)
        Me.GroupBox8.Controls.Add(Me.btnLimpaCampos)
        Me.GroupBox8.Controls.Add(Me.txtdataentrega)
        Me.GroupBox8.Controls.Add(Me.lbliproduto)
        Me.GroupBox8.Controls.Add(Me.txtValor)
        Me.GroupBox8.Controls.Add(Me.lbldescontovr)
        Me.GroupBox8.Controls.Add(Me.btngrava)
        Me.GroupBox8.Controls.Add(Me.lbldesconto)
        Me.GroupBox8.Controls.Add(Me.lblquantidade)
        Me.GroupBox8.Controls.Add(Me.lblcodcliente)
        Me.GroupBox8.Controls.Add(Me.lbldescricao)
        Me.GroupBox8.Controls.Add(Me.txtdescontovr)
        Me.GroupBox8.Controls.Add(Me.txtdesconto)
        Me.GroupBox8.Controls.Add(Me.txtproduto)
        Me.GroupBox8.Controls.Add(Me.lblqtdestoque)
        Me.GroupBox8.Controls.Add(Me.txtquantidade)
        Me.GroupBox8.Controls.Add(Me.lbldtentegra)
        Me.GroupBox8.Controls.Add(Me.txtdescricao)
        Me.GroupBox8.Controls.Add(Me.lblvalor)
        Me.GroupBox8.Controls.Add(Me.txtestoque)
        Me.GroupBox8.Controls.Add(Me.txtcodigocliente)
        Me.GroupBox8.Location = New System.Drawing.Point(9, 398)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(836, 94)
        Me.GroupBox8.TabIndex = 100
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Excluir=DEL     F2 = Produtos   F3 = Clientes"
        '
        'ChkSelecionarTodos
        '
        Me.ChkSelecionarTodos.AutoSize = True
        Me.ChkSelecionarTodos.Location = New System.Drawing.Point(253, 0)
        Me.ChkSelecionarTodos.Name = "ChkSelecionarTodos"
        Me.ChkSelecionarTodos.Size = New System.Drawing.Size(109, 17)
        Me.ChkSelecionarTodos.TabIndex = 19
        Me.ChkSelecionarTodos.Text = "Selecionar Todos"
        Me.ChkSelecionarTodos.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(346, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Total"
        '
        'btnPesquisaProdutos
        '
        Me.btnPesquisaProdutos.FlatAppearance.BorderSize = 0
        Me.btnPesquisaProdutos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPesquisaProdutos.Image = CType(resources.GetObject("btnPesquisaProdutos.Image"), System.Drawing.Image)
        Me.btnPesquisaProdutos.Location = New System.Drawing.Point(146, 16)
        Me.btnPesquisaProdutos.Name = "btnPesquisaProdutos"
        Me.btnPesquisaProdutos.Size = New System.Drawing.Size(30, 27)
        Me.btnPesquisaProdutos.TabIndex = 17
        Me.btnPesquisaProdutos.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnPesquisaProdutos, "Pesquisar produtos")
        Me.btnPesquisaProdutos.UseVisualStyleBackColor = True
        '
        'txtUnitario
        '
        Me.txtUnitario.Enabled = False
        Me.txtUnitario.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtUnitario.Location = New System.Drawing.Point(253, 42)
        Me.txtUnitario.Name = "txtUnitario"
        Me.txtUnitario.Size = New System.Drawing.Size(87, 20)
        Me.txtUnitario.TabIndex = 16
        Me.txtUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnLimpaCampos
        '
        Me.btnLimpaCampos.FlatAppearance.BorderSize = 0
        Me.btnLimpaCampos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLimpaCampos.Image = CType(resources.GetObject("btnLimpaCampos.Image"), System.Drawing.Image)
        Me.btnLimpaCampos.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnLimpaCampos.Location = New System.Drawing.Point(778, 20)
        Me.btnLimpaCampos.Name = "btnLimpaCampos"
        Me.btnLimpaCampos.Size = New System.Drawing.Size(55, 43)
        Me.btnLimpaCampos.TabIndex = 15
        Me.btnLimpaCampos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnLimpaCampos, "Limpar campos")
        Me.btnLimpaCampos.UseVisualStyleBackColor = True
        '
        'txtdataentrega
        '
        Me.txtdataentrega.Enabled = False
        Me.txtdataentrega.Location = New System.Drawing.Point(253, 64)
        Me.txtdataentrega.Mask = "00/00/0000"
        Me.txtdataentrega.Name = "txtdataentrega"
        Me.txtdataentrega.Size = New System.Drawing.Size(87, 20)
        Me.txtdataentrega.TabIndex = 14
        Me.txtdataentrega.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txtdataentrega.ValidatingType = GetType(Date)
        '
        'lbliproduto
        '
        Me.lbliproduto.AutoSize = True
        Me.lbliproduto.ForeColor = System.Drawing.Color.Blue
        Me.lbliproduto.Location = New System.Drawing.Point(6, 27)
        Me.lbliproduto.Name = "lbliproduto"
        Me.lbliproduto.Size = New System.Drawing.Size(44, 13)
        Me.lbliproduto.TabIndex = 0
        Me.lbliproduto.Text = "Produto"
        '
        'txtValor
        '
        Me.txtValor.Enabled = False
        Me.txtValor.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtValor.Location = New System.Drawing.Point(393, 41)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(80, 20)
        Me.txtValor.TabIndex = 9
        Me.txtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbldescontovr
        '
        Me.lbldescontovr.AutoSize = True
        Me.lbldescontovr.ForeColor = System.Drawing.Color.Blue
        Me.lbldescontovr.Location = New System.Drawing.Point(605, 46)
        Me.lbldescontovr.Name = "lbldescontovr"
        Me.lbldescontovr.Size = New System.Drawing.Size(70, 13)
        Me.lbldescontovr.TabIndex = 3
        Me.lbldescontovr.Text = "Desconto R$"
        '
        'btngrava
        '
        Me.btngrava.Enabled = False
        Me.btngrava.FlatAppearance.BorderSize = 0
        Me.btngrava.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btngrava.Image = CType(resources.GetObject("btngrava.Image"), System.Drawing.Image)
        Me.btngrava.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btngrava.Location = New System.Drawing.Point(742, 19)
        Me.btngrava.Name = "btngrava"
        Me.btngrava.Size = New System.Drawing.Size(43, 44)
        Me.btngrava.TabIndex = 12
        Me.btngrava.TabStop = False
        Me.btngrava.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btngrava, "Gerar Orçamento")
        Me.btngrava.UseVisualStyleBackColor = True
        '
        'lbldesconto
        '
        Me.lbldesconto.AutoSize = True
        Me.lbldesconto.ForeColor = System.Drawing.Color.Blue
        Me.lbldesconto.Location = New System.Drawing.Point(483, 46)
        Me.lbldesconto.Name = "lbldesconto"
        Me.lbldesconto.Size = New System.Drawing.Size(64, 13)
        Me.lbldesconto.TabIndex = 6
        Me.lbldesconto.Text = "Desconto %"
        '
        'lblquantidade
        '
        Me.lblquantidade.AutoSize = True
        Me.lblquantidade.ForeColor = System.Drawing.Color.Blue
        Me.lblquantidade.Location = New System.Drawing.Point(6, 48)
        Me.lblquantidade.Name = "lblquantidade"
        Me.lblquantidade.Size = New System.Drawing.Size(62, 13)
        Me.lblquantidade.TabIndex = 7
        Me.lblquantidade.Text = "Quantidade"
        '
        'lblcodcliente
        '
        Me.lblcodcliente.AutoSize = True
        Me.lblcodcliente.ForeColor = System.Drawing.Color.Blue
        Me.lblcodcliente.Location = New System.Drawing.Point(6, 69)
        Me.lblcodcliente.Name = "lblcodcliente"
        Me.lblcodcliente.Size = New System.Drawing.Size(59, 13)
        Me.lblcodcliente.TabIndex = 2
        Me.lblcodcliente.Text = "Ref Cliente"
        '
        'lbldescricao
        '
        Me.lbldescricao.AutoSize = True
        Me.lbldescricao.ForeColor = System.Drawing.Color.Blue
        Me.lbldescricao.Location = New System.Drawing.Point(182, 27)
        Me.lbldescricao.Name = "lbldescricao"
        Me.lbldescricao.Size = New System.Drawing.Size(55, 13)
        Me.lbldescricao.TabIndex = 9
        Me.lbldescricao.Text = "Descrição"
        '
        'txtdescontovr
        '
        Me.txtdescontovr.Enabled = False
        Me.txtdescontovr.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtdescontovr.Location = New System.Drawing.Point(550, 42)
        Me.txtdescontovr.Name = "txtdescontovr"
        Me.txtdescontovr.Size = New System.Drawing.Size(49, 20)
        Me.txtdescontovr.TabIndex = 10
        Me.txtdescontovr.Text = "0"
        Me.txtdescontovr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtdesconto
        '
        Me.txtdesconto.Enabled = False
        Me.txtdesconto.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtdesconto.Location = New System.Drawing.Point(679, 43)
        Me.txtdesconto.Name = "txtdesconto"
        Me.txtdesconto.Size = New System.Drawing.Size(57, 20)
        Me.txtdesconto.TabIndex = 11
        Me.txtdesconto.Text = "0,00"
        Me.txtdesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtproduto
        '
        Me.txtproduto.Enabled = False
        Me.txtproduto.Location = New System.Drawing.Point(69, 20)
        Me.txtproduto.Name = "txtproduto"
        Me.txtproduto.Size = New System.Drawing.Size(76, 20)
        Me.txtproduto.TabIndex = 8
        '
        'lblqtdestoque
        '
        Me.lblqtdestoque.AutoSize = True
        Me.lblqtdestoque.ForeColor = System.Drawing.Color.Blue
        Me.lblqtdestoque.Location = New System.Drawing.Point(605, 23)
        Me.lblqtdestoque.Name = "lblqtdestoque"
        Me.lblqtdestoque.Size = New System.Drawing.Size(46, 13)
        Me.lblqtdestoque.TabIndex = 8
        Me.lblqtdestoque.Text = "Estoque"
        '
        'txtquantidade
        '
        Me.txtquantidade.Enabled = False
        Me.txtquantidade.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtquantidade.Location = New System.Drawing.Point(69, 42)
        Me.txtquantidade.Name = "txtquantidade"
        Me.txtquantidade.Size = New System.Drawing.Size(76, 20)
        Me.txtquantidade.TabIndex = 9
        Me.txtquantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbldtentegra
        '
        Me.lbldtentegra.AutoSize = True
        Me.lbldtentegra.ForeColor = System.Drawing.Color.Blue
        Me.lbldtentegra.Location = New System.Drawing.Point(182, 69)
        Me.lbldtentegra.Name = "lbldtentegra"
        Me.lbldtentegra.Size = New System.Drawing.Size(70, 13)
        Me.lbldtentegra.TabIndex = 5
        Me.lbldtentegra.Text = "Data Entrega"
        '
        'txtdescricao
        '
        Me.txtdescricao.Enabled = False
        Me.txtdescricao.Location = New System.Drawing.Point(253, 20)
        Me.txtdescricao.Name = "txtdescricao"
        Me.txtdescricao.Size = New System.Drawing.Size(346, 20)
        Me.txtdescricao.TabIndex = 6
        '
        'lblvalor
        '
        Me.lblvalor.AutoSize = True
        Me.lblvalor.ForeColor = System.Drawing.Color.Blue
        Me.lblvalor.Location = New System.Drawing.Point(182, 49)
        Me.lblvalor.Name = "lblvalor"
        Me.lblvalor.Size = New System.Drawing.Size(53, 13)
        Me.lblvalor.TabIndex = 4
        Me.lblvalor.Text = "Valor Unit"
        '
        'txtestoque
        '
        Me.txtestoque.Enabled = False
        Me.txtestoque.Location = New System.Drawing.Point(679, 20)
        Me.txtestoque.Name = "txtestoque"
        Me.txtestoque.Size = New System.Drawing.Size(57, 20)
        Me.txtestoque.TabIndex = 7
        Me.txtestoque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcodigocliente
        '
        Me.txtcodigocliente.Enabled = False
        Me.txtcodigocliente.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtcodigocliente.Location = New System.Drawing.Point(69, 64)
        Me.txtcodigocliente.Name = "txtcodigocliente"
        Me.txtcodigocliente.Size = New System.Drawing.Size(76, 20)
        Me.txtcodigocliente.TabIndex = 11
        Me.txtcodigocliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(317, -26)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(28, 13)
        Me.Label23.TabIndex = 5
        Me.Label23.Text = "Tipo"
        '
        'Datagriditem
        '
        Me.Datagriditem.AllowUserToAddRows = False
        Me.Datagriditem.AllowUserToDeleteRows = False
        Me.Datagriditem.AllowUserToResizeColumns = False
        Me.Datagriditem.AllowUserToResizeRows = False
        Me.Datagriditem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Datagriditem.BackgroundColor = System.Drawing.SystemColors.ButtonShadow
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Datagriditem.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.Datagriditem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Datagriditem.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Datagriditem.DefaultCellStyle = DataGridViewCellStyle12
        Me.Datagriditem.Location = New System.Drawing.Point(6, 3)
        Me.Datagriditem.Name = "Datagriditem"
        Me.Datagriditem.ReadOnly = True
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Datagriditem.RowHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.Datagriditem.RowHeadersVisible = False
        Me.Datagriditem.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Datagriditem.Size = New System.Drawing.Size(836, 387)
        Me.Datagriditem.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AbrirKit, Me.ExcluirItemToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(137, 48)
        '
        'AbrirKit
        '
        Me.AbrirKit.Image = CType(resources.GetObject("AbrirKit.Image"), System.Drawing.Image)
        Me.AbrirKit.Name = "AbrirKit"
        Me.AbrirKit.Size = New System.Drawing.Size(136, 22)
        Me.AbrirKit.Text = "Abrir Kit"
        Me.AbrirKit.ToolTipText = "Abrir Itens do Kit"
        '
        'ExcluirItemToolStripMenuItem
        '
        Me.ExcluirItemToolStripMenuItem.Image = CType(resources.GetObject("ExcluirItemToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExcluirItemToolStripMenuItem.Name = "ExcluirItemToolStripMenuItem"
        Me.ExcluirItemToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.ExcluirItemToolStripMenuItem.Text = "Excluir Item"
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.Label6)
        Me.GroupBox7.Controls.Add(Me.dtpVencimento)
        Me.GroupBox7.Controls.Add(Me.Label4)
        Me.GroupBox7.Controls.Add(Me.txtVolume)
        Me.GroupBox7.Controls.Add(Me.Label13)
        Me.GroupBox7.Controls.Add(Me.TxtObs)
        Me.GroupBox7.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox7.Location = New System.Drawing.Point(9, 332)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(180, 140)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(6, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Validade"
        '
        'dtpVencimento
        '
        Me.dtpVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpVencimento.Location = New System.Drawing.Point(73, 10)
        Me.dtpVencimento.Name = "dtpVencimento"
        Me.dtpVencimento.Size = New System.Drawing.Size(96, 20)
        Me.dtpVencimento.TabIndex = 37
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(7, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "Volume(s)"
        '
        'txtVolume
        '
        Me.txtVolume.Location = New System.Drawing.Point(73, 30)
        Me.txtVolume.Name = "txtVolume"
        Me.txtVolume.Size = New System.Drawing.Size(96, 20)
        Me.txtVolume.TabIndex = 35
        Me.txtVolume.TabStop = False
        Me.txtVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 56)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 13)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Observação"
        '
        'TxtObs
        '
        Me.TxtObs.Location = New System.Drawing.Point(9, 71)
        Me.TxtObs.MaxLength = 451
        Me.TxtObs.Multiline = True
        Me.TxtObs.Name = "TxtObs"
        Me.TxtObs.Size = New System.Drawing.Size(165, 63)
        Me.TxtObs.TabIndex = 6
        Me.TxtObs.TabStop = False
        '
        'cmbPag
        '
        Me.cmbPag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPag.FormattingEnabled = True
        Me.cmbPag.Items.AddRange(New Object() {"A vista"})
        Me.cmbPag.Location = New System.Drawing.Point(6, 143)
        Me.cmbPag.Name = "cmbPag"
        Me.cmbPag.Size = New System.Drawing.Size(170, 21)
        Me.cmbPag.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(6, 127)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Condição de Pagto:"
        '
        'BarradeMenus
        '
        Me.BarradeMenus.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.BarradeMenus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.bnt_novo, Me.GravarOrçamento, Me.cancelar_orcamento, Me.ProcurarOrçamento, Me.GerarPedido, Me.ToolStripButton1, Me.enviarEmail, Me.CalcularFrete, Me.AtualizarPreços, Me.Impostos, Me.Sair, Me.btnConfig})
        Me.BarradeMenus.Location = New System.Drawing.Point(0, 0)
        Me.BarradeMenus.Name = "BarradeMenus"
        Me.BarradeMenus.Size = New System.Drawing.Size(1093, 54)
        Me.BarradeMenus.TabIndex = 76
        Me.BarradeMenus.Text = "BarradeMenus"
        '
        'bnt_novo
        '
        Me.bnt_novo.Image = CType(resources.GetObject("bnt_novo.Image"), System.Drawing.Image)
        Me.bnt_novo.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.bnt_novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bnt_novo.Name = "bnt_novo"
        Me.bnt_novo.Size = New System.Drawing.Size(40, 51)
        Me.bnt_novo.Text = "Novo"
        Me.bnt_novo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.bnt_novo.ToolTipText = "Novo orçamento"
        '
        'GravarOrçamento
        '
        Me.GravarOrçamento.Enabled = False
        Me.GravarOrçamento.Image = CType(resources.GetObject("GravarOrçamento.Image"), System.Drawing.Image)
        Me.GravarOrçamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GravarOrçamento.Name = "GravarOrçamento"
        Me.GravarOrçamento.Size = New System.Drawing.Size(57, 51)
        Me.GravarOrçamento.Text = "Atualizar"
        Me.GravarOrçamento.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.GravarOrçamento.ToolTipText = "Atualizar orçamento"
        '
        'cancelar_orcamento
        '
        Me.cancelar_orcamento.Image = CType(resources.GetObject("cancelar_orcamento.Image"), System.Drawing.Image)
        Me.cancelar_orcamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cancelar_orcamento.Name = "cancelar_orcamento"
        Me.cancelar_orcamento.Size = New System.Drawing.Size(48, 51)
        Me.cancelar_orcamento.Text = "Limpar"
        Me.cancelar_orcamento.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ProcurarOrçamento
        '
        Me.ProcurarOrçamento.Image = CType(resources.GetObject("ProcurarOrçamento.Image"), System.Drawing.Image)
        Me.ProcurarOrçamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ProcurarOrçamento.Name = "ProcurarOrçamento"
        Me.ProcurarOrçamento.Size = New System.Drawing.Size(56, 51)
        Me.ProcurarOrçamento.Text = "Procurar"
        Me.ProcurarOrçamento.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ProcurarOrçamento.ToolTipText = "Procurar Orçamento"
        '
        'GerarPedido
        '
        Me.GerarPedido.Image = CType(resources.GetObject("GerarPedido.Image"), System.Drawing.Image)
        Me.GerarPedido.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GerarPedido.Name = "GerarPedido"
        Me.GerarPedido.Size = New System.Drawing.Size(79, 51)
        Me.GerarPedido.Text = "Gerar Pedido"
        Me.GerarPedido.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(57, 51)
        Me.ToolStripButton1.Text = "Imprimir"
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'enviarEmail
        '
        Me.enviarEmail.Image = CType(resources.GetObject("enviarEmail.Image"), System.Drawing.Image)
        Me.enviarEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.enviarEmail.Name = "enviarEmail"
        Me.enviarEmail.Size = New System.Drawing.Size(45, 51)
        Me.enviarEmail.Text = "e-mail"
        Me.enviarEmail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'CalcularFrete
        '
        Me.CalcularFrete.Image = CType(resources.GetObject("CalcularFrete.Image"), System.Drawing.Image)
        Me.CalcularFrete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CalcularFrete.Name = "CalcularFrete"
        Me.CalcularFrete.Size = New System.Drawing.Size(37, 51)
        Me.CalcularFrete.Text = "Frete"
        Me.CalcularFrete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CalcularFrete.ToolTipText = "Calcular Frete"
        '
        'AtualizarPreços
        '
        Me.AtualizarPreços.Image = My.Resources.Resources._1489198773_Update
        Me.AtualizarPreços.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AtualizarPreços.Name = "AtualizarPreços"
        Me.AtualizarPreços.Size = New System.Drawing.Size(46, 51)
        Me.AtualizarPreços.Text = "Preços"
        Me.AtualizarPreços.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AtualizarPreços.ToolTipText = "Atualizar Preços"
        '
        'Impostos
        '
        Me.Impostos.Image = CType(resources.GetObject("Impostos.Image"), System.Drawing.Image)
        Me.Impostos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Impostos.Name = "Impostos"
        Me.Impostos.Size = New System.Drawing.Size(60, 51)
        Me.Impostos.Tag = "Impostos"
        Me.Impostos.Text = "Impostos"
        Me.Impostos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Impostos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Impostos.ToolTipText = "Recalcular Impostos"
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
        'btnConfig
        '
        Me.btnConfig.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnConfig.Image = CType(resources.GetObject("btnConfig.Image"), System.Drawing.Image)
        Me.btnConfig.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConfig.Name = "btnConfig"
        Me.btnConfig.Size = New System.Drawing.Size(36, 51)
        Me.btnConfig.Text = "Config"
        Me.btnConfig.ToolTipText = "Configurações"
        '
        'txtcodigo
        '
        Me.txtcodigo.Enabled = False
        Me.txtcodigo.Location = New System.Drawing.Point(12, 73)
        Me.txtcodigo.Name = "txtcodigo"
        Me.txtcodigo.Size = New System.Drawing.Size(83, 20)
        Me.txtcodigo.TabIndex = 0
        Me.txtcodigo.TabStop = False
        '
        'txtcliente
        '
        Me.txtcliente.Enabled = False
        Me.txtcliente.Location = New System.Drawing.Point(101, 73)
        Me.txtcliente.Name = "txtcliente"
        Me.txtcliente.Size = New System.Drawing.Size(511, 20)
        Me.txtcliente.TabIndex = 1
        Me.txtcliente.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(9, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "Código"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.txtdata)
        Me.GroupBox1.Controls.Add(Me.txtnumero)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.Location = New System.Drawing.Point(874, 57)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(203, 577)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.cmbtransportadora)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.cmbresponsavel)
        Me.GroupBox3.Controls.Add(Me.cmbPag)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.cmbtipo)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 162)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(181, 174)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(3, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(28, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Tipo"
        '
        'cmbtransportadora
        '
        Me.cmbtransportadora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtransportadora.FormattingEnabled = True
        Me.cmbtransportadora.Items.AddRange(New Object() {"Não cadastrada"})
        Me.cmbtransportadora.Location = New System.Drawing.Point(6, 103)
        Me.cmbtransportadora.Name = "cmbtransportadora"
        Me.cmbtransportadora.Size = New System.Drawing.Size(170, 21)
        Me.cmbtransportadora.Sorted = True
        Me.cmbtransportadora.TabIndex = 4
        Me.cmbtransportadora.TabStop = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(3, 87)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(79, 13)
        Me.Label25.TabIndex = 9
        Me.Label25.Text = "Transportadora"
        '
        'cmbresponsavel
        '
        Me.cmbresponsavel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbresponsavel.FormattingEnabled = True
        Me.cmbresponsavel.Items.AddRange(New Object() {"Usuário"})
        Me.cmbresponsavel.Location = New System.Drawing.Point(6, 63)
        Me.cmbresponsavel.Name = "cmbresponsavel"
        Me.cmbresponsavel.Size = New System.Drawing.Size(170, 21)
        Me.cmbresponsavel.Sorted = True
        Me.cmbresponsavel.TabIndex = 3
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(3, 47)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(53, 13)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "Vendedor"
        '
        'cmbtipo
        '
        Me.cmbtipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtipo.FormattingEnabled = True
        Me.cmbtipo.Items.AddRange(New Object() {"Cotação", "Estoque", "Fornecedor", "Orçamento", "Orçamento_Imagem", "Orçamento_Paisagem", "Pedido", "Produção"})
        Me.cmbtipo.Location = New System.Drawing.Point(6, 25)
        Me.cmbtipo.Name = "cmbtipo"
        Me.cmbtipo.Size = New System.Drawing.Size(170, 21)
        Me.cmbtipo.Sorted = True
        Me.cmbtipo.TabIndex = 2
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.txtTotalProduto)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.txtIcmsST)
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.txtFrete)
        Me.GroupBox5.Controls.Add(Me.lbltotal)
        Me.GroupBox5.Location = New System.Drawing.Point(10, 49)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(180, 119)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = " Total "
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(3, 52)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(44, 13)
        Me.Label15.TabIndex = 38
        Me.Label15.Text = "Produto"
        '
        'txtTotalProduto
        '
        Me.txtTotalProduto.Location = New System.Drawing.Point(61, 45)
        Me.txtTotalProduto.Name = "txtTotalProduto"
        Me.txtTotalProduto.Size = New System.Drawing.Size(111, 20)
        Me.txtTotalProduto.TabIndex = 37
        Me.txtTotalProduto.TabStop = False
        Me.txtTotalProduto.Text = "0,00"
        Me.txtTotalProduto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(5, 74)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(50, 13)
        Me.Label14.TabIndex = 36
        Me.Label14.Text = "ICMS ST"
        '
        'txtIcmsST
        '
        Me.txtIcmsST.Location = New System.Drawing.Point(61, 67)
        Me.txtIcmsST.Name = "txtIcmsST"
        Me.txtIcmsST.Size = New System.Drawing.Size(111, 20)
        Me.txtIcmsST.TabIndex = 35
        Me.txtIcmsST.TabStop = False
        Me.txtIcmsST.Text = "0,00"
        Me.txtIcmsST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(3, 97)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(31, 13)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "Frete"
        '
        'txtFrete
        '
        Me.txtFrete.Location = New System.Drawing.Point(61, 90)
        Me.txtFrete.Name = "txtFrete"
        Me.txtFrete.Size = New System.Drawing.Size(111, 20)
        Me.txtFrete.TabIndex = 33
        Me.txtFrete.TabStop = False
        Me.txtFrete.Text = "0,00"
        Me.txtFrete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbltotal
        '
        Me.lbltotal.BackColor = System.Drawing.Color.FloralWhite
        Me.lbltotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbltotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotal.ForeColor = System.Drawing.Color.Red
        Me.lbltotal.Location = New System.Drawing.Point(6, 15)
        Me.lbltotal.Name = "lbltotal"
        Me.lbltotal.Size = New System.Drawing.Size(166, 29)
        Me.lbltotal.TabIndex = 2
        Me.lbltotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtdata
        '
        Me.txtdata.Location = New System.Drawing.Point(109, 23)
        Me.txtdata.Name = "txtdata"
        Me.txtdata.Size = New System.Drawing.Size(81, 20)
        Me.txtdata.TabIndex = 1
        Me.txtdata.TabStop = False
        '
        'txtnumero
        '
        Me.txtnumero.Location = New System.Drawing.Point(10, 23)
        Me.txtnumero.Name = "txtnumero"
        Me.txtnumero.Size = New System.Drawing.Size(82, 20)
        Me.txtnumero.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(106, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Data"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(7, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Número"
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.RadioButton4)
        Me.GroupBox6.Controls.Add(Me.RadioButton3)
        Me.GroupBox6.Controls.Add(Me.RadioButton2)
        Me.GroupBox6.Controls.Add(Me.RadioButton1)
        Me.GroupBox6.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox6.Location = New System.Drawing.Point(10, 478)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(180, 94)
        Me.GroupBox6.TabIndex = 7
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Situação"
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(6, 70)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(94, 17)
        Me.RadioButton4.TabIndex = 0
        Me.RadioButton4.Text = "Não Aprovado"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(6, 53)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(74, 17)
        Me.RadioButton3.TabIndex = 0
        Me.RadioButton3.Text = "Atualizado"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(6, 36)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(71, 17)
        Me.RadioButton2.TabIndex = 0
        Me.RadioButton2.Text = "Aprovado"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(6, 19)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(74, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Em Aberto"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'ComboEmpresas
        '
        Me.ComboEmpresas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboEmpresas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboEmpresas.FormattingEnabled = True
        Me.ComboEmpresas.Location = New System.Drawing.Point(874, 12)
        Me.ComboEmpresas.Name = "ComboEmpresas"
        Me.ComboEmpresas.Size = New System.Drawing.Size(203, 21)
        Me.ComboEmpresas.TabIndex = 101
        Me.ComboEmpresas.Visible = False
        '
        'btProcuraClientes
        '
        Me.btProcuraClientes.FlatAppearance.BorderSize = 0
        Me.btProcuraClientes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btProcuraClientes.Image = CType(resources.GetObject("btProcuraClientes.Image"), System.Drawing.Image)
        Me.btProcuraClientes.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btProcuraClientes.Location = New System.Drawing.Point(618, 66)
        Me.btProcuraClientes.Name = "btProcuraClientes"
        Me.btProcuraClientes.Size = New System.Drawing.Size(34, 32)
        Me.btProcuraClientes.TabIndex = 100
        Me.btProcuraClientes.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btProcuraClientes, "Pesquisar Cliente")
        Me.btProcuraClientes.UseVisualStyleBackColor = True
        '
        'TxtTabela
        '
        Me.TxtTabela.Enabled = False
        Me.TxtTabela.Location = New System.Drawing.Point(658, 73)
        Me.TxtTabela.Name = "TxtTabela"
        Me.TxtTabela.Size = New System.Drawing.Size(87, 20)
        Me.TxtTabela.TabIndex = 102
        Me.TxtTabela.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(655, 57)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(86, 13)
        Me.Label10.TabIndex = 103
        Me.Label10.Text = "Tabela de Preço"
        '
        'TxtEmail
        '
        Me.TxtEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtEmail.Location = New System.Drawing.Point(751, 73)
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.Size = New System.Drawing.Size(107, 20)
        Me.TxtEmail.TabIndex = 104
        Me.TxtEmail.TabStop = False
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(748, 57)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(34, 13)
        Me.Label11.TabIndex = 105
        Me.Label11.Text = "e-mail"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(102, 57)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 13)
        Me.Label12.TabIndex = 106
        Me.Label12.Text = "Nome"
        '
        'Orcamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.FloralWhite
        Me.ClientSize = New System.Drawing.Size(1093, 648)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TxtEmail)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TxtTabela)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ComboEmpresas)
        Me.Controls.Add(Me.txtcliente)
        Me.Controls.Add(Me.btProcuraClientes)
        Me.Controls.Add(Me.txtcodigo)
        Me.Controls.Add(Me.Taborcamento)
        Me.Controls.Add(Me.BarradeMenus)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "Orcamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Orçamentos"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Taborcamento.ResumeLayout(False)
        Me.Tabitem.ResumeLayout(False)
        Me.Tabitem.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.Datagriditem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.BarradeMenus.ResumeLayout(False)
        Me.BarradeMenus.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
