Partial Class ImprimirDocumento
    Inherits System.Windows.Forms.Form

    'O Windows Form Designer requer o seguinte procedimento
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImprimirDocumento))
        Me.GroupForn = New System.Windows.Forms.GroupBox()
        Me.btProcurarForn = New System.Windows.Forms.Button()
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCod = New System.Windows.Forms.TextBox()
        Me.btLimpar = New System.Windows.Forms.Button()
        Me.btImprimir = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btSair = New System.Windows.Forms.Button()
        Me.PrintDialog = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog = New System.Windows.Forms.PrintPreviewDialog()
        Me.GroupOrdem = New System.Windows.Forms.GroupBox()
        Me.CheckEmissaoOrdem = New System.Windows.Forms.RadioButton()
        Me.CheckPagamentoOrdem = New System.Windows.Forms.RadioButton()
        Me.CheckClienteOrdem = New System.Windows.Forms.RadioButton()
        Me.CheckVencimentoOrdem = New System.Windows.Forms.RadioButton()
        Me.GroupTitulos = New System.Windows.Forms.GroupBox()
        Me.CheckVencidos = New System.Windows.Forms.RadioButton()
        Me.CheckVencer = New System.Windows.Forms.RadioButton()
        Me.CheckPagos = New System.Windows.Forms.RadioButton()
        Me.CheckTodos = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtNumOrigem = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbConta = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cbAgencia = New System.Windows.Forms.ComboBox()
        Me.cbBanco = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cbRepresentante = New System.Windows.Forms.ComboBox()
        Me.cbVendedor = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbCCusto = New System.Windows.Forms.ComboBox()
        Me.cbTipoDoc = New System.Windows.Forms.ComboBox()
        Me.DataAtual = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cbTipoRelatorio = New System.Windows.Forms.ComboBox()
        Me.CheckEmissaoPeriodo = New System.Windows.Forms.RadioButton()
        Me.CheckVencimentoPeriodo = New System.Windows.Forms.RadioButton()
        Me.CheckPagamentoPeriodo = New System.Windows.Forms.RadioButton()
        Me.DateFinal = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DateInicial = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupPeriodo = New System.Windows.Forms.GroupBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupForn.SuspendLayout()
        Me.GroupOrdem.SuspendLayout()
        Me.GroupTitulos.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupPeriodo.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupForn
        '
        Me.GroupForn.Controls.Add(Me.btProcurarForn)
        Me.GroupForn.Controls.Add(Me.txtNome)
        Me.GroupForn.Controls.Add(Me.Label6)
        Me.GroupForn.Controls.Add(Me.Label5)
        Me.GroupForn.Controls.Add(Me.txtCod)
        Me.GroupForn.ForeColor = System.Drawing.Color.Red
        Me.GroupForn.Location = New System.Drawing.Point(12, 216)
        Me.GroupForn.Name = "GroupForn"
        Me.GroupForn.Size = New System.Drawing.Size(290, 83)
        Me.GroupForn.TabIndex = 3
        Me.GroupForn.TabStop = False
        Me.GroupForn.Text = "Filtrar Cliente:"
        '
        'btProcurarForn
        '
        Me.btProcurarForn.Image = CType(resources.GetObject("btProcurarForn.Image"), System.Drawing.Image)
        Me.btProcurarForn.Location = New System.Drawing.Point(240, 11)
        Me.btProcurarForn.Name = "btProcurarForn"
        Me.btProcurarForn.Size = New System.Drawing.Size(43, 32)
        Me.btProcurarForn.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btProcurarForn, "Explorar Clientes")
        Me.btProcurarForn.UseVisualStyleBackColor = True
        '
        'txtNome
        '
        Me.txtNome.Location = New System.Drawing.Point(58, 49)
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(225, 20)
        Me.txtNome.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(55, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Nome do Cliente:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(8, 33)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Código:"
        '
        'txtCod
        '
        Me.txtCod.Location = New System.Drawing.Point(11, 49)
        Me.txtCod.Name = "txtCod"
        Me.txtCod.Size = New System.Drawing.Size(40, 20)
        Me.txtCod.TabIndex = 0
        '
        'btLimpar
        '
        Me.btLimpar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btLimpar.ForeColor = System.Drawing.Color.Black
        Me.btLimpar.Image = CType(resources.GetObject("btLimpar.Image"), System.Drawing.Image)
        Me.btLimpar.Location = New System.Drawing.Point(423, 246)
        Me.btLimpar.Name = "btLimpar"
        Me.btLimpar.Size = New System.Drawing.Size(59, 53)
        Me.btLimpar.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btLimpar, "Limpar Tela")
        Me.btLimpar.UseVisualStyleBackColor = True
        '
        'btImprimir
        '
        Me.btImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btImprimir.ForeColor = System.Drawing.Color.Black
        Me.btImprimir.Image = CType(resources.GetObject("btImprimir.Image"), System.Drawing.Image)
        Me.btImprimir.Location = New System.Drawing.Point(481, 246)
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.Size = New System.Drawing.Size(59, 53)
        Me.btImprimir.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btImprimir, "Imprimir Documento")
        Me.btImprimir.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Gravar.ico")
        Me.ImageList1.Images.SetKeyName(1, "Lixeira.ico")
        Me.ImageList1.Images.SetKeyName(2, "MAPIF2L.ICO")
        Me.ImageList1.Images.SetKeyName(3, "pcicons00235.ico")
        Me.ImageList1.Images.SetKeyName(4, "sair.ico")
        Me.ImageList1.Images.SetKeyName(5, "Impressora.ico")
        '
        'btSair
        '
        Me.btSair.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSair.ForeColor = System.Drawing.Color.Black
        Me.btSair.Image = CType(resources.GetObject("btSair.Image"), System.Drawing.Image)
        Me.btSair.Location = New System.Drawing.Point(539, 246)
        Me.btSair.Name = "btSair"
        Me.btSair.Size = New System.Drawing.Size(59, 53)
        Me.btSair.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.btSair, "Sair")
        Me.btSair.UseVisualStyleBackColor = True
        '
        'PrintDialog
        '
        Me.PrintDialog.Document = Me.PrintDocument
        Me.PrintDialog.UseEXDialog = True
        '
        'PrintDocument
        '
        Me.PrintDocument.DocumentName = "Documento"
        '
        'PrintPreviewDialog
        '
        Me.PrintPreviewDialog.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog.Document = Me.PrintDocument
        Me.PrintPreviewDialog.Enabled = True
        Me.PrintPreviewDialog.Icon = CType(resources.GetObject("PrintPreviewDialog.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog.Visible = False
        '
        'GroupOrdem
        '
        Me.GroupOrdem.Controls.Add(Me.CheckEmissaoOrdem)
        Me.GroupOrdem.Controls.Add(Me.CheckPagamentoOrdem)
        Me.GroupOrdem.Controls.Add(Me.CheckClienteOrdem)
        Me.GroupOrdem.Controls.Add(Me.CheckVencimentoOrdem)
        Me.GroupOrdem.ForeColor = System.Drawing.Color.Red
        Me.GroupOrdem.Location = New System.Drawing.Point(12, 156)
        Me.GroupOrdem.Name = "GroupOrdem"
        Me.GroupOrdem.Size = New System.Drawing.Size(290, 51)
        Me.GroupOrdem.TabIndex = 2
        Me.GroupOrdem.TabStop = False
        Me.GroupOrdem.Text = "Ordem:"
        '
        'CheckEmissaoOrdem
        '
        Me.CheckEmissaoOrdem.AutoSize = True
        Me.CheckEmissaoOrdem.ForeColor = System.Drawing.Color.Black
        Me.CheckEmissaoOrdem.Location = New System.Drawing.Point(60, 19)
        Me.CheckEmissaoOrdem.Name = "CheckEmissaoOrdem"
        Me.CheckEmissaoOrdem.Size = New System.Drawing.Size(64, 17)
        Me.CheckEmissaoOrdem.TabIndex = 5
        Me.CheckEmissaoOrdem.TabStop = True
        Me.CheckEmissaoOrdem.Text = "Emissão"
        Me.CheckEmissaoOrdem.UseVisualStyleBackColor = True
        '
        'CheckPagamentoOrdem
        '
        Me.CheckPagamentoOrdem.AutoSize = True
        Me.CheckPagamentoOrdem.ForeColor = System.Drawing.Color.Black
        Me.CheckPagamentoOrdem.Location = New System.Drawing.Point(205, 19)
        Me.CheckPagamentoOrdem.Name = "CheckPagamentoOrdem"
        Me.CheckPagamentoOrdem.Size = New System.Drawing.Size(79, 17)
        Me.CheckPagamentoOrdem.TabIndex = 3
        Me.CheckPagamentoOrdem.TabStop = True
        Me.CheckPagamentoOrdem.Text = "Pagamento"
        Me.CheckPagamentoOrdem.UseVisualStyleBackColor = True
        '
        'CheckClienteOrdem
        '
        Me.CheckClienteOrdem.AutoSize = True
        Me.CheckClienteOrdem.ForeColor = System.Drawing.Color.Black
        Me.CheckClienteOrdem.Location = New System.Drawing.Point(6, 19)
        Me.CheckClienteOrdem.Name = "CheckClienteOrdem"
        Me.CheckClienteOrdem.Size = New System.Drawing.Size(57, 17)
        Me.CheckClienteOrdem.TabIndex = 2
        Me.CheckClienteOrdem.TabStop = True
        Me.CheckClienteOrdem.Text = "Cliente"
        Me.CheckClienteOrdem.UseVisualStyleBackColor = True
        '
        'CheckVencimentoOrdem
        '
        Me.CheckVencimentoOrdem.AutoSize = True
        Me.CheckVencimentoOrdem.ForeColor = System.Drawing.Color.Black
        Me.CheckVencimentoOrdem.Location = New System.Drawing.Point(124, 19)
        Me.CheckVencimentoOrdem.Name = "CheckVencimentoOrdem"
        Me.CheckVencimentoOrdem.Size = New System.Drawing.Size(81, 17)
        Me.CheckVencimentoOrdem.TabIndex = 4
        Me.CheckVencimentoOrdem.TabStop = True
        Me.CheckVencimentoOrdem.Text = "Vencimento"
        Me.CheckVencimentoOrdem.UseVisualStyleBackColor = True
        '
        'GroupTitulos
        '
        Me.GroupTitulos.Controls.Add(Me.CheckVencidos)
        Me.GroupTitulos.Controls.Add(Me.CheckVencer)
        Me.GroupTitulos.Controls.Add(Me.CheckPagos)
        Me.GroupTitulos.Controls.Add(Me.CheckTodos)
        Me.GroupTitulos.ForeColor = System.Drawing.Color.Red
        Me.GroupTitulos.Location = New System.Drawing.Point(12, 102)
        Me.GroupTitulos.Name = "GroupTitulos"
        Me.GroupTitulos.Size = New System.Drawing.Size(290, 48)
        Me.GroupTitulos.TabIndex = 1
        Me.GroupTitulos.TabStop = False
        Me.GroupTitulos.Text = "Titulos:"
        '
        'CheckVencidos
        '
        Me.CheckVencidos.AutoSize = True
        Me.CheckVencidos.ForeColor = System.Drawing.Color.Black
        Me.CheckVencidos.Location = New System.Drawing.Point(124, 20)
        Me.CheckVencidos.Name = "CheckVencidos"
        Me.CheckVencidos.Size = New System.Drawing.Size(69, 17)
        Me.CheckVencidos.TabIndex = 2
        Me.CheckVencidos.TabStop = True
        Me.CheckVencidos.Text = "Vencidos"
        Me.CheckVencidos.UseVisualStyleBackColor = True
        '
        'CheckVencer
        '
        Me.CheckVencer.AutoSize = True
        Me.CheckVencer.ForeColor = System.Drawing.Color.Black
        Me.CheckVencer.Location = New System.Drawing.Point(60, 20)
        Me.CheckVencer.Name = "CheckVencer"
        Me.CheckVencer.Size = New System.Drawing.Size(69, 17)
        Me.CheckVencer.TabIndex = 1
        Me.CheckVencer.TabStop = True
        Me.CheckVencer.Text = "À Vencer"
        Me.CheckVencer.UseVisualStyleBackColor = True
        '
        'CheckPagos
        '
        Me.CheckPagos.AutoSize = True
        Me.CheckPagos.ForeColor = System.Drawing.Color.Black
        Me.CheckPagos.Location = New System.Drawing.Point(205, 20)
        Me.CheckPagos.Name = "CheckPagos"
        Me.CheckPagos.Size = New System.Drawing.Size(55, 17)
        Me.CheckPagos.TabIndex = 3
        Me.CheckPagos.TabStop = True
        Me.CheckPagos.Text = "Pagos"
        Me.CheckPagos.UseVisualStyleBackColor = True
        '
        'CheckTodos
        '
        Me.CheckTodos.AutoSize = True
        Me.CheckTodos.ForeColor = System.Drawing.Color.Black
        Me.CheckTodos.Location = New System.Drawing.Point(6, 20)
        Me.CheckTodos.Name = "CheckTodos"
        Me.CheckTodos.Size = New System.Drawing.Size(55, 17)
        Me.CheckTodos.TabIndex = 0
        Me.CheckTodos.TabStop = True
        Me.CheckTodos.Text = "Todos"
        Me.CheckTodos.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtNumOrigem)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.cbConta)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.cbAgencia)
        Me.GroupBox2.Controls.Add(Me.cbBanco)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.cbRepresentante)
        Me.GroupBox2.Controls.Add(Me.cbVendedor)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.cbCCusto)
        Me.GroupBox2.Controls.Add(Me.cbTipoDoc)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Red
        Me.GroupBox2.Location = New System.Drawing.Point(308, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(290, 231)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Filtros"
        '
        'txtNumOrigem
        '
        Me.txtNumOrigem.Location = New System.Drawing.Point(97, 205)
        Me.txtNumOrigem.Name = "txtNumOrigem"
        Me.txtNumOrigem.Size = New System.Drawing.Size(187, 20)
        Me.txtNumOrigem.TabIndex = 7
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(8, 212)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(91, 13)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Número do Titulo:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(8, 185)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(81, 13)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "Conta/Contábil:"
        '
        'cbConta
        '
        Me.cbConta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbConta.FormattingEnabled = True
        Me.cbConta.Location = New System.Drawing.Point(97, 177)
        Me.cbConta.Name = "cbConta"
        Me.cbConta.Size = New System.Drawing.Size(187, 21)
        Me.cbConta.TabIndex = 6
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(8, 158)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "Agência:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(8, 131)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Banco:"
        '
        'cbAgencia
        '
        Me.cbAgencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAgencia.FormattingEnabled = True
        Me.cbAgencia.Location = New System.Drawing.Point(97, 150)
        Me.cbAgencia.Name = "cbAgencia"
        Me.cbAgencia.Size = New System.Drawing.Size(187, 21)
        Me.cbAgencia.TabIndex = 5
        '
        'cbBanco
        '
        Me.cbBanco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBanco.FormattingEnabled = True
        Me.cbBanco.Location = New System.Drawing.Point(97, 123)
        Me.cbBanco.Name = "cbBanco"
        Me.cbBanco.Size = New System.Drawing.Size(187, 21)
        Me.cbBanco.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(6, 104)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Representante:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(6, 77)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Vendedor:"
        '
        'cbRepresentante
        '
        Me.cbRepresentante.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRepresentante.FormattingEnabled = True
        Me.cbRepresentante.Location = New System.Drawing.Point(97, 96)
        Me.cbRepresentante.Name = "cbRepresentante"
        Me.cbRepresentante.Size = New System.Drawing.Size(187, 21)
        Me.cbRepresentante.TabIndex = 3
        '
        'cbVendedor
        '
        Me.cbVendedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbVendedor.FormattingEnabled = True
        Me.cbVendedor.Location = New System.Drawing.Point(97, 69)
        Me.cbVendedor.Name = "cbVendedor"
        Me.cbVendedor.Size = New System.Drawing.Size(187, 21)
        Me.cbVendedor.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(6, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Centro de Custo:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(6, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Tipo Documento:"
        '
        'cbCCusto
        '
        Me.cbCCusto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCCusto.FormattingEnabled = True
        Me.cbCCusto.Location = New System.Drawing.Point(97, 42)
        Me.cbCCusto.Name = "cbCCusto"
        Me.cbCCusto.Size = New System.Drawing.Size(187, 21)
        Me.cbCCusto.TabIndex = 1
        '
        'cbTipoDoc
        '
        Me.cbTipoDoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoDoc.FormattingEnabled = True
        Me.cbTipoDoc.Location = New System.Drawing.Point(97, 15)
        Me.cbTipoDoc.Name = "cbTipoDoc"
        Me.cbTipoDoc.Size = New System.Drawing.Size(187, 21)
        Me.cbTipoDoc.TabIndex = 0
        '
        'DataAtual
        '
        Me.DataAtual.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataAtual.Location = New System.Drawing.Point(539, 296)
        Me.DataAtual.Name = "DataAtual"
        Me.DataAtual.Size = New System.Drawing.Size(80, 20)
        Me.DataAtual.TabIndex = 18
        Me.DataAtual.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cbTipoRelatorio)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Red
        Me.GroupBox3.Location = New System.Drawing.Point(308, 246)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(109, 53)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tipo de Relatório"
        '
        'cbTipoRelatorio
        '
        Me.cbTipoRelatorio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoRelatorio.ForeColor = System.Drawing.Color.Black
        Me.cbTipoRelatorio.FormattingEnabled = True
        Me.cbTipoRelatorio.Location = New System.Drawing.Point(9, 20)
        Me.cbTipoRelatorio.Name = "cbTipoRelatorio"
        Me.cbTipoRelatorio.Size = New System.Drawing.Size(92, 21)
        Me.cbTipoRelatorio.TabIndex = 0
        '
        'CheckEmissaoPeriodo
        '
        Me.CheckEmissaoPeriodo.AutoSize = True
        Me.CheckEmissaoPeriodo.ForeColor = System.Drawing.Color.Black
        Me.CheckEmissaoPeriodo.Location = New System.Drawing.Point(60, 16)
        Me.CheckEmissaoPeriodo.Name = "CheckEmissaoPeriodo"
        Me.CheckEmissaoPeriodo.Size = New System.Drawing.Size(64, 17)
        Me.CheckEmissaoPeriodo.TabIndex = 0
        Me.CheckEmissaoPeriodo.TabStop = True
        Me.CheckEmissaoPeriodo.Text = "Emissão"
        Me.CheckEmissaoPeriodo.UseVisualStyleBackColor = True
        '
        'CheckVencimentoPeriodo
        '
        Me.CheckVencimentoPeriodo.AutoSize = True
        Me.CheckVencimentoPeriodo.ForeColor = System.Drawing.Color.Black
        Me.CheckVencimentoPeriodo.Location = New System.Drawing.Point(124, 16)
        Me.CheckVencimentoPeriodo.Name = "CheckVencimentoPeriodo"
        Me.CheckVencimentoPeriodo.Size = New System.Drawing.Size(81, 17)
        Me.CheckVencimentoPeriodo.TabIndex = 1
        Me.CheckVencimentoPeriodo.TabStop = True
        Me.CheckVencimentoPeriodo.Text = "Vencimento"
        Me.CheckVencimentoPeriodo.UseVisualStyleBackColor = True
        '
        'CheckPagamentoPeriodo
        '
        Me.CheckPagamentoPeriodo.AutoSize = True
        Me.CheckPagamentoPeriodo.ForeColor = System.Drawing.Color.Black
        Me.CheckPagamentoPeriodo.Location = New System.Drawing.Point(205, 16)
        Me.CheckPagamentoPeriodo.Name = "CheckPagamentoPeriodo"
        Me.CheckPagamentoPeriodo.Size = New System.Drawing.Size(79, 17)
        Me.CheckPagamentoPeriodo.TabIndex = 2
        Me.CheckPagamentoPeriodo.TabStop = True
        Me.CheckPagamentoPeriodo.Text = "Pagamento"
        Me.CheckPagamentoPeriodo.UseVisualStyleBackColor = True
        '
        'DateFinal
        '
        Me.DateFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateFinal.Location = New System.Drawing.Point(189, 50)
        Me.DateFinal.Name = "DateFinal"
        Me.DateFinal.Size = New System.Drawing.Size(94, 20)
        Me.DateFinal.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(163, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Até:"
        '
        'DateInicial
        '
        Me.DateInicial.Checked = False
        Me.DateInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateInicial.Location = New System.Drawing.Point(70, 50)
        Me.DateInicial.Name = "DateInicial"
        Me.DateInicial.Size = New System.Drawing.Size(87, 20)
        Me.DateInicial.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(3, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Periodo de:"
        '
        'GroupPeriodo
        '
        Me.GroupPeriodo.Controls.Add(Me.Label3)
        Me.GroupPeriodo.Controls.Add(Me.DateInicial)
        Me.GroupPeriodo.Controls.Add(Me.Label4)
        Me.GroupPeriodo.Controls.Add(Me.DateFinal)
        Me.GroupPeriodo.Controls.Add(Me.CheckPagamentoPeriodo)
        Me.GroupPeriodo.Controls.Add(Me.CheckVencimentoPeriodo)
        Me.GroupPeriodo.Controls.Add(Me.CheckEmissaoPeriodo)
        Me.GroupPeriodo.ForeColor = System.Drawing.Color.Red
        Me.GroupPeriodo.Location = New System.Drawing.Point(12, 12)
        Me.GroupPeriodo.Name = "GroupPeriodo"
        Me.GroupPeriodo.Size = New System.Drawing.Size(290, 84)
        Me.GroupPeriodo.TabIndex = 0
        Me.GroupPeriodo.TabStop = False
        Me.GroupPeriodo.Text = "Periodo:"
        '
        'ImprimirDocumento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(616, 314)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.DataAtual)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupOrdem)
        Me.Controls.Add(Me.btLimpar)
        Me.Controls.Add(Me.GroupPeriodo)
        Me.Controls.Add(Me.GroupTitulos)
        Me.Controls.Add(Me.btImprimir)
        Me.Controls.Add(Me.btSair)
        Me.Controls.Add(Me.GroupForn)
        Me.ForeColor = System.Drawing.Color.Red
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "ImprimirDocumento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Titulos a Receber"
        Me.GroupForn.ResumeLayout(False)
        Me.GroupForn.PerformLayout()
        Me.GroupOrdem.ResumeLayout(False)
        Me.GroupOrdem.PerformLayout()
        Me.GroupTitulos.ResumeLayout(False)
        Me.GroupTitulos.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupPeriodo.ResumeLayout(False)
        Me.GroupPeriodo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
