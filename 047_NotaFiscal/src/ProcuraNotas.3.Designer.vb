Partial Class ProcuraNotas
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProcuraNotas))
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ProcurarPor = New System.Windows.Forms.ComboBox()
        Me.Filtro1 = New System.Windows.Forms.TextBox()
        Me.DataGridViewProcuraProduto = New System.Windows.Forms.DataGridView()
        Me.Abrir = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Envia = New System.Windows.Forms.ToolStripMenuItem()
        Me.PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.XML = New System.Windows.Forms.ToolStripMenuItem()
        Me.TXT = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEnviarEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopiarChave = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbrirCliente = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbrirPedido = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbrirBoletoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaixarXMLSiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopiarXMLDownloadsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CartaDeCorreçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirBoletoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data2 = New System.Windows.Forms.DateTimePicker()
        Me.Data1 = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Validar = New System.Windows.Forms.ToolStrip()
        Me.Enviar = New System.Windows.Forms.ToolStripButton()
        Me.Consultar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtnStatus = New System.Windows.Forms.ToolStripButton()
        Me.BtnBoleto = New System.Windows.Forms.ToolStripButton()
        Me.EtiqEndereço = New System.Windows.Forms.ToolStripButton()
        Me.GNRE = New System.Windows.Forms.ToolStripButton()
        Me.ConferirXML = New System.Windows.Forms.ToolStripButton()
        Me.RecriarTXT = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.Filtrar = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.NotaInicial = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.NotaFinal = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btLimpar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btProcurar = New System.Windows.Forms.ToolStripButton()
        Me.RelatórioPDF = New System.Windows.Forms.ToolStripButton()
        Me.RelatórioNfeExcel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.AbrirEventos = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditarEvento = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncluirEvento = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcluirEventoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Obs = New System.Windows.Forms.TextBox()
        Me.Justificativas = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.BtnInutilizar = New System.Windows.Forms.Button()
        Me.BtnCorrigir = New System.Windows.Forms.Button()
        Me.BtnCancelar = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Transmitir = New System.Windows.Forms.Button()
        Me.Assinar = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ComboModeloNFe = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ChkInutilizar = New System.Windows.Forms.CheckBox()
        Me.TxtNumNota2 = New System.Windows.Forms.TextBox()
        Me.TxtNumNota1 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtcaracteres = New System.Windows.Forms.Label()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ComboCertificados = New System.Windows.Forms.ComboBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.DataGridViewProcuraProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Abrir.SuspendLayout()
        Me.Validar.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AbrirEventos.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(346, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Filtrar"
        Me.Label5.Visible = False
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(12, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Procurar Por:"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Procurar.ico")
        Me.ImageList1.Images.SetKeyName(1, "limpar.ico")
        Me.ImageList1.Images.SetKeyName(2, "Localizar.ico")
        '
        'ProcurarPor
        '
        Me.ProcurarPor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProcurarPor.DropDownWidth = 160
        Me.ProcurarPor.Location = New System.Drawing.Point(15, 60)
        Me.ProcurarPor.Name = "ProcurarPor"
        Me.ProcurarPor.Size = New System.Drawing.Size(173, 21)
        Me.ProcurarPor.Sorted = True
        Me.ProcurarPor.TabIndex = 1
        '
        'Filtro1
        '
        Me.Filtro1.Location = New System.Drawing.Point(194, 62)
        Me.Filtro1.Name = "Filtro1"
        Me.Filtro1.Size = New System.Drawing.Size(231, 20)
        Me.Filtro1.TabIndex = 0
        Me.Filtro1.Visible = False
        '
        'DataGridViewProcuraProduto
        '
        Me.DataGridViewProcuraProduto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridViewProcuraProduto.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewProcuraProduto.ContextMenuStrip = Me.Abrir
        Me.DataGridViewProcuraProduto.Location = New System.Drawing.Point(12, 88)
        Me.DataGridViewProcuraProduto.Name = "DataGridViewProcuraProduto"
        Me.DataGridViewProcuraProduto.ReadOnly = True
        Me.DataGridViewProcuraProduto.RowHeadersVisible = False
        Me.DataGridViewProcuraProduto.RowTemplate.Height = 30
        Me.DataGridViewProcuraProduto.Size = New System.Drawing.Size(1162, 364)
        Me.DataGridViewProcuraProduto.TabIndex = 9
        '
        'Abrir
        '
        Me.Abrir.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Envia, Me.PDF, Me.XML, Me.TXT, Me.MenuEnviarEmail, Me.CopiarChave, Me.AbrirCliente, Me.AbrirPedido, Me.AbrirBoletoToolStripMenuItem, Me.BaixarXMLSiteToolStripMenuItem, Me.CopiarXMLDownloadsToolStripMenuItem, Me.CancelarToolStripMenuItem, Me.CartaDeCorreçãoToolStripMenuItem, Me.ImprimirBoletoToolStripMenuItem})
        Me.Abrir.Name = "Abrir"
        Me.Abrir.Size = New System.Drawing.Size(199, 312)
        '
        'Envia
        '
        Me.Envia.Image = CType(resources.GetObject("Envia.Image"), System.Drawing.Image)
        Me.Envia.Name = "Envia"
        Me.Envia.Size = New System.Drawing.Size(198, 22)
        Me.Envia.Text = "Enviar NF-e"
        '
        'PDF
        '
        Me.PDF.Image = CType(resources.GetObject("PDF.Image"), System.Drawing.Image)
        Me.PDF.Name = "PDF"
        Me.PDF.Size = New System.Drawing.Size(198, 22)
        Me.PDF.Text = "PDF"
        '
        'XML
        '
        Me.XML.Image = CType(resources.GetObject("XML.Image"), System.Drawing.Image)
        Me.XML.Name = "XML"
        Me.XML.Size = New System.Drawing.Size(198, 22)
        Me.XML.Text = "XML"
        '
        'TXT
        '
        Me.TXT.Image = CType(resources.GetObject("TXT.Image"), System.Drawing.Image)
        Me.TXT.Name = "TXT"
        Me.TXT.Size = New System.Drawing.Size(198, 22)
        Me.TXT.Text = "TXT"
        '
        'MenuEnviarEmail
        '
        Me.MenuEnviarEmail.Image = CType(resources.GetObject("MenuEnviarEmail.Image"), System.Drawing.Image)
        Me.MenuEnviarEmail.Name = "MenuEnviarEmail"
        Me.MenuEnviarEmail.Size = New System.Drawing.Size(198, 22)
        Me.MenuEnviarEmail.Text = "Enviar e-mail"
        '
        'CopiarChave
        '
        Me.CopiarChave.Image = CType(resources.GetObject("CopiarChave.Image"), System.Drawing.Image)
        Me.CopiarChave.Name = "CopiarChave"
        Me.CopiarChave.Size = New System.Drawing.Size(198, 22)
        Me.CopiarChave.Text = "Copiar Chave"
        '
        'AbrirCliente
        '
        Me.AbrirCliente.Image = CType(resources.GetObject("AbrirCliente.Image"), System.Drawing.Image)
        Me.AbrirCliente.Name = "AbrirCliente"
        Me.AbrirCliente.Size = New System.Drawing.Size(198, 22)
        Me.AbrirCliente.Text = "Abrir Cliente"
        '
        'AbrirPedido
        '
        Me.AbrirPedido.Image = CType(resources.GetObject("AbrirPedido.Image"), System.Drawing.Image)
        Me.AbrirPedido.Name = "AbrirPedido"
        Me.AbrirPedido.Size = New System.Drawing.Size(198, 22)
        Me.AbrirPedido.Text = "Abrir Pedido"
        '
        'AbrirBoletoToolStripMenuItem
        '
        Me.AbrirBoletoToolStripMenuItem.Image = CType(resources.GetObject("AbrirBoletoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AbrirBoletoToolStripMenuItem.Name = "AbrirBoletoToolStripMenuItem"
        Me.AbrirBoletoToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.AbrirBoletoToolStripMenuItem.Text = "Abrir Boleto"
        '
        'BaixarXMLSiteToolStripMenuItem
        '
        Me.BaixarXMLSiteToolStripMenuItem.Image = CType(resources.GetObject("BaixarXMLSiteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.BaixarXMLSiteToolStripMenuItem.Name = "BaixarXMLSiteToolStripMenuItem"
        Me.BaixarXMLSiteToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.BaixarXMLSiteToolStripMenuItem.Text = "Baixar XML Site"
        '
        'CopiarXMLDownloadsToolStripMenuItem
        '
        Me.CopiarXMLDownloadsToolStripMenuItem.Image = CType(resources.GetObject("CopiarXMLDownloadsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopiarXMLDownloadsToolStripMenuItem.Name = "CopiarXMLDownloadsToolStripMenuItem"
        Me.CopiarXMLDownloadsToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.CopiarXMLDownloadsToolStripMenuItem.Text = "Copiar XML Downloads"
        '
        'CancelarToolStripMenuItem
        '
        Me.CancelarToolStripMenuItem.Image = CType(resources.GetObject("CancelarToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CancelarToolStripMenuItem.Name = "CancelarToolStripMenuItem"
        Me.CancelarToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.CancelarToolStripMenuItem.Text = "Cancelar"
        '
        'CartaDeCorreçãoToolStripMenuItem
        '
        Me.CartaDeCorreçãoToolStripMenuItem.Image = CType(resources.GetObject("CartaDeCorreçãoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CartaDeCorreçãoToolStripMenuItem.Name = "CartaDeCorreçãoToolStripMenuItem"
        Me.CartaDeCorreçãoToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.CartaDeCorreçãoToolStripMenuItem.Text = "Carta de Correção"
        '
        'ImprimirBoletoToolStripMenuItem
        '
        Me.ImprimirBoletoToolStripMenuItem.Name = "ImprimirBoletoToolStripMenuItem"
        Me.ImprimirBoletoToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ImprimirBoletoToolStripMenuItem.Text = "Imprimir boleto"
        '
        'Data2
        '
        Me.Data2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Data2.Location = New System.Drawing.Point(313, 61)
        Me.Data2.Name = "Data2"
        Me.Data2.Size = New System.Drawing.Size(113, 20)
        Me.Data2.TabIndex = 13
        '
        'Data1
        '
        Me.Data1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Data1.Location = New System.Drawing.Point(194, 61)
        Me.Data1.Name = "Data1"
        Me.Data1.Size = New System.Drawing.Size(113, 20)
        Me.Data1.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(464, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 23)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "a"
        Me.Label1.Visible = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(660, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Filtrar:"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(939, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 15)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Exibir"
        Me.Label4.Visible = False
        '
        'Validar
        '
        Me.Validar.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.Validar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Enviar, Me.Consultar, Me.ToolStripSeparator4, Me.BtnStatus, Me.BtnBoleto, Me.EtiqEndereço, Me.GNRE, Me.ConferirXML, Me.RecriarTXT, Me.ToolStripSeparator5, Me.Filtrar, Me.ToolStripSeparator2, Me.ToolStripLabel2, Me.NotaInicial, Me.ToolStripLabel1, Me.NotaFinal, Me.ToolStripSeparator1, Me.btLimpar, Me.ToolStripSeparator3, Me.btProcurar, Me.RelatórioPDF, Me.RelatórioNfeExcel, Me.ToolStripButton12})
        Me.Validar.Location = New System.Drawing.Point(0, 0)
        Me.Validar.Name = "Validar"
        Me.Validar.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.Validar.Size = New System.Drawing.Size(1255, 54)
        Me.Validar.TabIndex = 21
        Me.Validar.Text = "ToolStrip1"
        '
        'Enviar
        '
        Me.Enviar.Image = CType(resources.GetObject("Enviar.Image"), System.Drawing.Image)
        Me.Enviar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Enviar.Name = "Enviar"
        Me.Enviar.Size = New System.Drawing.Size(43, 51)
        Me.Enviar.Tag = "Validar e Enviar"
        Me.Enviar.Text = "Enviar"
        Me.Enviar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Enviar.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        Me.Enviar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Consultar
        '
        Me.Consultar.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Consultar.Image = CType(resources.GetObject("Consultar.Image"), System.Drawing.Image)
        Me.Consultar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Consultar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Consultar.Name = "Consultar"
        Me.Consultar.Size = New System.Drawing.Size(61, 51)
        Me.Consultar.Text = "Consultar"
        Me.Consultar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Consultar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 54)
        '
        'BtnStatus
        '
        Me.BtnStatus.Image = CType(resources.GetObject("BtnStatus.Image"), System.Drawing.Image)
        Me.BtnStatus.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnStatus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnStatus.Name = "BtnStatus"
        Me.BtnStatus.Size = New System.Drawing.Size(73, 51)
        Me.BtnStatus.Text = "Status Sefaz"
        Me.BtnStatus.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BtnBoleto
        '
        Me.BtnBoleto.Image = CType(resources.GetObject("BtnBoleto.Image"), System.Drawing.Image)
        Me.BtnBoleto.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnBoleto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnBoleto.Name = "BtnBoleto"
        Me.BtnBoleto.Size = New System.Drawing.Size(45, 51)
        Me.BtnBoleto.Tag = "Boleto"
        Me.BtnBoleto.Text = "Boleto"
        Me.BtnBoleto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BtnBoleto.ToolTipText = "Gerar Boleto"
        '
        'EtiqEndereço
        '
        Me.EtiqEndereço.Image = CType(resources.GetObject("EtiqEndereço.Image"), System.Drawing.Image)
        Me.EtiqEndereço.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.EtiqEndereço.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EtiqEndereço.Name = "EtiqEndereço"
        Me.EtiqEndereço.Size = New System.Drawing.Size(54, 51)
        Me.EtiqEndereço.Text = "Etiqueta"
        Me.EtiqEndereço.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.EtiqEndereço.ToolTipText = "Etiqueta Endereço do Cliente"
        '
        'GNRE
        '
        Me.GNRE.Image = CType(resources.GetObject("GNRE.Image"), System.Drawing.Image)
        Me.GNRE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GNRE.Name = "GNRE"
        Me.GNRE.Size = New System.Drawing.Size(44, 51)
        Me.GNRE.Text = "GNRE "
        Me.GNRE.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ConferirXML
        '
        Me.ConferirXML.Image = CType(resources.GetObject("ConferirXML.Image"), System.Drawing.Image)
        Me.ConferirXML.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ConferirXML.Name = "ConferirXML"
        Me.ConferirXML.Size = New System.Drawing.Size(54, 51)
        Me.ConferirXML.Tag = "Conferir"
        Me.ConferirXML.Text = "Conferir"
        Me.ConferirXML.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ConferirXML.ToolTipText = "Conferir XML's"
        '
        'RecriarTXT
        '
        Me.RecriarTXT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RecriarTXT.Image = CType(resources.GetObject("RecriarTXT.Image"), System.Drawing.Image)
        Me.RecriarTXT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RecriarTXT.Name = "RecriarTXT"
        Me.RecriarTXT.Size = New System.Drawing.Size(36, 51)
        Me.RecriarTXT.Text = "RecriarTxt"
        Me.RecriarTXT.ToolTipText = "Recriar arqivo Txt"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 54)
        '
        'Filtrar
        '
        Me.Filtrar.Items.AddRange(New Object() {" "})
        Me.Filtrar.Name = "Filtrar"
        Me.Filtrar.Size = New System.Drawing.Size(121, 54)
        Me.Filtrar.Sorted = True
        Me.Filtrar.Tag = "Status"
        Me.Filtrar.Text = "Filtrar"
        Me.Filtrar.ToolTipText = "Situação da NF-e"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 54)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(67, 51)
        Me.ToolStripLabel2.Text = "Nota Inicial"
        '
        'NotaInicial
        '
        Me.NotaInicial.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.NotaInicial.Name = "NotaInicial"
        Me.NotaInicial.Size = New System.Drawing.Size(100, 54)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(61, 51)
        Me.ToolStripLabel1.Text = "Nota Final"
        '
        'NotaFinal
        '
        Me.NotaFinal.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.NotaFinal.Name = "NotaFinal"
        Me.NotaFinal.Size = New System.Drawing.Size(100, 54)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 54)
        '
        'btLimpar
        '
        Me.btLimpar.Image = CType(resources.GetObject("btLimpar.Image"), System.Drawing.Image)
        Me.btLimpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btLimpar.Name = "btLimpar"
        Me.btLimpar.Size = New System.Drawing.Size(48, 51)
        Me.btLimpar.Text = "Limpar"
        Me.btLimpar.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btLimpar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 54)
        '
        'btProcurar
        '
        Me.btProcurar.Image = CType(resources.GetObject("btProcurar.Image"), System.Drawing.Image)
        Me.btProcurar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btProcurar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btProcurar.Name = "btProcurar"
        Me.btProcurar.Size = New System.Drawing.Size(41, 51)
        Me.btProcurar.Tag = ""
        Me.btProcurar.Text = "Filtrar"
        Me.btProcurar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btProcurar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'RelatórioPDF
        '
        Me.RelatórioPDF.Image = CType(resources.GetObject("RelatórioPDF.Image"), System.Drawing.Image)
        Me.RelatórioPDF.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RelatórioPDF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RelatórioPDF.Name = "RelatórioPDF"
        Me.RelatórioPDF.Size = New System.Drawing.Size(59, 51)
        Me.RelatórioPDF.Tag = "RelatórioPDF"
        Me.RelatórioPDF.Text = "Lista PDF"
        Me.RelatórioPDF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.RelatórioPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RelatórioPDF.ToolTipText = "Relatório de notas em PDF"
        '
        'RelatórioNfeExcel
        '
        Me.RelatórioNfeExcel.Image = CType(resources.GetObject("RelatórioNfeExcel.Image"), System.Drawing.Image)
        Me.RelatórioNfeExcel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RelatórioNfeExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RelatórioNfeExcel.Name = "RelatórioNfeExcel"
        Me.RelatórioNfeExcel.Size = New System.Drawing.Size(65, 51)
        Me.RelatórioNfeExcel.Text = "Lista Excel"
        Me.RelatórioNfeExcel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.RelatórioNfeExcel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RelatórioNfeExcel.ToolTipText = "Relatório de notas em Excel"
        '
        'ToolStripButton12
        '
        Me.ToolStripButton12.Image = CType(resources.GetObject("ToolStripButton12.Image"), System.Drawing.Image)
        Me.ToolStripButton12.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolStripButton12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton12.Name = "ToolStripButton12"
        Me.ToolStripButton12.Size = New System.Drawing.Size(54, 51)
        Me.ToolStripButton12.Text = "Encerrar"
        Me.ToolStripButton12.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ContextMenuStrip = Me.AbrirEventos
        Me.DataGridView1.Location = New System.Drawing.Point(12, 458)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 30
        Me.DataGridView1.Size = New System.Drawing.Size(1162, 80)
        Me.DataGridView1.TabIndex = 22
        '
        'AbrirEventos
        '
        Me.AbrirEventos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditarEvento, Me.IncluirEvento, Me.ExcluirEventoToolStripMenuItem})
        Me.AbrirEventos.Name = "AbrirEventos"
        Me.AbrirEventos.Size = New System.Drawing.Size(149, 70)
        '
        'EditarEvento
        '
        Me.EditarEvento.Name = "EditarEvento"
        Me.EditarEvento.Size = New System.Drawing.Size(148, 22)
        Me.EditarEvento.Text = "Editar Evento"
        '
        'IncluirEvento
        '
        Me.IncluirEvento.Name = "IncluirEvento"
        Me.IncluirEvento.Size = New System.Drawing.Size(148, 22)
        Me.IncluirEvento.Text = "Incluir Evento"
        '
        'ExcluirEventoToolStripMenuItem
        '
        Me.ExcluirEventoToolStripMenuItem.Name = "ExcluirEventoToolStripMenuItem"
        Me.ExcluirEventoToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.ExcluirEventoToolStripMenuItem.Text = "Excluir Evento"
        '
        'Obs
        '
        Me.Obs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Obs.Location = New System.Drawing.Point(12, 620)
        Me.Obs.Multiline = True
        Me.Obs.Name = "Obs"
        Me.Obs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Obs.Size = New System.Drawing.Size(676, 84)
        Me.Obs.TabIndex = 23
        '
        'Justificativas
        '
        Me.Justificativas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Justificativas.Location = New System.Drawing.Point(694, 620)
        Me.Justificativas.Multiline = True
        Me.Justificativas.Name = "Justificativas"
        Me.Justificativas.Size = New System.Drawing.Size(487, 84)
        Me.Justificativas.TabIndex = 24
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 604)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Ocorrências"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(691, 602)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 13)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Justificativa"
        '
        'Button9
        '
        Me.Button9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button9.BackColor = System.Drawing.Color.Transparent
        Me.Button9.Enabled = False
        Me.Button9.FlatAppearance.BorderSize = 0
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.Location = New System.Drawing.Point(1180, 415)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(75, 59)
        Me.Button9.TabIndex = 51
        Me.Button9.Text = "Simplificado"
        Me.Button9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Button9, "Imprimir Danfe")
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button8.BackColor = System.Drawing.Color.Transparent
        Me.Button8.Enabled = False
        Me.Button8.FlatAppearance.BorderSize = 0
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.Image = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button8.Location = New System.Drawing.Point(1180, 331)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(63, 78)
        Me.Button8.TabIndex = 47
        Me.Button8.Text = "Imprimir Danfe"
        Me.Button8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Button8, "Imprimir Danfe")
        Me.Button8.UseVisualStyleBackColor = False
        '
        'BtnInutilizar
        '
        Me.BtnInutilizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnInutilizar.Enabled = False
        Me.BtnInutilizar.FlatAppearance.BorderSize = 0
        Me.BtnInutilizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnInutilizar.Image = CType(resources.GetObject("BtnInutilizar.Image"), System.Drawing.Image)
        Me.BtnInutilizar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnInutilizar.Location = New System.Drawing.Point(1084, 559)
        Me.BtnInutilizar.Name = "BtnInutilizar"
        Me.BtnInutilizar.Size = New System.Drawing.Size(90, 40)
        Me.BtnInutilizar.TabIndex = 42
        Me.BtnInutilizar.Text = "Inutilizar"
        Me.BtnInutilizar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.BtnInutilizar, "Inutilizar Numeração")
        Me.BtnInutilizar.UseVisualStyleBackColor = True
        '
        'BtnCorrigir
        '
        Me.BtnCorrigir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCorrigir.FlatAppearance.BorderSize = 0
        Me.BtnCorrigir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCorrigir.Image = CType(resources.GetObject("BtnCorrigir.Image"), System.Drawing.Image)
        Me.BtnCorrigir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCorrigir.Location = New System.Drawing.Point(968, 559)
        Me.BtnCorrigir.Name = "BtnCorrigir"
        Me.BtnCorrigir.Size = New System.Drawing.Size(89, 40)
        Me.BtnCorrigir.TabIndex = 41
        Me.BtnCorrigir.Text = "Correção"
        Me.BtnCorrigir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.BtnCorrigir, "Carta de Correção")
        Me.BtnCorrigir.UseVisualStyleBackColor = True
        '
        'BtnCancelar
        '
        Me.BtnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancelar.FlatAppearance.BorderSize = 0
        Me.BtnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancelar.Image = CType(resources.GetObject("BtnCancelar.Image"), System.Drawing.Image)
        Me.BtnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCancelar.Location = New System.Drawing.Point(873, 559)
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.Size = New System.Drawing.Size(89, 40)
        Me.BtnCancelar.TabIndex = 40
        Me.BtnCancelar.Text = "Cancelar"
        Me.BtnCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.BtnCancelar, "Cancelar NF-e")
        Me.BtnCancelar.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button7.BackColor = System.Drawing.Color.Transparent
        Me.Button7.Enabled = False
        Me.Button7.FlatAppearance.BorderSize = 0
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button7.Location = New System.Drawing.Point(1180, 262)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(63, 63)
        Me.Button7.TabIndex = 39
        Me.Button7.Text = "e-mail"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Button7, "Enviar XML/Danfe por e-mail")
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button6.BackColor = System.Drawing.Color.Transparent
        Me.Button6.Enabled = False
        Me.Button6.FlatAppearance.BorderSize = 0
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button6.Location = New System.Drawing.Point(1180, 208)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(63, 53)
        Me.Button6.TabIndex = 38
        Me.Button6.Text = "PDF"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Button6, "Visualizar Danfe")
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5.BackColor = System.Drawing.Color.Transparent
        Me.Button5.Enabled = False
        Me.Button5.FlatAppearance.BorderSize = 0
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button5.Location = New System.Drawing.Point(1180, 146)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(63, 56)
        Me.Button5.TabIndex = 37
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Button5, "Abrir arquivo XML")
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.BackColor = System.Drawing.Color.Transparent
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button4.Location = New System.Drawing.Point(1180, 88)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(63, 54)
        Me.Button4.TabIndex = 36
        Me.Button4.Text = "TXT"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Button4, "Abrir Arquivo TXT")
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Enabled = False
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button3.Location = New System.Drawing.Point(1180, 459)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(63, 79)
        Me.Button3.TabIndex = 33
        Me.Button3.Text = "Visualizar Evento"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Button3, "Danfe do Evento")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button2.Location = New System.Drawing.Point(1187, 618)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(55, 49)
        Me.Button2.TabIndex = 32
        Me.Button2.Text = "Limpar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.Button2, "Limpar Justificativas")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Transmitir
        '
        Me.Transmitir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Transmitir.FlatAppearance.BorderSize = 0
        Me.Transmitir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Transmitir.Image = CType(resources.GetObject("Transmitir.Image"), System.Drawing.Image)
        Me.Transmitir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Transmitir.Location = New System.Drawing.Point(181, 566)
        Me.Transmitir.Name = "Transmitir"
        Me.Transmitir.Size = New System.Drawing.Size(89, 40)
        Me.Transmitir.TabIndex = 29
        Me.Transmitir.Text = "Transmitir"
        Me.Transmitir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Transmitir, "Enviar NF-e")
        Me.Transmitir.UseVisualStyleBackColor = True
        '
        'Assinar
        '
        Me.Assinar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Assinar.FlatAppearance.BorderSize = 0
        Me.Assinar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Assinar.Image = CType(resources.GetObject("Assinar.Image"), System.Drawing.Image)
        Me.Assinar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Assinar.Location = New System.Drawing.Point(12, 566)
        Me.Assinar.Name = "Assinar"
        Me.Assinar.Size = New System.Drawing.Size(79, 40)
        Me.Assinar.TabIndex = 28
        Me.Assinar.Text = "Assinar"
        Me.Assinar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Assinar, "Assinar NF-e")
        Me.Assinar.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.Enabled = False
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button1.Location = New System.Drawing.Point(97, 566)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(78, 40)
        Me.Button1.TabIndex = 27
        Me.Button1.Text = "Validar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Button1, "Validar NF-e")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 541)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(845, 13)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "F2 Consulta Cliente    F4 Limpa dados NFe  -  F5 Abrir pasta XMLs -  F6 - Abrir p" & _
    "asta PDFs -   F8-Pagto    F9 - GNRE  -  F10 - Salvar XML/PDF no Desktop  F12 - Reinici" & _
    "ar Monitor"
        '
        'ComboModeloNFe
        '
        Me.ComboModeloNFe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboModeloNFe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboModeloNFe.FormattingEnabled = True
        Me.ComboModeloNFe.Items.AddRange(New Object() {"55 - NF-e", "65 - NFC-e", "20 - Série 2"})
        Me.ComboModeloNFe.Location = New System.Drawing.Point(1043, 60)
        Me.ComboModeloNFe.Name = "ComboModeloNFe"
        Me.ComboModeloNFe.Size = New System.Drawing.Size(131, 21)
        Me.ComboModeloNFe.TabIndex = 34
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(998, 68)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(45, 13)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "Modelo:"
        '
        'ChkInutilizar
        '
        Me.ChkInutilizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkInutilizar.AutoSize = True
        Me.ChkInutilizar.Location = New System.Drawing.Point(1063, 573)
        Me.ChkInutilizar.Name = "ChkInutilizar"
        Me.ChkInutilizar.Size = New System.Drawing.Size(15, 14)
        Me.ChkInutilizar.TabIndex = 43
        Me.ChkInutilizar.UseVisualStyleBackColor = True
        '
        'TxtNumNota2
        '
        Me.TxtNumNota2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtNumNota2.Location = New System.Drawing.Point(1112, 599)
        Me.TxtNumNota2.Name = "TxtNumNota2"
        Me.TxtNumNota2.Size = New System.Drawing.Size(69, 20)
        Me.TxtNumNota2.TabIndex = 44
        '
        'TxtNumNota1
        '
        Me.TxtNumNota1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtNumNota1.Location = New System.Drawing.Point(1042, 599)
        Me.TxtNumNota1.Name = "TxtNumNota1"
        Me.TxtNumNota1.Size = New System.Drawing.Size(69, 20)
        Me.TxtNumNota1.TabIndex = 45
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(998, 604)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 46
        Me.Label10.Text = "Faixa :"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(490, 63)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(0, 13)
        Me.Label11.TabIndex = 48
        '
        'txtcaracteres
        '
        Me.txtcaracteres.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtcaracteres.AutoSize = True
        Me.txtcaracteres.ForeColor = System.Drawing.Color.Red
        Me.txtcaracteres.Location = New System.Drawing.Point(764, 602)
        Me.txtcaracteres.Name = "txtcaracteres"
        Me.txtcaracteres.Size = New System.Drawing.Size(124, 13)
        Me.txtcaracteres.TabIndex = 49
        Me.txtcaracteres.Text = "500 caracteres restantes"
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(798, 71)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(57, 13)
        Me.Label12.TabIndex = 53
        Me.Label12.Text = "Certificado"
        '
        'ComboCertificados
        '
        Me.ComboCertificados.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboCertificados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCertificados.FormattingEnabled = True
        Me.ComboCertificados.Location = New System.Drawing.Point(861, 63)
        Me.ComboCertificados.Name = "ComboCertificados"
        Me.ComboCertificados.Size = New System.Drawing.Size(131, 21)
        Me.ComboCertificados.TabIndex = 52
        Me.ComboCertificados.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(1155, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox1.TabIndex = 50
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'ProcuraNotas
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1255, 705)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.ComboCertificados)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.txtcaracteres)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtNumNota1)
        Me.Controls.Add(Me.TxtNumNota2)
        Me.Controls.Add(Me.ChkInutilizar)
        Me.Controls.Add(Me.BtnInutilizar)
        Me.Controls.Add(Me.BtnCorrigir)
        Me.Controls.Add(Me.BtnCancelar)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ComboModeloNFe)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Transmitir)
        Me.Controls.Add(Me.Assinar)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Justificativas)
        Me.Controls.Add(Me.Obs)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Validar)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Data1)
        Me.Controls.Add(Me.Data2)
        Me.Controls.Add(Me.DataGridViewProcuraProduto)
        Me.Controls.Add(Me.Filtro1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ProcurarPor)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "ProcuraNotas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Procura"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridViewProcuraProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Abrir.ResumeLayout(False)
        Me.Validar.ResumeLayout(False)
        Me.Validar.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AbrirEventos.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
