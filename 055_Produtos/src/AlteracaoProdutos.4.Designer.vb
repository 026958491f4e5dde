Partial Public Class AlteracaoProdutos
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AlteracaoProdutos))
        Me.btProcessar = New System.Windows.Forms.Button()
        Me.txtMarca = New System.Windows.Forms.ComboBox()
        Me.btSair = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CheckPorCódigo = New System.Windows.Forms.RadioButton()
        Me.txtReferencia2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CheckPorReferencia = New System.Windows.Forms.RadioButton()
        Me.txtCodigo2 = New System.Windows.Forms.TextBox()
        Me.txtReferencia1 = New System.Windows.Forms.TextBox()
        Me.txtCodigo1 = New System.Windows.Forms.TextBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLinha = New System.Windows.Forms.ComboBox()
        Me.txtSetor = New System.Windows.Forms.ComboBox()
        Me.btLimpar = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ComboSinal = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtFiltroNãoDescrição = New System.Windows.Forms.TextBox()
        Me.TxtCampo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ComboCampos = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtFiltroDescrição = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtMargemPromoção = New System.Windows.Forms.TextBox()
        Me.txtMargemTabela = New System.Windows.Forms.TextBox()
        Me.txtMargemAvista = New System.Windows.Forms.TextBox()
        Me.CheckMargemPromoção = New System.Windows.Forms.CheckBox()
        Me.CheckMargemTabela = New System.Windows.Forms.CheckBox()
        Me.CheckMargemAvista = New System.Windows.Forms.CheckBox()
        Me.txtCSTIPI = New System.Windows.Forms.TextBox()
        Me.CheckCSTIPI = New System.Windows.Forms.CheckBox()
        Me.txtCSTCOFINS = New System.Windows.Forms.TextBox()
        Me.CheckCSTCOFINS = New System.Windows.Forms.CheckBox()
        Me.txtCSTPIS = New System.Windows.Forms.TextBox()
        Me.CheckCSTPIS = New System.Windows.Forms.CheckBox()
        Me.CheckLocal = New System.Windows.Forms.CheckBox()
        Me.ComboLocal = New System.Windows.Forms.ComboBox()
        Me.ComboSetor = New System.Windows.Forms.ComboBox()
        Me.CheckLinha = New System.Windows.Forms.CheckBox()
        Me.CheckMarca = New System.Windows.Forms.CheckBox()
        Me.CheckSetor = New System.Windows.Forms.CheckBox()
        Me.ComboLinha = New System.Windows.Forms.ComboBox()
        Me.ComboMarca = New System.Windows.Forms.ComboBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.txtPrecoSite = New System.Windows.Forms.TextBox()
        Me.CheckPrecoSite = New System.Windows.Forms.CheckBox()
        Me.CheckZerarEstoque = New System.Windows.Forms.CheckBox()
        Me.CheckGerarCodBarras = New System.Windows.Forms.CheckBox()
        Me.txtPeso = New System.Windows.Forms.TextBox()
        Me.chkInativo = New System.Windows.Forms.CheckBox()
        Me.CheckPeso = New System.Windows.Forms.CheckBox()
        Me.ProdutoInativo = New System.Windows.Forms.CheckBox()
        Me.TxtPacote = New System.Windows.Forms.TextBox()
        Me.ChkPacote = New System.Windows.Forms.CheckBox()
        Me.TxtQtdeAtacado = New System.Windows.Forms.TextBox()
        Me.TxtPrecoAtacado = New System.Windows.Forms.TextBox()
        Me.CheckQteAtacado = New System.Windows.Forms.CheckBox()
        Me.ChkPrecoAtacado = New System.Windows.Forms.CheckBox()
        Me.txtPrecoPromocao = New System.Windows.Forms.TextBox()
        Me.txtPrecoTabela = New System.Windows.Forms.TextBox()
        Me.txtPrecoAVista = New System.Windows.Forms.TextBox()
        Me.txtCustoMedio = New System.Windows.Forms.TextBox()
        Me.CheckPrecoPromocao = New System.Windows.Forms.CheckBox()
        Me.CheckPrecoAVista = New System.Windows.Forms.CheckBox()
        Me.CheckCustoMedio = New System.Windows.Forms.CheckBox()
        Me.CheckPorPercentual = New System.Windows.Forms.RadioButton()
        Me.CheckPorValor = New System.Windows.Forms.RadioButton()
        Me.CheckPrecoTabela = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.CheckVerificarCodBarras = New System.Windows.Forms.CheckBox()
        Me.txtCest = New System.Windows.Forms.TextBox()
        Me.CheckAtualizarCest = New System.Windows.Forms.CheckBox()
        Me.TxtEcfAliquota = New System.Windows.Forms.TextBox()
        Me.ChkEcfAliquota = New System.Windows.Forms.CheckBox()
        Me.txtSitTrib = New System.Windows.Forms.TextBox()
        Me.txtEstoqueMinimo = New System.Windows.Forms.TextBox()
        Me.txtICMS = New System.Windows.Forms.TextBox()
        Me.txtClassFiscalNfe = New System.Windows.Forms.TextBox()
        Me.CheckSitTrib = New System.Windows.Forms.CheckBox()
        Me.CheckClassFiscalNfe = New System.Windows.Forms.CheckBox()
        Me.txtUnidade = New System.Windows.Forms.ComboBox()
        Me.CheckEstoqueMinimo = New System.Windows.Forms.CheckBox()
        Me.CheckClassFiscal = New System.Windows.Forms.CheckBox()
        Me.CheckICMS = New System.Windows.Forms.CheckBox()
        Me.CheckMoeda = New System.Windows.Forms.CheckBox()
        Me.CheckUnidade = New System.Windows.Forms.CheckBox()
        Me.CheckCodSitTrib = New System.Windows.Forms.CheckBox()
        Me.CheckIVA = New System.Windows.Forms.CheckBox()
        Me.txtIVA = New System.Windows.Forms.TextBox()
        Me.txtCodSitTrib = New System.Windows.Forms.TextBox()
        Me.txtClassFiscal = New System.Windows.Forms.ComboBox()
        Me.txtMoeda = New System.Windows.Forms.ComboBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btProcessar
        '
        Me.btProcessar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btProcessar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btProcessar.Enabled = False
        Me.btProcessar.Image = CType(resources.GetObject("btProcessar.Image"), System.Drawing.Image)
        Me.btProcessar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btProcessar.Location = New System.Drawing.Point(888, 524)
        Me.btProcessar.Name = "btProcessar"
        Me.btProcessar.Size = New System.Drawing.Size(81, 73)
        Me.btProcessar.TabIndex = 4
        Me.btProcessar.Tag = "processar atualização"
        Me.btProcessar.Text = "Processar alterações"
        Me.btProcessar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtMarca
        '
        Me.txtMarca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtMarca.DropDownWidth = 160
        Me.txtMarca.Location = New System.Drawing.Point(271, 28)
        Me.txtMarca.Name = "txtMarca"
        Me.txtMarca.Size = New System.Drawing.Size(135, 21)
        Me.txtMarca.Sorted = True
        Me.txtMarca.TabIndex = 8
        '
        'btSair
        '
        Me.btSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSair.Image = CType(resources.GetObject("btSair.Image"), System.Drawing.Image)
        Me.btSair.Location = New System.Drawing.Point(1050, 524)
        Me.btSair.Name = "btSair"
        Me.btSair.Size = New System.Drawing.Size(70, 73)
        Me.btSair.TabIndex = 7
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(8, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(438, 99)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Intervalo "
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CheckPorCódigo)
        Me.GroupBox5.Controls.Add(Me.txtReferencia2)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.CheckPorReferencia)
        Me.GroupBox5.Controls.Add(Me.txtCodigo2)
        Me.GroupBox5.Controls.Add(Me.txtReferencia1)
        Me.GroupBox5.Controls.Add(Me.txtCodigo1)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(420, 72)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        '
        'CheckPorCódigo
        '
        Me.CheckPorCódigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckPorCódigo.Location = New System.Drawing.Point(10, 14)
        Me.CheckPorCódigo.Name = "CheckPorCódigo"
        Me.CheckPorCódigo.Size = New System.Drawing.Size(104, 26)
        Me.CheckPorCódigo.TabIndex = 60
        Me.CheckPorCódigo.Text = "Por Código"
        '
        'txtReferencia2
        '
        Me.txtReferencia2.Location = New System.Drawing.Point(300, 46)
        Me.txtReferencia2.Name = "txtReferencia2"
        Me.txtReferencia2.Size = New System.Drawing.Size(106, 20)
        Me.txtReferencia2.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(63, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Até"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(270, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Até"
        '
        'CheckPorReferencia
        '
        Me.CheckPorReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckPorReferencia.Location = New System.Drawing.Point(160, 19)
        Me.CheckPorReferencia.Name = "CheckPorReferencia"
        Me.CheckPorReferencia.Size = New System.Drawing.Size(104, 16)
        Me.CheckPorReferencia.TabIndex = 4
        Me.CheckPorReferencia.Text = "Por Referência"
        '
        'txtCodigo2
        '
        Me.txtCodigo2.Location = New System.Drawing.Point(93, 46)
        Me.txtCodigo2.Name = "txtCodigo2"
        Me.txtCodigo2.Size = New System.Drawing.Size(55, 20)
        Me.txtCodigo2.TabIndex = 1
        '
        'txtReferencia1
        '
        Me.txtReferencia1.Location = New System.Drawing.Point(160, 46)
        Me.txtReferencia1.Name = "txtReferencia1"
        Me.txtReferencia1.Size = New System.Drawing.Size(104, 20)
        Me.txtReferencia1.TabIndex = 2
        '
        'txtCodigo1
        '
        Me.txtCodigo1.Location = New System.Drawing.Point(6, 46)
        Me.txtCodigo1.Name = "txtCodigo1"
        Me.txtCodigo1.Size = New System.Drawing.Size(53, 20)
        Me.txtCodigo1.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(138, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Setor"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(270, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Marca"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 16)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Linha"
        '
        'txtLinha
        '
        Me.txtLinha.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtLinha.DropDownWidth = 144
        Me.txtLinha.Location = New System.Drawing.Point(9, 28)
        Me.txtLinha.Name = "txtLinha"
        Me.txtLinha.Size = New System.Drawing.Size(123, 21)
        Me.txtLinha.Sorted = True
        Me.txtLinha.TabIndex = 4
        '
        'txtSetor
        '
        Me.txtSetor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtSetor.DropDownWidth = 152
        Me.txtSetor.Location = New System.Drawing.Point(139, 28)
        Me.txtSetor.Name = "txtSetor"
        Me.txtSetor.Size = New System.Drawing.Size(125, 21)
        Me.txtSetor.Sorted = True
        Me.txtSetor.TabIndex = 7
        '
        'btLimpar
        '
        Me.btLimpar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btLimpar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btLimpar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btLimpar.ImageIndex = 0
        Me.btLimpar.ImageList = Me.ImageList1
        Me.btLimpar.Location = New System.Drawing.Point(969, 524)
        Me.btLimpar.Name = "btLimpar"
        Me.btLimpar.Size = New System.Drawing.Size(82, 73)
        Me.btLimpar.TabIndex = 5
        Me.btLimpar.Text = "Limpar "
        Me.btLimpar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ComboSinal)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.TxtFiltroNãoDescrição)
        Me.GroupBox3.Controls.Add(Me.TxtCampo)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.ComboCampos)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.TxtFiltroDescrição)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.GroupBox6)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(8, 117)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(438, 210)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "   Filtrar por   "
        '
        'ComboSinal
        '
        Me.ComboSinal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSinal.FormattingEnabled = True
        Me.ComboSinal.Items.AddRange(New Object() {"=", ">", "<"})
        Me.ComboSinal.Location = New System.Drawing.Point(162, 131)
        Me.ComboSinal.Name = "ComboSinal"
        Me.ComboSinal.Size = New System.Drawing.Size(40, 21)
        Me.ComboSinal.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(10, 155)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(146, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Não considerar na descrição:"
        '
        'TxtFiltroNãoDescrição
        '
        Me.TxtFiltroNãoDescrição.Location = New System.Drawing.Point(13, 171)
        Me.TxtFiltroNãoDescrição.Name = "TxtFiltroNãoDescrição"
        Me.TxtFiltroNãoDescrição.Size = New System.Drawing.Size(267, 20)
        Me.TxtFiltroNãoDescrição.TabIndex = 15
        '
        'TxtCampo
        '
        Me.TxtCampo.Location = New System.Drawing.Point(208, 132)
        Me.TxtCampo.Name = "TxtCampo"
        Me.TxtCampo.Size = New System.Drawing.Size(72, 20)
        Me.TxtCampo.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(10, 114)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Campo:"
        '
        'ComboCampos
        '
        Me.ComboCampos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCampos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboCampos.FormattingEnabled = True
        Me.ComboCampos.Items.AddRange(New Object() {"", "Ativo", "CEST", "Código Barras", "CST", "CST Pis/Cofins", "Data Alteração", "ECF", "Estoque Mínimo", "NCM", "Pacote", "Preço a Vista", "Preço Atacado", "Preço Promoção", "Preço Site", "Preço Tabela", "Qtde Atacado", "Ultimo Custo", "Unidade"})
        Me.ComboCampos.Location = New System.Drawing.Point(14, 130)
        Me.ComboCampos.Name = "ComboCampos"
        Me.ComboCampos.Size = New System.Drawing.Size(142, 21)
        Me.ComboCampos.Sorted = True
        Me.ComboCampos.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(11, 77)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Contendo na descrição:"
        '
        'TxtFiltroDescrição
        '
        Me.TxtFiltroDescrição.Location = New System.Drawing.Point(14, 93)
        Me.TxtFiltroDescrição.Name = "TxtFiltroDescrição"
        Me.TxtFiltroDescrição.Size = New System.Drawing.Size(266, 20)
        Me.TxtFiltroDescrição.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(11, 193)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Label1"
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.ImageIndex = 0
        Me.Button2.ImageList = Me.ImageList1
        Me.Button2.Location = New System.Drawing.Point(360, 94)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(68, 75)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = " Limpar Filtro"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(286, 94)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(68, 75)
        Me.Button1.TabIndex = 5
        Me.Button1.Tag = "processar atualização"
        Me.Button1.Text = "Filtrar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtLinha)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.txtMarca)
        Me.GroupBox6.Controls.Add(Me.Label5)
        Me.GroupBox6.Controls.Add(Me.txtSetor)
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(420, 61)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.txtMargemPromoção)
        Me.GroupBox4.Controls.Add(Me.txtMargemTabela)
        Me.GroupBox4.Controls.Add(Me.txtMargemAvista)
        Me.GroupBox4.Controls.Add(Me.CheckMargemPromoção)
        Me.GroupBox4.Controls.Add(Me.CheckMargemTabela)
        Me.GroupBox4.Controls.Add(Me.CheckMargemAvista)
        Me.GroupBox4.Controls.Add(Me.txtCSTIPI)
        Me.GroupBox4.Controls.Add(Me.CheckCSTIPI)
        Me.GroupBox4.Controls.Add(Me.txtCSTCOFINS)
        Me.GroupBox4.Controls.Add(Me.CheckCSTCOFINS)
        Me.GroupBox4.Controls.Add(Me.txtCSTPIS)
        Me.GroupBox4.Controls.Add(Me.CheckCSTPIS)
        Me.GroupBox4.Controls.Add(Me.CheckLocal)
        Me.GroupBox4.Controls.Add(Me.ComboLocal)
        Me.GroupBox4.Controls.Add(Me.ComboSetor)
        Me.GroupBox4.Controls.Add(Me.CheckLinha)
        Me.GroupBox4.Controls.Add(Me.CheckMarca)
        Me.GroupBox4.Controls.Add(Me.CheckSetor)
        Me.GroupBox4.Controls.Add(Me.ComboLinha)
        Me.GroupBox4.Controls.Add(Me.ComboMarca)
        Me.GroupBox4.Controls.Add(Me.GroupBox8)
        Me.GroupBox4.Controls.Add(Me.GroupBox7)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(465, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(655, 315)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = " Atualizar "
        '
        'txtMargemPromoção
        '
        Me.txtMargemPromoção.Location = New System.Drawing.Point(596, 225)
        Me.txtMargemPromoção.MaxLength = 6
        Me.txtMargemPromoção.Name = "txtMargemPromoção"
        Me.txtMargemPromoção.Size = New System.Drawing.Size(46, 20)
        Me.txtMargemPromoção.TabIndex = 58
        Me.txtMargemPromoção.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMargemTabela
        '
        Me.txtMargemTabela.Location = New System.Drawing.Point(596, 204)
        Me.txtMargemTabela.MaxLength = 6
        Me.txtMargemTabela.Name = "txtMargemTabela"
        Me.txtMargemTabela.Size = New System.Drawing.Size(46, 20)
        Me.txtMargemTabela.TabIndex = 57
        Me.txtMargemTabela.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMargemAvista
        '
        Me.txtMargemAvista.Location = New System.Drawing.Point(597, 182)
        Me.txtMargemAvista.MaxLength = 6
        Me.txtMargemAvista.Name = "txtMargemAvista"
        Me.txtMargemAvista.Size = New System.Drawing.Size(45, 20)
        Me.txtMargemAvista.TabIndex = 56
        Me.txtMargemAvista.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckMargemPromoção
        '
        Me.CheckMargemPromoção.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckMargemPromoção.Location = New System.Drawing.Point(471, 225)
        Me.CheckMargemPromoção.Name = "CheckMargemPromoção"
        Me.CheckMargemPromoção.Size = New System.Drawing.Size(126, 18)
        Me.CheckMargemPromoção.TabIndex = 55
        Me.CheckMargemPromoção.Text = "Margem Promoção"
        '
        'CheckMargemTabela
        '
        Me.CheckMargemTabela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckMargemTabela.Location = New System.Drawing.Point(471, 204)
        Me.CheckMargemTabela.Name = "CheckMargemTabela"
        Me.CheckMargemTabela.Size = New System.Drawing.Size(114, 18)
        Me.CheckMargemTabela.TabIndex = 54
        Me.CheckMargemTabela.Text = "Margem Tabela"
        '
        'CheckMargemAvista
        '
        Me.CheckMargemAvista.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckMargemAvista.Location = New System.Drawing.Point(471, 185)
        Me.CheckMargemAvista.Name = "CheckMargemAvista"
        Me.CheckMargemAvista.Size = New System.Drawing.Size(114, 18)
        Me.CheckMargemAvista.TabIndex = 53
        Me.CheckMargemAvista.Text = "Margem AVista"
        '
        'txtCSTIPI
        '
        Me.txtCSTIPI.Location = New System.Drawing.Point(610, 290)
        Me.txtCSTIPI.MaxLength = 2
        Me.txtCSTIPI.Name = "txtCSTIPI"
        Me.txtCSTIPI.Size = New System.Drawing.Size(32, 20)
        Me.txtCSTIPI.TabIndex = 52
        Me.txtCSTIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckCSTIPI
        '
        Me.CheckCSTIPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckCSTIPI.Location = New System.Drawing.Point(472, 291)
        Me.CheckCSTIPI.Name = "CheckCSTIPI"
        Me.CheckCSTIPI.Size = New System.Drawing.Size(114, 18)
        Me.CheckCSTIPI.TabIndex = 51
        Me.CheckCSTIPI.Text = "CST IPI"
        '
        'txtCSTCOFINS
        '
        Me.txtCSTCOFINS.Location = New System.Drawing.Point(610, 269)
        Me.txtCSTCOFINS.MaxLength = 2
        Me.txtCSTCOFINS.Name = "txtCSTCOFINS"
        Me.txtCSTCOFINS.Size = New System.Drawing.Size(32, 20)
        Me.txtCSTCOFINS.TabIndex = 50
        Me.txtCSTCOFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckCSTCOFINS
        '
        Me.CheckCSTCOFINS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckCSTCOFINS.Location = New System.Drawing.Point(472, 270)
        Me.CheckCSTCOFINS.Name = "CheckCSTCOFINS"
        Me.CheckCSTCOFINS.Size = New System.Drawing.Size(114, 18)
        Me.CheckCSTCOFINS.TabIndex = 49
        Me.CheckCSTCOFINS.Text = "CST COFINS"
        '
        'txtCSTPIS
        '
        Me.txtCSTPIS.Location = New System.Drawing.Point(610, 248)
        Me.txtCSTPIS.MaxLength = 2
        Me.txtCSTPIS.Name = "txtCSTPIS"
        Me.txtCSTPIS.Size = New System.Drawing.Size(32, 20)
        Me.txtCSTPIS.TabIndex = 48
        Me.txtCSTPIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckCSTPIS
        '
        Me.CheckCSTPIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckCSTPIS.Location = New System.Drawing.Point(472, 248)
        Me.CheckCSTPIS.Name = "CheckCSTPIS"
        Me.CheckCSTPIS.Size = New System.Drawing.Size(114, 18)
        Me.CheckCSTPIS.TabIndex = 47
        Me.CheckCSTPIS.Text = "CST PIS"
        '
        'CheckLocal
        '
        Me.CheckLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckLocal.Location = New System.Drawing.Point(473, 137)
        Me.CheckLocal.Name = "CheckLocal"
        Me.CheckLocal.Size = New System.Drawing.Size(65, 21)
        Me.CheckLocal.TabIndex = 43
        Me.CheckLocal.Text = "Local"
        '
        'ComboLocal
        '
        Me.ComboLocal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboLocal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboLocal.DropDownWidth = 80
        Me.ComboLocal.Location = New System.Drawing.Point(471, 158)
        Me.ComboLocal.Name = "ComboLocal"
        Me.ComboLocal.Size = New System.Drawing.Size(171, 21)
        Me.ComboLocal.Sorted = True
        Me.ComboLocal.TabIndex = 44
        '
        'ComboSetor
        '
        Me.ComboSetor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboSetor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSetor.DropDownWidth = 80
        Me.ComboSetor.Location = New System.Drawing.Point(471, 73)
        Me.ComboSetor.Name = "ComboSetor"
        Me.ComboSetor.Size = New System.Drawing.Size(171, 21)
        Me.ComboSetor.Sorted = True
        Me.ComboSetor.TabIndex = 40
        '
        'CheckLinha
        '
        Me.CheckLinha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckLinha.Location = New System.Drawing.Point(472, 13)
        Me.CheckLinha.Name = "CheckLinha"
        Me.CheckLinha.Size = New System.Drawing.Size(90, 15)
        Me.CheckLinha.TabIndex = 37
        Me.CheckLinha.Text = "Linha"
        '
        'CheckMarca
        '
        Me.CheckMarca.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckMarca.Location = New System.Drawing.Point(473, 97)
        Me.CheckMarca.Name = "CheckMarca"
        Me.CheckMarca.Size = New System.Drawing.Size(65, 17)
        Me.CheckMarca.TabIndex = 41
        Me.CheckMarca.Text = "Marca"
        '
        'CheckSetor
        '
        Me.CheckSetor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckSetor.Location = New System.Drawing.Point(472, 52)
        Me.CheckSetor.Name = "CheckSetor"
        Me.CheckSetor.Size = New System.Drawing.Size(66, 21)
        Me.CheckSetor.TabIndex = 39
        Me.CheckSetor.Text = "Setor"
        '
        'ComboLinha
        '
        Me.ComboLinha.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboLinha.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboLinha.DropDownWidth = 104
        Me.ComboLinha.Location = New System.Drawing.Point(472, 30)
        Me.ComboLinha.Name = "ComboLinha"
        Me.ComboLinha.Size = New System.Drawing.Size(170, 21)
        Me.ComboLinha.Sorted = True
        Me.ComboLinha.TabIndex = 38
        '
        'ComboMarca
        '
        Me.ComboMarca.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboMarca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMarca.DropDownWidth = 80
        Me.ComboMarca.Location = New System.Drawing.Point(471, 116)
        Me.ComboMarca.Name = "ComboMarca"
        Me.ComboMarca.Size = New System.Drawing.Size(171, 21)
        Me.ComboMarca.Sorted = True
        Me.ComboMarca.TabIndex = 42
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.txtPrecoSite)
        Me.GroupBox8.Controls.Add(Me.CheckPrecoSite)
        Me.GroupBox8.Controls.Add(Me.CheckZerarEstoque)
        Me.GroupBox8.Controls.Add(Me.CheckGerarCodBarras)
        Me.GroupBox8.Controls.Add(Me.txtPeso)
        Me.GroupBox8.Controls.Add(Me.chkInativo)
        Me.GroupBox8.Controls.Add(Me.CheckPeso)
        Me.GroupBox8.Controls.Add(Me.ProdutoInativo)
        Me.GroupBox8.Controls.Add(Me.TxtPacote)
        Me.GroupBox8.Controls.Add(Me.ChkPacote)
        Me.GroupBox8.Controls.Add(Me.TxtQtdeAtacado)
        Me.GroupBox8.Controls.Add(Me.TxtPrecoAtacado)
        Me.GroupBox8.Controls.Add(Me.CheckQteAtacado)
        Me.GroupBox8.Controls.Add(Me.ChkPrecoAtacado)
        Me.GroupBox8.Controls.Add(Me.txtPrecoPromocao)
        Me.GroupBox8.Controls.Add(Me.txtPrecoTabela)
        Me.GroupBox8.Controls.Add(Me.txtPrecoAVista)
        Me.GroupBox8.Controls.Add(Me.txtCustoMedio)
        Me.GroupBox8.Controls.Add(Me.CheckPrecoPromocao)
        Me.GroupBox8.Controls.Add(Me.CheckPrecoAVista)
        Me.GroupBox8.Controls.Add(Me.CheckCustoMedio)
        Me.GroupBox8.Controls.Add(Me.CheckPorPercentual)
        Me.GroupBox8.Controls.Add(Me.CheckPorValor)
        Me.GroupBox8.Controls.Add(Me.CheckPrecoTabela)
        Me.GroupBox8.Location = New System.Drawing.Point(232, 13)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(234, 298)
        Me.GroupBox8.TabIndex = 1
        Me.GroupBox8.TabStop = False
        '
        'txtPrecoSite
        '
        Me.txtPrecoSite.Location = New System.Drawing.Point(120, 132)
        Me.txtPrecoSite.Name = "txtPrecoSite"
        Me.txtPrecoSite.Size = New System.Drawing.Size(97, 20)
        Me.txtPrecoSite.TabIndex = 37
        Me.txtPrecoSite.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckPrecoSite
        '
        Me.CheckPrecoSite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckPrecoSite.Location = New System.Drawing.Point(16, 136)
        Me.CheckPrecoSite.Name = "CheckPrecoSite"
        Me.CheckPrecoSite.Size = New System.Drawing.Size(114, 16)
        Me.CheckPrecoSite.TabIndex = 36
        Me.CheckPrecoSite.Text = "Preço Site"
        '
        'CheckZerarEstoque
        '
        Me.CheckZerarEstoque.AutoSize = True
        Me.CheckZerarEstoque.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckZerarEstoque.Location = New System.Drawing.Point(16, 279)
        Me.CheckZerarEstoque.Name = "CheckZerarEstoque"
        Me.CheckZerarEstoque.Size = New System.Drawing.Size(93, 17)
        Me.CheckZerarEstoque.TabIndex = 35
        Me.CheckZerarEstoque.Text = "Zerar Estoque"
        Me.CheckZerarEstoque.UseVisualStyleBackColor = True
        '
        'CheckGerarCodBarras
        '
        Me.CheckGerarCodBarras.AutoSize = True
        Me.CheckGerarCodBarras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckGerarCodBarras.Location = New System.Drawing.Point(16, 263)
        Me.CheckGerarCodBarras.Name = "CheckGerarCodBarras"
        Me.CheckGerarCodBarras.Size = New System.Drawing.Size(136, 17)
        Me.CheckGerarCodBarras.TabIndex = 34
        Me.CheckGerarCodBarras.Text = "Gerar Código de Barras"
        Me.CheckGerarCodBarras.UseVisualStyleBackColor = True
        '
        'txtPeso
        '
        Me.txtPeso.Location = New System.Drawing.Point(119, 224)
        Me.txtPeso.Name = "txtPeso"
        Me.txtPeso.Size = New System.Drawing.Size(98, 20)
        Me.txtPeso.TabIndex = 33
        Me.txtPeso.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkInativo
        '
        Me.chkInativo.AutoSize = True
        Me.chkInativo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInativo.Location = New System.Drawing.Point(119, 246)
        Me.chkInativo.Name = "chkInativo"
        Me.chkInativo.Size = New System.Drawing.Size(53, 17)
        Me.chkInativo.TabIndex = 31
        Me.chkInativo.Text = "Ativar"
        Me.chkInativo.UseVisualStyleBackColor = True
        '
        'CheckPeso
        '
        Me.CheckPeso.AutoSize = True
        Me.CheckPeso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckPeso.Location = New System.Drawing.Point(16, 226)
        Me.CheckPeso.Name = "CheckPeso"
        Me.CheckPeso.Size = New System.Drawing.Size(90, 17)
        Me.CheckPeso.TabIndex = 32
        Me.CheckPeso.Text = "Peso(gramas)"
        Me.CheckPeso.UseVisualStyleBackColor = True
        '
        'ProdutoInativo
        '
        Me.ProdutoInativo.AutoSize = True
        Me.ProdutoInativo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProdutoInativo.Location = New System.Drawing.Point(16, 246)
        Me.ProdutoInativo.Name = "ProdutoInativo"
        Me.ProdutoInativo.Size = New System.Drawing.Size(98, 17)
        Me.ProdutoInativo.TabIndex = 30
        Me.ProdutoInativo.Text = "Produto Inativo"
        Me.ProdutoInativo.UseVisualStyleBackColor = True
        '
        'TxtPacote
        '
        Me.TxtPacote.Location = New System.Drawing.Point(119, 202)
        Me.TxtPacote.Name = "TxtPacote"
        Me.TxtPacote.Size = New System.Drawing.Size(98, 20)
        Me.TxtPacote.TabIndex = 29
        Me.TxtPacote.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChkPacote
        '
        Me.ChkPacote.AutoSize = True
        Me.ChkPacote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPacote.Location = New System.Drawing.Point(16, 204)
        Me.ChkPacote.Name = "ChkPacote"
        Me.ChkPacote.Size = New System.Drawing.Size(84, 17)
        Me.ChkPacote.TabIndex = 28
        Me.ChkPacote.Text = "Pacote Com"
        Me.ChkPacote.UseVisualStyleBackColor = True
        '
        'TxtQtdeAtacado
        '
        Me.TxtQtdeAtacado.Location = New System.Drawing.Point(120, 178)
        Me.TxtQtdeAtacado.Name = "TxtQtdeAtacado"
        Me.TxtQtdeAtacado.Size = New System.Drawing.Size(97, 20)
        Me.TxtQtdeAtacado.TabIndex = 27
        Me.TxtQtdeAtacado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPrecoAtacado
        '
        Me.TxtPrecoAtacado.Location = New System.Drawing.Point(120, 155)
        Me.TxtPrecoAtacado.Name = "TxtPrecoAtacado"
        Me.TxtPrecoAtacado.Size = New System.Drawing.Size(97, 20)
        Me.TxtPrecoAtacado.TabIndex = 25
        Me.TxtPrecoAtacado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckQteAtacado
        '
        Me.CheckQteAtacado.AutoSize = True
        Me.CheckQteAtacado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckQteAtacado.Location = New System.Drawing.Point(16, 181)
        Me.CheckQteAtacado.Name = "CheckQteAtacado"
        Me.CheckQteAtacado.Size = New System.Drawing.Size(95, 17)
        Me.CheckQteAtacado.TabIndex = 26
        Me.CheckQteAtacado.Text = "Qtde. Atacado"
        Me.CheckQteAtacado.UseVisualStyleBackColor = True
        '
        'ChkPrecoAtacado
        '
        Me.ChkPrecoAtacado.AutoSize = True
        Me.ChkPrecoAtacado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPrecoAtacado.Location = New System.Drawing.Point(16, 158)
        Me.ChkPrecoAtacado.Name = "ChkPrecoAtacado"
        Me.ChkPrecoAtacado.Size = New System.Drawing.Size(97, 17)
        Me.ChkPrecoAtacado.TabIndex = 24
        Me.ChkPrecoAtacado.Text = "Preço Atacado"
        Me.ChkPrecoAtacado.UseVisualStyleBackColor = True
        '
        'txtPrecoPromocao
        '
        Me.txtPrecoPromocao.Location = New System.Drawing.Point(120, 108)
        Me.txtPrecoPromocao.Name = "txtPrecoPromocao"
        Me.txtPrecoPromocao.Size = New System.Drawing.Size(97, 20)
        Me.txtPrecoPromocao.TabIndex = 23
        Me.txtPrecoPromocao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecoTabela
        '
        Me.txtPrecoTabela.Location = New System.Drawing.Point(120, 84)
        Me.txtPrecoTabela.Name = "txtPrecoTabela"
        Me.txtPrecoTabela.Size = New System.Drawing.Size(97, 20)
        Me.txtPrecoTabela.TabIndex = 21
        Me.txtPrecoTabela.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecoAVista
        '
        Me.txtPrecoAVista.Location = New System.Drawing.Point(120, 60)
        Me.txtPrecoAVista.Name = "txtPrecoAVista"
        Me.txtPrecoAVista.Size = New System.Drawing.Size(97, 20)
        Me.txtPrecoAVista.TabIndex = 19
        Me.txtPrecoAVista.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCustoMedio
        '
        Me.txtCustoMedio.Location = New System.Drawing.Point(120, 36)
        Me.txtCustoMedio.Name = "txtCustoMedio"
        Me.txtCustoMedio.Size = New System.Drawing.Size(97, 20)
        Me.txtCustoMedio.TabIndex = 17
        Me.txtCustoMedio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckPrecoPromocao
        '
        Me.CheckPrecoPromocao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckPrecoPromocao.Location = New System.Drawing.Point(16, 112)
        Me.CheckPrecoPromocao.Name = "CheckPrecoPromocao"
        Me.CheckPrecoPromocao.Size = New System.Drawing.Size(114, 16)
        Me.CheckPrecoPromocao.TabIndex = 22
        Me.CheckPrecoPromocao.Text = "Preço Promoção"
        '
        'CheckPrecoAVista
        '
        Me.CheckPrecoAVista.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckPrecoAVista.Location = New System.Drawing.Point(16, 64)
        Me.CheckPrecoAVista.Name = "CheckPrecoAVista"
        Me.CheckPrecoAVista.Size = New System.Drawing.Size(90, 16)
        Me.CheckPrecoAVista.TabIndex = 18
        Me.CheckPrecoAVista.Text = "Preço á Vista"
        '
        'CheckCustoMedio
        '
        Me.CheckCustoMedio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckCustoMedio.Location = New System.Drawing.Point(16, 39)
        Me.CheckCustoMedio.Name = "CheckCustoMedio"
        Me.CheckCustoMedio.Size = New System.Drawing.Size(90, 17)
        Me.CheckCustoMedio.TabIndex = 16
        Me.CheckCustoMedio.Text = "Custo Médio"
        '
        'CheckPorPercentual
        '
        Me.CheckPorPercentual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckPorPercentual.Location = New System.Drawing.Point(118, 12)
        Me.CheckPorPercentual.Name = "CheckPorPercentual"
        Me.CheckPorPercentual.Size = New System.Drawing.Size(104, 24)
        Me.CheckPorPercentual.TabIndex = 15
        Me.CheckPorPercentual.Text = "Por Percentual"
        '
        'CheckPorValor
        '
        Me.CheckPorValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckPorValor.Location = New System.Drawing.Point(18, 16)
        Me.CheckPorValor.Name = "CheckPorValor"
        Me.CheckPorValor.Size = New System.Drawing.Size(72, 16)
        Me.CheckPorValor.TabIndex = 14
        Me.CheckPorValor.Text = "Por Valor"
        '
        'CheckPrecoTabela
        '
        Me.CheckPrecoTabela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckPrecoTabela.Location = New System.Drawing.Point(16, 88)
        Me.CheckPrecoTabela.Name = "CheckPrecoTabela"
        Me.CheckPrecoTabela.Size = New System.Drawing.Size(90, 16)
        Me.CheckPrecoTabela.TabIndex = 20
        Me.CheckPrecoTabela.Text = "Preço Tabela "
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.CheckVerificarCodBarras)
        Me.GroupBox7.Controls.Add(Me.txtCest)
        Me.GroupBox7.Controls.Add(Me.CheckAtualizarCest)
        Me.GroupBox7.Controls.Add(Me.TxtEcfAliquota)
        Me.GroupBox7.Controls.Add(Me.ChkEcfAliquota)
        Me.GroupBox7.Controls.Add(Me.txtSitTrib)
        Me.GroupBox7.Controls.Add(Me.txtEstoqueMinimo)
        Me.GroupBox7.Controls.Add(Me.txtICMS)
        Me.GroupBox7.Controls.Add(Me.txtClassFiscalNfe)
        Me.GroupBox7.Controls.Add(Me.CheckSitTrib)
        Me.GroupBox7.Controls.Add(Me.CheckClassFiscalNfe)
        Me.GroupBox7.Controls.Add(Me.txtUnidade)
        Me.GroupBox7.Controls.Add(Me.CheckEstoqueMinimo)
        Me.GroupBox7.Controls.Add(Me.CheckClassFiscal)
        Me.GroupBox7.Controls.Add(Me.CheckICMS)
        Me.GroupBox7.Controls.Add(Me.CheckMoeda)
        Me.GroupBox7.Controls.Add(Me.CheckUnidade)
        Me.GroupBox7.Controls.Add(Me.CheckCodSitTrib)
        Me.GroupBox7.Controls.Add(Me.CheckIVA)
        Me.GroupBox7.Controls.Add(Me.txtIVA)
        Me.GroupBox7.Controls.Add(Me.txtCodSitTrib)
        Me.GroupBox7.Controls.Add(Me.txtClassFiscal)
        Me.GroupBox7.Controls.Add(Me.txtMoeda)
        Me.GroupBox7.Location = New System.Drawing.Point(8, 13)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(218, 297)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        '
        'CheckVerificarCodBarras
        '
        Me.CheckVerificarCodBarras.AutoSize = True
        Me.CheckVerificarCodBarras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckVerificarCodBarras.Location = New System.Drawing.Point(10, 272)
        Me.CheckVerificarCodBarras.Name = "CheckVerificarCodBarras"
        Me.CheckVerificarCodBarras.Size = New System.Drawing.Size(146, 17)
        Me.CheckVerificarCodBarras.TabIndex = 48
        Me.CheckVerificarCodBarras.Text = "Verificar código de barras"
        Me.CheckVerificarCodBarras.UseVisualStyleBackColor = True
        '
        'txtCest
        '
        Me.txtCest.Location = New System.Drawing.Point(139, 248)
        Me.txtCest.Name = "txtCest"
        Me.txtCest.Size = New System.Drawing.Size(65, 20)
        Me.txtCest.TabIndex = 47
        Me.txtCest.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckAtualizarCest
        '
        Me.CheckAtualizarCest.AutoSize = True
        Me.CheckAtualizarCest.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckAtualizarCest.Location = New System.Drawing.Point(10, 249)
        Me.CheckAtualizarCest.Name = "CheckAtualizarCest"
        Me.CheckAtualizarCest.Size = New System.Drawing.Size(54, 17)
        Me.CheckAtualizarCest.TabIndex = 32
        Me.CheckAtualizarCest.Text = "CEST"
        Me.CheckAtualizarCest.UseVisualStyleBackColor = True
        '
        'TxtEcfAliquota
        '
        Me.TxtEcfAliquota.Location = New System.Drawing.Point(139, 226)
        Me.TxtEcfAliquota.Name = "TxtEcfAliquota"
        Me.TxtEcfAliquota.Size = New System.Drawing.Size(65, 20)
        Me.TxtEcfAliquota.TabIndex = 46
        Me.TxtEcfAliquota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChkEcfAliquota
        '
        Me.ChkEcfAliquota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkEcfAliquota.Location = New System.Drawing.Point(9, 228)
        Me.ChkEcfAliquota.Name = "ChkEcfAliquota"
        Me.ChkEcfAliquota.Size = New System.Drawing.Size(114, 18)
        Me.ChkEcfAliquota.TabIndex = 45
        Me.ChkEcfAliquota.Text = "ECF Alíquota"
        '
        'txtSitTrib
        '
        Me.txtSitTrib.Location = New System.Drawing.Point(139, 134)
        Me.txtSitTrib.Name = "txtSitTrib"
        Me.txtSitTrib.Size = New System.Drawing.Size(66, 20)
        Me.txtSitTrib.TabIndex = 38
        Me.txtSitTrib.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtEstoqueMinimo
        '
        Me.txtEstoqueMinimo.Location = New System.Drawing.Point(138, 16)
        Me.txtEstoqueMinimo.Name = "txtEstoqueMinimo"
        Me.txtEstoqueMinimo.Size = New System.Drawing.Size(67, 20)
        Me.txtEstoqueMinimo.TabIndex = 28
        Me.txtEstoqueMinimo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtICMS
        '
        Me.txtICMS.Location = New System.Drawing.Point(138, 38)
        Me.txtICMS.Name = "txtICMS"
        Me.txtICMS.Size = New System.Drawing.Size(67, 20)
        Me.txtICMS.TabIndex = 30
        Me.txtICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtClassFiscalNfe
        '
        Me.txtClassFiscalNfe.Location = New System.Drawing.Point(139, 203)
        Me.txtClassFiscalNfe.Name = "txtClassFiscalNfe"
        Me.txtClassFiscalNfe.Size = New System.Drawing.Size(65, 20)
        Me.txtClassFiscalNfe.TabIndex = 44
        Me.txtClassFiscalNfe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckSitTrib
        '
        Me.CheckSitTrib.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckSitTrib.Location = New System.Drawing.Point(10, 134)
        Me.CheckSitTrib.Name = "CheckSitTrib"
        Me.CheckSitTrib.Size = New System.Drawing.Size(123, 20)
        Me.CheckSitTrib.TabIndex = 37
        Me.CheckSitTrib.Text = "Sit.Tributária CST"
        '
        'CheckClassFiscalNfe
        '
        Me.CheckClassFiscalNfe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckClassFiscalNfe.Location = New System.Drawing.Point(10, 206)
        Me.CheckClassFiscalNfe.Name = "CheckClassFiscalNfe"
        Me.CheckClassFiscalNfe.Size = New System.Drawing.Size(123, 18)
        Me.CheckClassFiscalNfe.TabIndex = 43
        Me.CheckClassFiscalNfe.Text = "NCM Class. Fiscal"
        '
        'txtUnidade
        '
        Me.txtUnidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtUnidade.DropDownWidth = 80
        Me.txtUnidade.Location = New System.Drawing.Point(138, 86)
        Me.txtUnidade.Name = "txtUnidade"
        Me.txtUnidade.Size = New System.Drawing.Size(67, 21)
        Me.txtUnidade.Sorted = True
        Me.txtUnidade.TabIndex = 34
        '
        'CheckEstoqueMinimo
        '
        Me.CheckEstoqueMinimo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckEstoqueMinimo.Location = New System.Drawing.Point(10, 17)
        Me.CheckEstoqueMinimo.Name = "CheckEstoqueMinimo"
        Me.CheckEstoqueMinimo.Size = New System.Drawing.Size(106, 21)
        Me.CheckEstoqueMinimo.TabIndex = 27
        Me.CheckEstoqueMinimo.Text = "Estoque Mínimo"
        '
        'CheckClassFiscal
        '
        Me.CheckClassFiscal.Enabled = False
        Me.CheckClassFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckClassFiscal.Location = New System.Drawing.Point(10, 62)
        Me.CheckClassFiscal.Name = "CheckClassFiscal"
        Me.CheckClassFiscal.Size = New System.Drawing.Size(90, 21)
        Me.CheckClassFiscal.TabIndex = 31
        Me.CheckClassFiscal.Text = "Class.Fiscal"
        '
        'CheckICMS
        '
        Me.CheckICMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckICMS.Location = New System.Drawing.Point(10, 38)
        Me.CheckICMS.Name = "CheckICMS"
        Me.CheckICMS.Size = New System.Drawing.Size(58, 20)
        Me.CheckICMS.TabIndex = 29
        Me.CheckICMS.Text = "ICMS"
        '
        'CheckMoeda
        '
        Me.CheckMoeda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckMoeda.Location = New System.Drawing.Point(10, 110)
        Me.CheckMoeda.Name = "CheckMoeda"
        Me.CheckMoeda.Size = New System.Drawing.Size(65, 21)
        Me.CheckMoeda.TabIndex = 35
        Me.CheckMoeda.Text = "Moeda"
        '
        'CheckUnidade
        '
        Me.CheckUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckUnidade.Location = New System.Drawing.Point(10, 86)
        Me.CheckUnidade.Name = "CheckUnidade"
        Me.CheckUnidade.Size = New System.Drawing.Size(66, 21)
        Me.CheckUnidade.TabIndex = 33
        Me.CheckUnidade.Text = "Unidade"
        '
        'CheckCodSitTrib
        '
        Me.CheckCodSitTrib.Enabled = False
        Me.CheckCodSitTrib.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckCodSitTrib.Location = New System.Drawing.Point(10, 182)
        Me.CheckCodSitTrib.Name = "CheckCodSitTrib"
        Me.CheckCodSitTrib.Size = New System.Drawing.Size(123, 18)
        Me.CheckCodSitTrib.TabIndex = 41
        Me.CheckCodSitTrib.Text = "Cod Sit Tributária"
        Me.CheckCodSitTrib.Visible = False
        '
        'CheckIVA
        '
        Me.CheckIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckIVA.Location = New System.Drawing.Point(10, 157)
        Me.CheckIVA.Name = "CheckIVA"
        Me.CheckIVA.Size = New System.Drawing.Size(127, 21)
        Me.CheckIVA.TabIndex = 39
        Me.CheckIVA.Text = "IVA(Margem Lucro)"
        '
        'txtIVA
        '
        Me.txtIVA.Location = New System.Drawing.Point(139, 158)
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Size = New System.Drawing.Size(66, 20)
        Me.txtIVA.TabIndex = 40
        Me.txtIVA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCodSitTrib
        '
        Me.txtCodSitTrib.Enabled = False
        Me.txtCodSitTrib.Location = New System.Drawing.Point(139, 180)
        Me.txtCodSitTrib.Name = "txtCodSitTrib"
        Me.txtCodSitTrib.Size = New System.Drawing.Size(66, 20)
        Me.txtCodSitTrib.TabIndex = 42
        Me.txtCodSitTrib.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCodSitTrib.Visible = False
        '
        'txtClassFiscal
        '
        Me.txtClassFiscal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtClassFiscal.DropDownWidth = 104
        Me.txtClassFiscal.Location = New System.Drawing.Point(138, 62)
        Me.txtClassFiscal.Name = "txtClassFiscal"
        Me.txtClassFiscal.Size = New System.Drawing.Size(67, 21)
        Me.txtClassFiscal.Sorted = True
        Me.txtClassFiscal.TabIndex = 32
        '
        'txtMoeda
        '
        Me.txtMoeda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtMoeda.DropDownWidth = 80
        Me.txtMoeda.Location = New System.Drawing.Point(139, 110)
        Me.txtMoeda.Name = "txtMoeda"
        Me.txtMoeda.Size = New System.Drawing.Size(66, 21)
        Me.txtMoeda.Sorted = True
        Me.txtMoeda.TabIndex = 36
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(8, 333)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(1112, 185)
        Me.DataGridView1.TabIndex = 8
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button3.Location = New System.Drawing.Point(806, 524)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(81, 73)
        Me.Button3.TabIndex = 9
        Me.Button3.Tag = "exportarPlanilha"
        Me.Button3.Text = "Exportar Filtro Excel"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button5.Location = New System.Drawing.Point(724, 524)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(81, 73)
        Me.Button5.TabIndex = 11
        Me.Button5.Text = "Abrir Planilha"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button4.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button4.Location = New System.Drawing.Point(12, 524)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(81, 73)
        Me.Button4.TabIndex = 12
        Me.Button4.Tag = "exportarPlanilha"
        Me.Button4.Text = "Exportar Filtro Estoque"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'AlteracaoProdutos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1132, 599)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.btSair)
        Me.Controls.Add(Me.btLimpar)
        Me.Controls.Add(Me.btProcessar)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AlteracaoProdutos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alterações de Produtos"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
