Partial Class FrmMenu
    Inherits System.Windows.Forms.Form

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMenu))
        Me.ComboRelatório = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.DataInicial = New System.Windows.Forms.DateTimePicker()
        Me.DataFinal = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboFiltro1 = New System.Windows.Forms.ComboBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.ComboOrdenar = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckMarca = New System.Windows.Forms.CheckBox()
        Me.CheckSetor = New System.Windows.Forms.CheckBox()
        Me.CheckLinha = New System.Windows.Forms.CheckBox()
        Me.ComboSetor = New System.Windows.Forms.ComboBox()
        Me.Combolinha = New System.Windows.Forms.ComboBox()
        Me.ComboMarca = New System.Windows.Forms.ComboBox()
        Me.CheckSintético = New System.Windows.Forms.CheckBox()
        Me.txtCodpro = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCodcli = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.txtDescriçãoProduto = New System.Windows.Forms.TextBox()
        Me.txtDescriçãoCliente = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.txtNomeFor = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCodFor = New System.Windows.Forms.TextBox()
        Me.txtPedidoFinal = New System.Windows.Forms.TextBox()
        Me.txtPedidoInicial = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ButtonExcel = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.CheckCCusto = New System.Windows.Forms.CheckBox()
        Me.ComboCCusto = New System.Windows.Forms.ComboBox()
        Me.CheckDespesa = New System.Windows.Forms.CheckBox()
        Me.ComboDespesa = New System.Windows.Forms.ComboBox()
        Me.CheckDocumentos = New System.Windows.Forms.CheckBox()
        Me.ComboDocumento = New System.Windows.Forms.ComboBox()
        Me.LabelTipoRelatório = New System.Windows.Forms.Label()
        Me.ComboTipoRelatório = New System.Windows.Forms.ComboBox()
        Me.txtContendoDescrição = New System.Windows.Forms.TextBox()
        Me.LabelContendoDescrição = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ComboRelatório
        '
        Me.ComboRelatório.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboRelatório.FormattingEnabled = True
        Me.ComboRelatório.Location = New System.Drawing.Point(11, 73)
        Me.ComboRelatório.Name = "ComboRelatório"
        Me.ComboRelatório.Size = New System.Drawing.Size(611, 21)
        Me.ComboRelatório.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Período"
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(15, 376)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 62)
        Me.Button1.TabIndex = 2
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(548, 376)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 58)
        Me.Button2.TabIndex = 3
        Me.Button2.UseVisualStyleBackColor = True
        '
        'DataInicial
        '
        Me.DataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataInicial.Location = New System.Drawing.Point(12, 24)
        Me.DataInicial.Name = "DataInicial"
        Me.DataInicial.Size = New System.Drawing.Size(98, 20)
        Me.DataInicial.TabIndex = 4
        '
        'DataFinal
        '
        Me.DataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataFinal.Location = New System.Drawing.Point(116, 24)
        Me.DataFinal.Name = "DataFinal"
        Me.DataFinal.Size = New System.Drawing.Size(98, 20)
        Me.DataFinal.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Gerar relatório:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Filtrar:"
        '
        'ComboFiltro1
        '
        Me.ComboFiltro1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFiltro1.FormattingEnabled = True
        Me.ComboFiltro1.Location = New System.Drawing.Point(12, 113)
        Me.ComboFiltro1.Name = "ComboFiltro1"
        Me.ComboFiltro1.Size = New System.Drawing.Size(307, 21)
        Me.ComboFiltro1.Sorted = True
        Me.ComboFiltro1.TabIndex = 7
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'ComboOrdenar
        '
        Me.ComboOrdenar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboOrdenar.FormattingEnabled = True
        Me.ComboOrdenar.Items.AddRange(New Object() {"", "Cliente", "Código  ", "Data", "Descrição  ", "Emissão", "Vencimento"})
        Me.ComboOrdenar.Location = New System.Drawing.Point(18, 227)
        Me.ComboOrdenar.Name = "ComboOrdenar"
        Me.ComboOrdenar.Size = New System.Drawing.Size(162, 21)
        Me.ComboOrdenar.Sorted = True
        Me.ComboOrdenar.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 211)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Ordenar por:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckMarca)
        Me.GroupBox1.Controls.Add(Me.CheckSetor)
        Me.GroupBox1.Controls.Add(Me.CheckLinha)
        Me.GroupBox1.Controls.Add(Me.ComboSetor)
        Me.GroupBox1.Controls.Add(Me.Combolinha)
        Me.GroupBox1.Controls.Add(Me.ComboMarca)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 140)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(611, 61)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Selecionar "
        '
        'CheckMarca
        '
        Me.CheckMarca.AutoSize = True
        Me.CheckMarca.Location = New System.Drawing.Point(405, 16)
        Me.CheckMarca.Name = "CheckMarca"
        Me.CheckMarca.Size = New System.Drawing.Size(56, 17)
        Me.CheckMarca.TabIndex = 20
        Me.CheckMarca.Text = "Marca"
        Me.CheckMarca.UseVisualStyleBackColor = True
        '
        'CheckSetor
        '
        Me.CheckSetor.AutoSize = True
        Me.CheckSetor.Location = New System.Drawing.Point(210, 16)
        Me.CheckSetor.Name = "CheckSetor"
        Me.CheckSetor.Size = New System.Drawing.Size(51, 17)
        Me.CheckSetor.TabIndex = 20
        Me.CheckSetor.Text = "Setor"
        Me.CheckSetor.UseVisualStyleBackColor = True
        '
        'CheckLinha
        '
        Me.CheckLinha.AutoSize = True
        Me.CheckLinha.Location = New System.Drawing.Point(6, 16)
        Me.CheckLinha.Name = "CheckLinha"
        Me.CheckLinha.Size = New System.Drawing.Size(52, 17)
        Me.CheckLinha.TabIndex = 19
        Me.CheckLinha.Text = "Linha"
        Me.CheckLinha.UseVisualStyleBackColor = True
        '
        'ComboSetor
        '
        Me.ComboSetor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSetor.Enabled = False
        Me.ComboSetor.FormattingEnabled = True
        Me.ComboSetor.Location = New System.Drawing.Point(210, 34)
        Me.ComboSetor.Name = "ComboSetor"
        Me.ComboSetor.Size = New System.Drawing.Size(189, 21)
        Me.ComboSetor.Sorted = True
        Me.ComboSetor.TabIndex = 17
        '
        'Combolinha
        '
        Me.Combolinha.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combolinha.Enabled = False
        Me.Combolinha.FormattingEnabled = True
        Me.Combolinha.Location = New System.Drawing.Point(6, 34)
        Me.Combolinha.Name = "Combolinha"
        Me.Combolinha.Size = New System.Drawing.Size(196, 21)
        Me.Combolinha.Sorted = True
        Me.Combolinha.TabIndex = 15
        '
        'ComboMarca
        '
        Me.ComboMarca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMarca.Enabled = False
        Me.ComboMarca.FormattingEnabled = True
        Me.ComboMarca.Location = New System.Drawing.Point(405, 34)
        Me.ComboMarca.Name = "ComboMarca"
        Me.ComboMarca.Size = New System.Drawing.Size(195, 21)
        Me.ComboMarca.Sorted = True
        Me.ComboMarca.TabIndex = 13
        '
        'CheckSintético
        '
        Me.CheckSintético.AutoSize = True
        Me.CheckSintético.Location = New System.Drawing.Point(186, 229)
        Me.CheckSintético.Name = "CheckSintético"
        Me.CheckSintético.Size = New System.Drawing.Size(67, 17)
        Me.CheckSintético.TabIndex = 19
        Me.CheckSintético.Text = "Sintético"
        Me.CheckSintético.UseVisualStyleBackColor = True
        Me.CheckSintético.Visible = False
        '
        'txtCodpro
        '
        Me.txtCodpro.Location = New System.Drawing.Point(81, 254)
        Me.txtCodpro.Name = "txtCodpro"
        Me.txtCodpro.Size = New System.Drawing.Size(77, 20)
        Me.txtCodpro.TabIndex = 20
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 261)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Produto:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 287)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "Cliente"
        '
        'txtCodcli
        '
        Me.txtCodcli.Location = New System.Drawing.Point(81, 280)
        Me.txtCodcli.Name = "txtCodcli"
        Me.txtCodcli.Size = New System.Drawing.Size(77, 20)
        Me.txtCodcli.TabIndex = 22
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(570, 251)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(42, 25)
        Me.Button3.TabIndex = 24
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(571, 281)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(41, 22)
        Me.Button4.TabIndex = 25
        Me.Button4.UseVisualStyleBackColor = True
        '
        'txtDescriçãoProduto
        '
        Me.txtDescriçãoProduto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescriçãoProduto.Location = New System.Drawing.Point(164, 254)
        Me.txtDescriçãoProduto.Name = "txtDescriçãoProduto"
        Me.txtDescriçãoProduto.Size = New System.Drawing.Size(403, 20)
        Me.txtDescriçãoProduto.TabIndex = 26
        '
        'txtDescriçãoCliente
        '
        Me.txtDescriçãoCliente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescriçãoCliente.Location = New System.Drawing.Point(164, 280)
        Me.txtDescriçãoCliente.Name = "txtDescriçãoCliente"
        Me.txtDescriçãoCliente.Size = New System.Drawing.Size(403, 20)
        Me.txtDescriçãoCliente.TabIndex = 27
        '
        'Button5
        '
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(178, 376)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 62)
        Me.Button5.TabIndex = 28
        Me.Button5.UseVisualStyleBackColor = True
        '
        'txtNomeFor
        '
        Me.txtNomeFor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNomeFor.Location = New System.Drawing.Point(164, 306)
        Me.txtNomeFor.Name = "txtNomeFor"
        Me.txtNomeFor.Size = New System.Drawing.Size(403, 20)
        Me.txtNomeFor.TabIndex = 32
        '
        'Button6
        '
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(571, 307)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(41, 22)
        Me.Button6.TabIndex = 31
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 313)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Fornecedor"
        '
        'txtCodFor
        '
        Me.txtCodFor.Location = New System.Drawing.Point(81, 306)
        Me.txtCodFor.Name = "txtCodFor"
        Me.txtCodFor.Size = New System.Drawing.Size(77, 20)
        Me.txtCodFor.TabIndex = 29
        '
        'txtPedidoFinal
        '
        Me.txtPedidoFinal.Location = New System.Drawing.Point(545, 24)
        Me.txtPedidoFinal.Name = "txtPedidoFinal"
        Me.txtPedidoFinal.Size = New System.Drawing.Size(77, 20)
        Me.txtPedidoFinal.TabIndex = 34
        '
        'txtPedidoInicial
        '
        Me.txtPedidoInicial.Location = New System.Drawing.Point(462, 24)
        Me.txtPedidoInicial.Name = "txtPedidoInicial"
        Me.txtPedidoInicial.Size = New System.Drawing.Size(77, 20)
        Me.txtPedidoInicial.TabIndex = 33
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(459, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 13)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Pedido inicial"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(545, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 13)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "Pedido Final"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(359, 376)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox1.TabIndex = 37
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'ButtonExcel
        '
        Me.ButtonExcel.Image = CType(resources.GetObject("ButtonExcel.Image"), System.Drawing.Image)
        Me.ButtonExcel.Location = New System.Drawing.Point(96, 376)
        Me.ButtonExcel.Name = "ButtonExcel"
        Me.ButtonExcel.Size = New System.Drawing.Size(75, 62)
        Me.ButtonExcel.TabIndex = 39
        Me.ButtonExcel.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(18, 450)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 13)
        Me.lblStatus.TabIndex = 40
        '
        'CheckCCusto
        '
        Me.CheckCCusto.AutoSize = True
        Me.CheckCCusto.Location = New System.Drawing.Point(81, 329)
        Me.CheckCCusto.Name = "CheckCCusto"
        Me.CheckCCusto.Size = New System.Drawing.Size(102, 17)
        Me.CheckCCusto.TabIndex = 22
        Me.CheckCCusto.Text = "Centro de Custo"
        Me.CheckCCusto.UseVisualStyleBackColor = True
        Me.CheckCCusto.Visible = False
        '
        'ComboCCusto
        '
        Me.ComboCCusto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCCusto.Enabled = False
        Me.ComboCCusto.FormattingEnabled = True
        Me.ComboCCusto.Location = New System.Drawing.Point(81, 349)
        Me.ComboCCusto.Name = "ComboCCusto"
        Me.ComboCCusto.Size = New System.Drawing.Size(172, 21)
        Me.ComboCCusto.Sorted = True
        Me.ComboCCusto.TabIndex = 21
        Me.ComboCCusto.Visible = False
        '
        'CheckDespesa
        '
        Me.CheckDespesa.AutoSize = True
        Me.CheckDespesa.Location = New System.Drawing.Point(443, 329)
        Me.CheckDespesa.Name = "CheckDespesa"
        Me.CheckDespesa.Size = New System.Drawing.Size(68, 17)
        Me.CheckDespesa.TabIndex = 42
        Me.CheckDespesa.Text = "Despesa"
        Me.CheckDespesa.UseVisualStyleBackColor = True
        Me.CheckDespesa.Visible = False
        '
        'ComboDespesa
        '
        Me.ComboDespesa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDespesa.Enabled = False
        Me.ComboDespesa.FormattingEnabled = True
        Me.ComboDespesa.Location = New System.Drawing.Point(443, 349)
        Me.ComboDespesa.Name = "ComboDespesa"
        Me.ComboDespesa.Size = New System.Drawing.Size(179, 21)
        Me.ComboDespesa.Sorted = True
        Me.ComboDespesa.TabIndex = 41
        Me.ComboDespesa.Visible = False
        '
        'CheckDocumentos
        '
        Me.CheckDocumentos.AutoSize = True
        Me.CheckDocumentos.Location = New System.Drawing.Point(259, 329)
        Me.CheckDocumentos.Name = "CheckDocumentos"
        Me.CheckDocumentos.Size = New System.Drawing.Size(81, 17)
        Me.CheckDocumentos.TabIndex = 44
        Me.CheckDocumentos.Text = "Documento"
        Me.CheckDocumentos.UseVisualStyleBackColor = True
        Me.CheckDocumentos.Visible = False
        '
        'ComboDocumento
        '
        Me.ComboDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDocumento.Enabled = False
        Me.ComboDocumento.FormattingEnabled = True
        Me.ComboDocumento.Location = New System.Drawing.Point(259, 349)
        Me.ComboDocumento.Name = "ComboDocumento"
        Me.ComboDocumento.Size = New System.Drawing.Size(177, 21)
        Me.ComboDocumento.Sorted = True
        Me.ComboDocumento.TabIndex = 43
        Me.ComboDocumento.Visible = False
        '
        'LabelTipoRelatório
        '
        Me.LabelTipoRelatório.AutoSize = True
        Me.LabelTipoRelatório.Location = New System.Drawing.Point(417, 213)
        Me.LabelTipoRelatório.Name = "LabelTipoRelatório"
        Me.LabelTipoRelatório.Size = New System.Drawing.Size(88, 13)
        Me.LabelTipoRelatório.TabIndex = 46
        Me.LabelTipoRelatório.Text = "Tipo de Relatório"
        Me.LabelTipoRelatório.Visible = False
        '
        'ComboTipoRelatório
        '
        Me.ComboTipoRelatório.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTipoRelatório.FormattingEnabled = True
        Me.ComboTipoRelatório.Location = New System.Drawing.Point(417, 229)
        Me.ComboTipoRelatório.Name = "ComboTipoRelatório"
        Me.ComboTipoRelatório.Size = New System.Drawing.Size(195, 21)
        Me.ComboTipoRelatório.Sorted = True
        Me.ComboTipoRelatório.TabIndex = 45
        Me.ComboTipoRelatório.Visible = False
        '
        'txtContendoDescrição
        '
        Me.txtContendoDescrição.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtContendoDescrição.Location = New System.Drawing.Point(325, 114)
        Me.txtContendoDescrição.Name = "txtContendoDescrição"
        Me.txtContendoDescrição.Size = New System.Drawing.Size(297, 20)
        Me.txtContendoDescrição.TabIndex = 47
        '
        'LabelContendoDescrição
        '
        Me.LabelContendoDescrição.AutoSize = True
        Me.LabelContendoDescrição.Location = New System.Drawing.Point(325, 98)
        Me.LabelContendoDescrição.Name = "LabelContendoDescrição"
        Me.LabelContendoDescrição.Size = New System.Drawing.Size(120, 13)
        Me.LabelContendoDescrição.TabIndex = 48
        Me.LabelContendoDescrição.Text = "Contendo na descrição:"
        '
        'FrmMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 472)
        Me.ControlBox = False
        Me.Controls.Add(Me.LabelContendoDescrição)
        Me.Controls.Add(Me.txtContendoDescrição)
        Me.Controls.Add(Me.LabelTipoRelatório)
        Me.Controls.Add(Me.ComboTipoRelatório)
        Me.Controls.Add(Me.CheckDocumentos)
        Me.Controls.Add(Me.ComboDocumento)
        Me.Controls.Add(Me.CheckDespesa)
        Me.Controls.Add(Me.ComboDespesa)
        Me.Controls.Add(Me.CheckCCusto)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.ComboCCusto)
        Me.Controls.Add(Me.ButtonExcel)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtPedidoFinal)
        Me.Controls.Add(Me.txtPedidoInicial)
        Me.Controls.Add(Me.txtNomeFor)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtCodFor)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.txtDescriçãoCliente)
        Me.Controls.Add(Me.txtDescriçãoProduto)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtCodcli)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtCodpro)
        Me.Controls.Add(Me.CheckSintético)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboOrdenar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboFiltro1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DataFinal)
        Me.Controls.Add(Me.DataInicial)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboRelatório)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gerador de Relatórios"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboRelatório As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents DataInicial As DateTimePicker
    Friend WithEvents DataFinal As DateTimePicker
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents ComboFiltro1 As ComboBox
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents ComboOrdenar As ComboBox
End Class
