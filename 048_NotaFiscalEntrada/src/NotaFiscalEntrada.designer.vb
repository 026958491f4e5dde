Partial Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NotaFiscalEntrada))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Novo = New System.Windows.Forms.ToolStripButton()
        Me.Itens = New System.Windows.Forms.ToolStripButton()
        Me.Atualizar = New System.Windows.Forms.ToolStripButton()
        Me.Limpar = New System.Windows.Forms.ToolStripButton()
        Me.Estornar = New System.Windows.Forms.ToolStripButton()
        Me.Relatórios = New System.Windows.Forms.ToolStripButton()
        Me.Localizar = New System.Windows.Forms.ToolStripButton()
        Me.Excluir = New System.Windows.Forms.ToolStripButton()
        Me.XML = New System.Windows.Forms.ToolStripButton()
        Me.Excel = New System.Windows.Forms.ToolStripButton()
        Me.Gravar = New System.Windows.Forms.ToolStripButton()
        Me.Desdobrar = New System.Windows.Forms.ToolStripButton()
        Me.Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.ItensEntrada = New System.Windows.Forms.ToolStripButton()
        Me.CriarProdutosXML = New System.Windows.Forms.ToolStripButton()
        Me.CodOrigFor = New System.Windows.Forms.ToolStripButton()
        Me.GerarPedido = New System.Windows.Forms.ToolStripButton()
        Me.VerificarXmlFornecedor = New System.Windows.Forms.ToolStripButton()
        Me.Sair = New System.Windows.Forms.ToolStripButton()
        Me.configurar = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NotaFiscal = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CodFor = New System.Windows.Forms.TextBox()
        Me.NomeFor = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LocalizarFor = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.totais = New System.Windows.Forms.TabPage()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TotalNota = New System.Windows.Forms.TextBox()
        Me.ValorIpi = New System.Windows.Forms.TextBox()
        Me.BaseIpi = New System.Windows.Forms.TextBox()
        Me.Desconto = New System.Windows.Forms.TextBox()
        Me.Seguro = New System.Windows.Forms.TextBox()
        Me.Frete = New System.Windows.Forms.TextBox()
        Me.ValorProdutos = New System.Windows.Forms.TextBox()
        Me.TxtVOutro = New System.Windows.Forms.TextBox()
        Me.ValorIcmsSubst = New System.Windows.Forms.TextBox()
        Me.BaseIcmsSubst = New System.Windows.Forms.TextBox()
        Me.ValorIcms = New System.Windows.Forms.TextBox()
        Me.BaseIcms = New System.Windows.Forms.TextBox()
        Me.Duplicatas = New System.Windows.Forms.TabPage()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.ComboTipoDespesa = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ComboCCusto = New System.Windows.Forms.ComboBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Calcular = New System.Windows.Forms.Button()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Condição = New System.Windows.Forms.ComboBox()
        Me.Emissão = New System.Windows.Forms.DateTimePicker()
        Me.DataEntrada = New System.Windows.Forms.DateTimePicker()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.tipo = New System.Windows.Forms.TextBox()
        Me.CfopDescrição = New System.Windows.Forms.TextBox()
        Me.Cfop = New System.Windows.Forms.ComboBox()
        Me.comboEmpresas = New System.Windows.Forms.ComboBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.txtPedidoCompra = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.totais.SuspendLayout()
        Me.Duplicatas.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "MISC25.ICO")
        Me.ImageList1.Images.SetKeyName(1, "pcicons00143.ico")
        Me.ImageList1.Images.SetKeyName(2, "Nfe.ico")
        Me.ImageList1.Images.SetKeyName(3, "Ajuda.png")
        Me.ImageList1.Images.SetKeyName(4, "Awicons-Vista-Artistic-Search.ico")
        Me.ImageList1.Images.SetKeyName(5, "Confirma (1).png")
        Me.ImageList1.Images.SetKeyName(6, "Excluir (2).png")
        Me.ImageList1.Images.SetKeyName(7, "Impressora (1).png")
        Me.ImageList1.Images.SetKeyName(8, "Fornecedor.ico")
        Me.ImageList1.Images.SetKeyName(9, "Limpar.png")
        Me.ImageList1.Images.SetKeyName(10, "Salvar 1 (2).png")
        Me.ImageList1.Images.SetKeyName(11, "XML (2).png")
        Me.ImageList1.Images.SetKeyName(12, "Novo (1).png")
        Me.ImageList1.Images.SetKeyName(13, "Sair (1).png")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Novo, Me.Itens, Me.Atualizar, Me.Limpar, Me.Estornar, Me.Relatórios, Me.Localizar, Me.Excluir, Me.XML, Me.Excel, Me.Gravar, Me.Desdobrar, Me.Ajuda, Me.ItensEntrada, Me.CriarProdutosXML, Me.CodOrigFor, Me.GerarPedido, Me.VerificarXmlFornecedor, Me.Sair, Me.configurar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(934, 39)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Novo
        '
        Me.Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Novo.Image = CType(resources.GetObject("Novo.Image"), System.Drawing.Image)
        Me.Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Novo.Name = "Novo"
        Me.Novo.Size = New System.Drawing.Size(36, 36)
        Me.Novo.Text = "ToolStripButton1"
        Me.Novo.ToolTipText = "Incluir Nota Fiscal"
        '
        'Itens
        '
        Me.Itens.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Itens.Enabled = False
        Me.Itens.Image = CType(resources.GetObject("Itens.Image"), System.Drawing.Image)
        Me.Itens.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Itens.Name = "Itens"
        Me.Itens.Size = New System.Drawing.Size(36, 36)
        Me.Itens.Text = "ToolStripButton1"
        Me.Itens.ToolTipText = "Incluir Itens"
        '
        'Atualizar
        '
        Me.Atualizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Atualizar.Image = CType(resources.GetObject("Atualizar.Image"), System.Drawing.Image)
        Me.Atualizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Atualizar.Name = "Atualizar"
        Me.Atualizar.Size = New System.Drawing.Size(36, 36)
        Me.Atualizar.Text = "ToolStripButton1"
        Me.Atualizar.ToolTipText = "Processar entrada da Nota Fiscal"
        '
        'Limpar
        '
        Me.Limpar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Limpar.Image = CType(resources.GetObject("Limpar.Image"), System.Drawing.Image)
        Me.Limpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Limpar.Name = "Limpar"
        Me.Limpar.Size = New System.Drawing.Size(36, 36)
        Me.Limpar.Text = "ToolStripButton1"
        Me.Limpar.ToolTipText = "Limpar"
        '
        'Estornar
        '
        Me.Estornar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Estornar.Image = CType(resources.GetObject("Estornar.Image"), System.Drawing.Image)
        Me.Estornar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Estornar.Name = "Estornar"
        Me.Estornar.Size = New System.Drawing.Size(36, 36)
        Me.Estornar.Text = "ToolStripButton1"
        Me.Estornar.ToolTipText = "Estornar Atualização"
        '
        'Relatórios
        '
        Me.Relatórios.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Relatórios.Image = CType(resources.GetObject("Relatórios.Image"), System.Drawing.Image)
        Me.Relatórios.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Relatórios.Name = "Relatórios"
        Me.Relatórios.Size = New System.Drawing.Size(36, 36)
        Me.Relatórios.Tag = "Relatórios"
        Me.Relatórios.Text = "ToolStripButton1"
        Me.Relatórios.ToolTipText = "Relatórios"
        '
        'Localizar
        '
        Me.Localizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Localizar.Image = CType(resources.GetObject("Localizar.Image"), System.Drawing.Image)
        Me.Localizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Localizar.Name = "Localizar"
        Me.Localizar.Size = New System.Drawing.Size(36, 36)
        Me.Localizar.Text = "ToolStripButton1"
        Me.Localizar.ToolTipText = "Localizar Notas Fiscais"
        '
        'Excluir
        '
        Me.Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Excluir.Image = CType(resources.GetObject("Excluir.Image"), System.Drawing.Image)
        Me.Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Excluir.Name = "Excluir"
        Me.Excluir.Size = New System.Drawing.Size(36, 36)
        Me.Excluir.Text = "ToolStripButton1"
        Me.Excluir.ToolTipText = "Excluir Nota de Entrada"
        '
        'XML
        '
        Me.XML.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.XML.Image = CType(resources.GetObject("XML.Image"), System.Drawing.Image)
        Me.XML.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.XML.Name = "XML"
        Me.XML.Size = New System.Drawing.Size(36, 36)
        Me.XML.Text = "ToolStripButton1"
        Me.XML.ToolTipText = "Importar Arquivos XML"
        '
        'Excel
        '
        Me.Excel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Excel.Image = CType(resources.GetObject("Excel.Image"), System.Drawing.Image)
        Me.Excel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Excel.Name = "Excel"
        Me.Excel.Size = New System.Drawing.Size(36, 36)
        Me.Excel.Text = "ToolStripButton1"
        Me.Excel.ToolTipText = "Importar Planilhas Excel"
        '
        'Gravar
        '
        Me.Gravar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Gravar.Image = CType(resources.GetObject("Gravar.Image"), System.Drawing.Image)
        Me.Gravar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Gravar.Name = "Gravar"
        Me.Gravar.Size = New System.Drawing.Size(36, 36)
        Me.Gravar.Text = "ToolStripButton1"
        Me.Gravar.ToolTipText = "Gravar Alterações"
        '
        'Desdobrar
        '
        Me.Desdobrar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Desdobrar.Image = CType(resources.GetObject("Desdobrar.Image"), System.Drawing.Image)
        Me.Desdobrar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Desdobrar.Name = "Desdobrar"
        Me.Desdobrar.Size = New System.Drawing.Size(36, 36)
        Me.Desdobrar.Text = "ToolStripButton1"
        Me.Desdobrar.ToolTipText = "Desdobrar Item"
        '
        'Ajuda
        '
        Me.Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Ajuda.Image = CType(resources.GetObject("Ajuda.Image"), System.Drawing.Image)
        Me.Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Ajuda.Name = "Ajuda"
        Me.Ajuda.Size = New System.Drawing.Size(36, 36)
        Me.Ajuda.Text = "ToolStripButton1"
        Me.Ajuda.ToolTipText = "Manual de Ajuda"
        Me.Ajuda.Visible = False
        '
        'ItensEntrada
        '
        Me.ItensEntrada.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ItensEntrada.Image = CType(resources.GetObject("ItensEntrada.Image"), System.Drawing.Image)
        Me.ItensEntrada.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ItensEntrada.Name = "ItensEntrada"
        Me.ItensEntrada.Size = New System.Drawing.Size(36, 36)
        Me.ItensEntrada.Text = "Itens de entrada"
        Me.ItensEntrada.ToolTipText = "conferir preços tabela x custo"
        '
        'CriarProdutosXML
        '
        Me.CriarProdutosXML.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CriarProdutosXML.Image = CType(resources.GetObject("CriarProdutosXML.Image"), System.Drawing.Image)
        Me.CriarProdutosXML.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CriarProdutosXML.Name = "CriarProdutosXML"
        Me.CriarProdutosXML.Size = New System.Drawing.Size(36, 36)
        Me.CriarProdutosXML.Text = "Criar Produtos"
        Me.CriarProdutosXML.ToolTipText = "Criar novos produtos para este XML"
        '
        'CodOrigFor
        '
        Me.CodOrigFor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CodOrigFor.Image = CType(resources.GetObject("CodOrigFor.Image"), System.Drawing.Image)
        Me.CodOrigFor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CodOrigFor.Name = "CodOrigFor"
        Me.CodOrigFor.Size = New System.Drawing.Size(36, 36)
        Me.CodOrigFor.Text = "Cód Orig Fornecedor"
        '
        'GerarPedido
        '
        Me.GerarPedido.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GerarPedido.Image = CType(resources.GetObject("GerarPedido.Image"), System.Drawing.Image)
        Me.GerarPedido.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GerarPedido.Name = "GerarPedido"
        Me.GerarPedido.Size = New System.Drawing.Size(36, 36)
        Me.GerarPedido.Tag = "GerarPedido"
        Me.GerarPedido.ToolTipText = "Gerar pedido para devolução"
        '
        'VerificarXmlFornecedor
        '
        Me.VerificarXmlFornecedor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.VerificarXmlFornecedor.Image = CType(resources.GetObject("VerificarXmlFornecedor.Image"), System.Drawing.Image)
        Me.VerificarXmlFornecedor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.VerificarXmlFornecedor.Name = "VerificarXmlFornecedor"
        Me.VerificarXmlFornecedor.Size = New System.Drawing.Size(36, 36)
        Me.VerificarXmlFornecedor.Tag = "VerificarXmlFornecedor"
        Me.VerificarXmlFornecedor.ToolTipText = "Notas Fiscais Eletrônicas Destinadas."
        '
        'Sair
        '
        Me.Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Sair.Image = CType(resources.GetObject("Sair.Image"), System.Drawing.Image)
        Me.Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Sair.Name = "Sair"
        Me.Sair.Size = New System.Drawing.Size(36, 36)
        Me.Sair.Text = "ToolStripButton1"
        Me.Sair.ToolTipText = "Encerrar"
        '
        'configurar
        '
        Me.configurar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.configurar.Image = CType(resources.GetObject("configurar.Image"), System.Drawing.Image)
        Me.configurar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.configurar.Name = "configurar"
        Me.configurar.Size = New System.Drawing.Size(36, 36)
        Me.configurar.Text = "Configurar"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(12, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Número da Nota"
        '
        'NotaFiscal
        '
        Me.NotaFiscal.Location = New System.Drawing.Point(12, 55)
        Me.NotaFiscal.Name = "NotaFiscal"
        Me.NotaFiscal.Size = New System.Drawing.Size(100, 20)
        Me.NotaFiscal.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(118, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Código do Fornecedor"
        '
        'CodFor
        '
        Me.CodFor.Location = New System.Drawing.Point(121, 55)
        Me.CodFor.Name = "CodFor"
        Me.CodFor.Size = New System.Drawing.Size(109, 20)
        Me.CodFor.TabIndex = 1
        '
        'NomeFor
        '
        Me.NomeFor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NomeFor.Location = New System.Drawing.Point(236, 55)
        Me.NomeFor.Name = "NomeFor"
        Me.NomeFor.Size = New System.Drawing.Size(460, 20)
        Me.NomeFor.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(233, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Razão Social"
        '
        'LocalizarFor
        '
        Me.LocalizarFor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LocalizarFor.ImageIndex = 4
        Me.LocalizarFor.ImageList = Me.ImageList1
        Me.LocalizarFor.Location = New System.Drawing.Point(702, 53)
        Me.LocalizarFor.Name = "LocalizarFor"
        Me.LocalizarFor.Size = New System.Drawing.Size(52, 22)
        Me.LocalizarFor.TabIndex = 3
        Me.LocalizarFor.Text = " "
        Me.LocalizarFor.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(12, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Data de Emissão"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(118, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Data de Entrada"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(233, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "CFOP"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(339, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Descrição"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 120)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 15
        Me.DataGridView1.Size = New System.Drawing.Size(910, 360)
        Me.DataGridView1.TabIndex = 9
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.totais)
        Me.TabControl1.Controls.Add(Me.Duplicatas)
        Me.TabControl1.Location = New System.Drawing.Point(12, 486)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(910, 121)
        Me.TabControl1.TabIndex = 48
        '
        'totais
        '
        Me.totais.BackColor = System.Drawing.Color.LightGray
        Me.totais.Controls.Add(Me.Label26)
        Me.totais.Controls.Add(Me.Label18)
        Me.totais.Controls.Add(Me.Label17)
        Me.totais.Controls.Add(Me.Label16)
        Me.totais.Controls.Add(Me.Label15)
        Me.totais.Controls.Add(Me.Label14)
        Me.totais.Controls.Add(Me.Label13)
        Me.totais.Controls.Add(Me.Label12)
        Me.totais.Controls.Add(Me.Label11)
        Me.totais.Controls.Add(Me.Label10)
        Me.totais.Controls.Add(Me.Label9)
        Me.totais.Controls.Add(Me.Label8)
        Me.totais.Controls.Add(Me.TotalNota)
        Me.totais.Controls.Add(Me.ValorIpi)
        Me.totais.Controls.Add(Me.BaseIpi)
        Me.totais.Controls.Add(Me.Desconto)
        Me.totais.Controls.Add(Me.Seguro)
        Me.totais.Controls.Add(Me.Frete)
        Me.totais.Controls.Add(Me.ValorProdutos)
        Me.totais.Controls.Add(Me.TxtVOutro)
        Me.totais.Controls.Add(Me.ValorIcmsSubst)
        Me.totais.Controls.Add(Me.BaseIcmsSubst)
        Me.totais.Controls.Add(Me.ValorIcms)
        Me.totais.Controls.Add(Me.BaseIcms)
        Me.totais.Location = New System.Drawing.Point(4, 22)
        Me.totais.Name = "totais"
        Me.totais.Padding = New System.Windows.Forms.Padding(3)
        Me.totais.Size = New System.Drawing.Size(902, 95)
        Me.totais.TabIndex = 1
        Me.totais.Text = "Totais"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(714, 3)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(38, 13)
        Me.Label26.TabIndex = 71
        Me.Label26.Text = "Outros"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(824, 42)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(72, 13)
        Me.Label18.TabIndex = 70
        Me.Label18.Text = "Total da Nota"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(690, 42)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(62, 13)
        Me.Label17.TabIndex = 69
        Me.Label17.Text = "Valor do IPI"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(547, 42)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(62, 13)
        Me.Label16.TabIndex = 68
        Me.Label16.Text = "Base do IPI"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(408, 42)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(58, 13)
        Me.Label15.TabIndex = 67
        Me.Label15.Text = "Descontos"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(264, 42)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 13)
        Me.Label14.TabIndex = 66
        Me.Label14.Text = "Seguros"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(72, 42)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(81, 13)
        Me.Label13.TabIndex = 65
        Me.Label13.Text = "Frete/Encargos"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(800, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 13)
        Me.Label12.TabIndex = 64
        Me.Label12.Text = "Valor dos Produtos"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(541, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 13)
        Me.Label11.TabIndex = 63
        Me.Label11.Text = "Icms Substit."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(377, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(89, 13)
        Me.Label10.TabIndex = 62
        Me.Label10.Text = "Base Icms Subst."
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(238, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 13)
        Me.Label9.TabIndex = 61
        Me.Label9.Text = "Valor do Icms"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(82, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 13)
        Me.Label8.TabIndex = 60
        Me.Label8.Text = "Base do Icms"
        '
        'TotalNota
        '
        Me.TotalNota.Location = New System.Drawing.Point(758, 58)
        Me.TotalNota.Name = "TotalNota"
        Me.TotalNota.Size = New System.Drawing.Size(138, 20)
        Me.TotalNota.TabIndex = 21
        Me.TotalNota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ValorIpi
        '
        Me.ValorIpi.Location = New System.Drawing.Point(615, 58)
        Me.ValorIpi.Name = "ValorIpi"
        Me.ValorIpi.Size = New System.Drawing.Size(137, 20)
        Me.ValorIpi.TabIndex = 20
        Me.ValorIpi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BaseIpi
        '
        Me.BaseIpi.Location = New System.Drawing.Point(471, 58)
        Me.BaseIpi.Name = "BaseIpi"
        Me.BaseIpi.Size = New System.Drawing.Size(138, 20)
        Me.BaseIpi.TabIndex = 19
        Me.BaseIpi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Desconto
        '
        Me.Desconto.Location = New System.Drawing.Point(316, 58)
        Me.Desconto.Name = "Desconto"
        Me.Desconto.Size = New System.Drawing.Size(149, 20)
        Me.Desconto.TabIndex = 18
        Me.Desconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Seguro
        '
        Me.Seguro.Location = New System.Drawing.Point(160, 58)
        Me.Seguro.Name = "Seguro"
        Me.Seguro.Size = New System.Drawing.Size(150, 20)
        Me.Seguro.TabIndex = 17
        Me.Seguro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Frete
        '
        Me.Frete.Location = New System.Drawing.Point(7, 58)
        Me.Frete.Name = "Frete"
        Me.Frete.Size = New System.Drawing.Size(147, 20)
        Me.Frete.TabIndex = 16
        Me.Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ValorProdutos
        '
        Me.ValorProdutos.Location = New System.Drawing.Point(758, 19)
        Me.ValorProdutos.Name = "ValorProdutos"
        Me.ValorProdutos.Size = New System.Drawing.Size(138, 20)
        Me.ValorProdutos.TabIndex = 15
        Me.ValorProdutos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtVOutro
        '
        Me.TxtVOutro.Location = New System.Drawing.Point(614, 19)
        Me.TxtVOutro.Name = "TxtVOutro"
        Me.TxtVOutro.Size = New System.Drawing.Size(138, 20)
        Me.TxtVOutro.TabIndex = 14
        Me.TxtVOutro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ValorIcmsSubst
        '
        Me.ValorIcmsSubst.Location = New System.Drawing.Point(470, 19)
        Me.ValorIcmsSubst.Name = "ValorIcmsSubst"
        Me.ValorIcmsSubst.Size = New System.Drawing.Size(138, 20)
        Me.ValorIcmsSubst.TabIndex = 13
        Me.ValorIcmsSubst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BaseIcmsSubst
        '
        Me.BaseIcmsSubst.Location = New System.Drawing.Point(315, 19)
        Me.BaseIcmsSubst.Name = "BaseIcmsSubst"
        Me.BaseIcmsSubst.Size = New System.Drawing.Size(149, 20)
        Me.BaseIcmsSubst.TabIndex = 12
        Me.BaseIcmsSubst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ValorIcms
        '
        Me.ValorIcms.Location = New System.Drawing.Point(159, 19)
        Me.ValorIcms.Name = "ValorIcms"
        Me.ValorIcms.Size = New System.Drawing.Size(150, 20)
        Me.ValorIcms.TabIndex = 11
        Me.ValorIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BaseIcms
        '
        Me.BaseIcms.Location = New System.Drawing.Point(7, 19)
        Me.BaseIcms.Name = "BaseIcms"
        Me.BaseIcms.Size = New System.Drawing.Size(146, 20)
        Me.BaseIcms.TabIndex = 10
        Me.BaseIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Duplicatas
        '
        Me.Duplicatas.BackColor = System.Drawing.Color.LightGray
        Me.Duplicatas.Controls.Add(Me.Label29)
        Me.Duplicatas.Controls.Add(Me.ComboTipoDespesa)
        Me.Duplicatas.Controls.Add(Me.Label28)
        Me.Duplicatas.Controls.Add(Me.ComboCCusto)
        Me.Duplicatas.Controls.Add(Me.Button3)
        Me.Duplicatas.Controls.Add(Me.Calcular)
        Me.Duplicatas.Controls.Add(Me.DataGridView2)
        Me.Duplicatas.Controls.Add(Me.Label19)
        Me.Duplicatas.Controls.Add(Me.Condição)
        Me.Duplicatas.Location = New System.Drawing.Point(4, 22)
        Me.Duplicatas.Name = "Duplicatas"
        Me.Duplicatas.Size = New System.Drawing.Size(902, 95)
        Me.Duplicatas.TabIndex = 2
        Me.Duplicatas.Text = "Duplicatas"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(629, 46)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(88, 13)
        Me.Label29.TabIndex = 6
        Me.Label29.Text = "Tipo de Despesa"
        '
        'ComboTipoDespesa
        '
        Me.ComboTipoDespesa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTipoDespesa.FormattingEnabled = True
        Me.ComboTipoDespesa.Location = New System.Drawing.Point(632, 62)
        Me.ComboTipoDespesa.Name = "ComboTipoDespesa"
        Me.ComboTipoDespesa.Size = New System.Drawing.Size(213, 21)
        Me.ComboTipoDespesa.Sorted = True
        Me.ComboTipoDespesa.TabIndex = 5
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(629, 3)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(82, 13)
        Me.Label28.TabIndex = 4
        Me.Label28.Text = "Centro de custo"
        '
        'ComboCCusto
        '
        Me.ComboCCusto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCCusto.FormattingEnabled = True
        Me.ComboCCusto.Location = New System.Drawing.Point(632, 19)
        Me.ComboCCusto.Name = "ComboCCusto"
        Me.ComboCCusto.Size = New System.Drawing.Size(213, 21)
        Me.ComboCCusto.Sorted = True
        Me.ComboCCusto.TabIndex = 3
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(126, 53)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(98, 30)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Limpar"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Calcular
        '
        Me.Calcular.Location = New System.Drawing.Point(11, 53)
        Me.Calcular.Name = "Calcular"
        Me.Calcular.Size = New System.Drawing.Size(99, 30)
        Me.Calcular.TabIndex = 1
        Me.Calcular.Text = "ReCalcular"
        Me.Calcular.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Location = New System.Drawing.Point(235, 3)
        Me.DataGridView2.MultiSelect = False
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.Size = New System.Drawing.Size(377, 89)
        Me.DataGridView2.TabIndex = 2
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 3)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(124, 13)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "Condição de Pagamento"
        '
        'Condição
        '
        Me.Condição.FormattingEnabled = True
        Me.Condição.Location = New System.Drawing.Point(11, 19)
        Me.Condição.Name = "Condição"
        Me.Condição.Size = New System.Drawing.Size(213, 21)
        Me.Condição.Sorted = True
        Me.Condição.TabIndex = 0
        '
        'Emissão
        '
        Me.Emissão.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Emissão.Location = New System.Drawing.Point(12, 94)
        Me.Emissão.Name = "Emissão"
        Me.Emissão.Size = New System.Drawing.Size(100, 20)
        Me.Emissão.TabIndex = 4
        '
        'DataEntrada
        '
        Me.DataEntrada.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataEntrada.Location = New System.Drawing.Point(121, 94)
        Me.DataEntrada.Name = "DataEntrada"
        Me.DataEntrada.Size = New System.Drawing.Size(108, 20)
        Me.DataEntrada.TabIndex = 5
        '
        'Label20
        '
        Me.Label20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.Location = New System.Drawing.Point(13, 609)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 13)
        Me.Label20.TabIndex = 51
        Me.Label20.Text = "F2=Novo"
        '
        'Label21
        '
        Me.Label21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Red
        Me.Label21.Location = New System.Drawing.Point(70, 610)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(82, 13)
        Me.Label21.TabIndex = 52
        Me.Label21.Text = "F3=Incluir Itens "
        '
        'Label22
        '
        Me.Label22.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(158, 610)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(74, 13)
        Me.Label22.TabIndex = 53
        Me.Label22.Text = "F10=Atualizar "
        '
        'Label23
        '
        Me.Label23.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.Location = New System.Drawing.Point(867, 610)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(49, 13)
        Me.Label23.TabIndex = 54
        Me.Label23.Text = "F12=Sair"
        '
        'Label24
        '
        Me.Label24.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Red
        Me.Label24.Location = New System.Drawing.Point(261, 610)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(221, 13)
        Me.Label24.TabIndex = 55
        Me.Label24.Text = "Para Alterar,  Clique duas Vezes Sobre o Item"
        '
        'Label25
        '
        Me.Label25.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Red
        Me.Label25.Location = New System.Drawing.Point(535, 610)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(232, 13)
        Me.Label25.TabIndex = 56
        Me.Label25.Text = "Para Excluir Itens, Selecionar e Teclar DELETE"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.ImageIndex = 4
        Me.Button1.ImageList = Me.ImageList1
        Me.Button1.Location = New System.Drawing.Point(870, 91)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(52, 23)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = " "
        Me.Button1.UseVisualStyleBackColor = True
        '
        'tipo
        '
        Me.tipo.Location = New System.Drawing.Point(656, 32)
        Me.tipo.Name = "tipo"
        Me.tipo.Size = New System.Drawing.Size(35, 20)
        Me.tipo.TabIndex = 57
        Me.tipo.Visible = False
        '
        'CfopDescrição
        '
        Me.CfopDescrição.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CfopDescrição.Location = New System.Drawing.Point(342, 93)
        Me.CfopDescrição.Name = "CfopDescrição"
        Me.CfopDescrição.Size = New System.Drawing.Size(519, 20)
        Me.CfopDescrição.TabIndex = 7
        '
        'Cfop
        '
        Me.Cfop.FormattingEnabled = True
        Me.Cfop.Location = New System.Drawing.Point(235, 92)
        Me.Cfop.Name = "Cfop"
        Me.Cfop.Size = New System.Drawing.Size(95, 21)
        Me.Cfop.Sorted = True
        Me.Cfop.TabIndex = 6
        '
        'comboEmpresas
        '
        Me.comboEmpresas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comboEmpresas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboEmpresas.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboEmpresas.FormattingEnabled = True
        Me.comboEmpresas.Location = New System.Drawing.Point(697, 0)
        Me.comboEmpresas.Name = "comboEmpresas"
        Me.comboEmpresas.Size = New System.Drawing.Size(237, 33)
        Me.comboEmpresas.TabIndex = 58
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'txtPedidoCompra
        '
        Me.txtPedidoCompra.Location = New System.Drawing.Point(760, 55)
        Me.txtPedidoCompra.Name = "txtPedidoCompra"
        Me.txtPedidoCompra.Size = New System.Drawing.Size(101, 20)
        Me.txtPedidoCompra.TabIndex = 59
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(760, 39)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(82, 13)
        Me.Label27.TabIndex = 60
        Me.Label27.Text = "Pedido Compra:"
        '
        'NotaFiscalEntrada
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(934, 624)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.txtPedidoCompra)
        Me.Controls.Add(Me.comboEmpresas)
        Me.Controls.Add(Me.Cfop)
        Me.Controls.Add(Me.CfopDescrição)
        Me.Controls.Add(Me.tipo)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.DataEntrada)
        Me.Controls.Add(Me.Emissão)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LocalizarFor)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.NomeFor)
        Me.Controls.Add(Me.CodFor)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NotaFiscal)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "NotaFiscalEntrada"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Entrada de Nota Fiscal"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.totais.ResumeLayout(False)
        Me.totais.PerformLayout()
        Me.Duplicatas.ResumeLayout(False)
        Me.Duplicatas.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
