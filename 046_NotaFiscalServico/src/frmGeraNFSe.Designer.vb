<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeraNFSe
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeraNFSe))
        Me.txtNumSerie = New System.Windows.Forms.ToolStripTextBox()
        Me.cboxDescicaoServicos = New System.Windows.Forms.ComboBox()
        Me.txtNumNota = New System.Windows.Forms.ToolStripTextBox()
        Me.cboxTipoTributacao = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdbSim = New System.Windows.Forms.RadioButton()
        Me.rdbNao = New System.Windows.Forms.RadioButton()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cboxStatusNota = New System.Windows.Forms.ComboBox()
        Me.cboxAliquota = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnAdcDescricaoServ = New System.Windows.Forms.Button()
        Me.cboxCodServicos = New System.Windows.Forms.ComboBox()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.cmdGravarNFSe = New System.Windows.Forms.Button()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.btnUltimaNota = New System.Windows.Forms.ToolStripButton()
        Me.txtCPFCNPJ = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCodCliente = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtValorDeducoesNFSe = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtValorNFSe = New System.Windows.Forms.TextBox()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.txtDescricaoNota = New System.Windows.Forms.RichTextBox()
        Me.txtNomeCliente = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmdChamaBuscaCliente = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cmdBuscaPed = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCodPedido = New System.Windows.Forms.TextBox()
        Me.dgvProdutos = New System.Windows.Forms.DataGridView()
        Me.cmdLimpar = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnAdcDiscriminacao = New System.Windows.Forms.Button()
        Me.cboxDiscriminacaoServ = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.dgvProdutos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtNumSerie
        '
        Me.txtNumSerie.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold)
        Me.txtNumSerie.Name = "txtNumSerie"
        Me.txtNumSerie.ReadOnly = True
        Me.txtNumSerie.Size = New System.Drawing.Size(60, 49)
        Me.txtNumSerie.Text = "00000"
        '
        'cboxDescicaoServicos
        '
        Me.cboxDescicaoServicos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxDescicaoServicos.FormattingEnabled = True
        Me.cboxDescicaoServicos.Location = New System.Drawing.Point(14, 26)
        Me.cboxDescicaoServicos.Name = "cboxDescicaoServicos"
        Me.cboxDescicaoServicos.Size = New System.Drawing.Size(309, 21)
        Me.cboxDescicaoServicos.TabIndex = 5
        '
        'txtNumNota
        '
        Me.txtNumNota.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.txtNumNota.MaxLength = 12
        Me.txtNumNota.Name = "txtNumNota"
        Me.txtNumNota.Size = New System.Drawing.Size(175, 49)
        Me.txtNumNota.Text = "000000000000"
        '
        'cboxTipoTributacao
        '
        Me.cboxTipoTributacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxTipoTributacao.FormattingEnabled = True
        Me.cboxTipoTributacao.Location = New System.Drawing.Point(526, 26)
        Me.cboxTipoTributacao.Name = "cboxTipoTributacao"
        Me.cboxTipoTributacao.Size = New System.Drawing.Size(246, 21)
        Me.cboxTipoTributacao.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(529, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 13)
        Me.Label5.TabIndex = 49
        Me.Label5.Text = "Tipo de Tributação"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(463, 11)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 13)
        Me.Label19.TabIndex = 59
        Me.Label19.Text = "Aliquota %"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(781, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "Status Nota"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdbSim)
        Me.GroupBox1.Controls.Add(Me.rdbNao)
        Me.GroupBox1.Location = New System.Drawing.Point(719, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(149, 37)
        Me.GroupBox1.TabIndex = 52
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ISS Retido Pelo Tomador?"
        '
        'rdbSim
        '
        Me.rdbSim.AutoSize = True
        Me.rdbSim.Location = New System.Drawing.Point(8, 14)
        Me.rdbSim.Name = "rdbSim"
        Me.rdbSim.Size = New System.Drawing.Size(42, 17)
        Me.rdbSim.TabIndex = 1
        Me.rdbSim.TabStop = True
        Me.rdbSim.Text = "Sim"
        Me.rdbSim.UseVisualStyleBackColor = True
        '
        'rdbNao
        '
        Me.rdbNao.AutoSize = True
        Me.rdbNao.Location = New System.Drawing.Point(98, 14)
        Me.rdbNao.Name = "rdbNao"
        Me.rdbNao.Size = New System.Drawing.Size(45, 17)
        Me.rdbNao.TabIndex = 2
        Me.rdbNao.TabStop = True
        Me.rdbNao.Text = "Não"
        Me.rdbNao.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 11)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 13)
        Me.Label18.TabIndex = 58
        Me.Label18.Text = "Serviços Cadastrados"
        '
        'cboxStatusNota
        '
        Me.cboxStatusNota.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxStatusNota.FormattingEnabled = True
        Me.cboxStatusNota.Location = New System.Drawing.Point(778, 26)
        Me.cboxStatusNota.Name = "cboxStatusNota"
        Me.cboxStatusNota.Size = New System.Drawing.Size(103, 21)
        Me.cboxStatusNota.TabIndex = 10
        '
        'cboxAliquota
        '
        Me.cboxAliquota.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxAliquota.FormattingEnabled = True
        Me.cboxAliquota.Location = New System.Drawing.Point(462, 26)
        Me.cboxAliquota.Name = "cboxAliquota"
        Me.cboxAliquota.Size = New System.Drawing.Size(58, 21)
        Me.cboxAliquota.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(328, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 55
        Me.Label6.Text = "Código"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnAdcDescricaoServ)
        Me.GroupBox3.Controls.Add(Me.cboxTipoTributacao)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.cboxDescicaoServicos)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.cboxStatusNota)
        Me.GroupBox3.Controls.Add(Me.cboxAliquota)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.cboxCodServicos)
        Me.GroupBox3.Location = New System.Drawing.Point(-2, 345)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(897, 64)
        Me.GroupBox3.TabIndex = 60
        Me.GroupBox3.TabStop = False
        '
        'btnAdcDescricaoServ
        '
        Me.btnAdcDescricaoServ.FlatAppearance.BorderSize = 0
        Me.btnAdcDescricaoServ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdcDescricaoServ.Image = CType(resources.GetObject("btnAdcDescricaoServ.Image"), System.Drawing.Image)
        Me.btnAdcDescricaoServ.Location = New System.Drawing.Point(435, 26)
        Me.btnAdcDescricaoServ.Name = "btnAdcDescricaoServ"
        Me.btnAdcDescricaoServ.Size = New System.Drawing.Size(21, 23)
        Me.btnAdcDescricaoServ.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btnAdcDescricaoServ, "Cadastrar código de serviço")
        Me.btnAdcDescricaoServ.UseVisualStyleBackColor = True
        '
        'cboxCodServicos
        '
        Me.cboxCodServicos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxCodServicos.FormattingEnabled = True
        Me.cboxCodServicos.Location = New System.Drawing.Point(331, 26)
        Me.cboxCodServicos.Name = "cboxCodServicos"
        Me.cboxCodServicos.Size = New System.Drawing.Size(98, 21)
        Me.cboxCodServicos.TabIndex = 6
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Font = New System.Drawing.Font("Segoe UI", 22.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripLabel2.ForeColor = System.Drawing.Color.Red
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(69, 46)
        Me.ToolStripLabel2.Text = "  N°"
        '
        'cmdGravarNFSe
        '
        Me.cmdGravarNFSe.FlatAppearance.BorderSize = 0
        Me.cmdGravarNFSe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGravarNFSe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGravarNFSe.Image = CType(resources.GetObject("cmdGravarNFSe.Image"), System.Drawing.Image)
        Me.cmdGravarNFSe.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdGravarNFSe.Location = New System.Drawing.Point(913, 130)
        Me.cmdGravarNFSe.Name = "cmdGravarNFSe"
        Me.cmdGravarNFSe.Size = New System.Drawing.Size(102, 57)
        Me.cmdGravarNFSe.TabIndex = 16
        Me.cmdGravarNFSe.Text = "Gravar NFSe"
        Me.cmdGravarNFSe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdGravarNFSe.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdGravarNFSe.UseVisualStyleBackColor = True
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripLabel3.ForeColor = System.Drawing.Color.Red
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(180, 46)
        Me.ToolStripLabel3.Text = "                  Serie°"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.Color.SteelBlue
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripLabel3, Me.txtNumSerie, Me.ToolStripLabel2, Me.txtNumNota, Me.btnUltimaNota})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1048, 49)
        Me.ToolStrip1.TabIndex = 59
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Font = New System.Drawing.Font("Segoe UI", 20.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripLabel1.ForeColor = System.Drawing.Color.White
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(350, 46)
        Me.ToolStripLabel1.Text = "Gerando NFS-e                    "
        '
        'btnUltimaNota
        '
        Me.btnUltimaNota.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnUltimaNota.Image = CType(resources.GetObject("btnUltimaNota.Image"), System.Drawing.Image)
        Me.btnUltimaNota.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnUltimaNota.Name = "btnUltimaNota"
        Me.btnUltimaNota.Size = New System.Drawing.Size(23, 46)
        Me.btnUltimaNota.Text = "ToolStripButton1"
        Me.btnUltimaNota.ToolTipText = "proxima nota a ser gerada"
        '
        'txtCPFCNPJ
        '
        Me.txtCPFCNPJ.Location = New System.Drawing.Point(485, 29)
        Me.txtCPFCNPJ.Name = "txtCPFCNPJ"
        Me.txtCPFCNPJ.ReadOnly = True
        Me.txtCPFCNPJ.Size = New System.Drawing.Size(161, 20)
        Me.txtCPFCNPJ.TabIndex = 32
        Me.txtCPFCNPJ.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(482, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 13)
        Me.Label8.TabIndex = 33
        Me.Label8.Text = "CPF/CNPJ"
        '
        'txtCodCliente
        '
        Me.txtCodCliente.Location = New System.Drawing.Point(15, 29)
        Me.txtCodCliente.Name = "txtCodCliente"
        Me.txtCodCliente.Size = New System.Drawing.Size(97, 20)
        Me.txtCodCliente.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(910, 440)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(130, 13)
        Me.Label16.TabIndex = 41
        Me.Label16.Text = "Valor Total das Deduções"
        '
        'txtValorDeducoesNFSe
        '
        Me.txtValorDeducoesNFSe.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorDeducoesNFSe.Location = New System.Drawing.Point(913, 456)
        Me.txtValorDeducoesNFSe.Name = "txtValorDeducoesNFSe"
        Me.txtValorDeducoesNFSe.Size = New System.Drawing.Size(123, 29)
        Me.txtValorDeducoesNFSe.TabIndex = 14
        Me.txtValorDeducoesNFSe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(910, 505)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Valor da Nota"
        '
        'txtValorNFSe
        '
        Me.txtValorNFSe.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorNFSe.Location = New System.Drawing.Point(913, 521)
        Me.txtValorNFSe.Name = "txtValorNFSe"
        Me.txtValorNFSe.Size = New System.Drawing.Size(123, 29)
        Me.txtValorNFSe.TabIndex = 15
        Me.txtValorNFSe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdCancelar
        '
        Me.cmdCancelar.FlatAppearance.BorderSize = 0
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancelar.Image = CType(resources.GetObject("cmdCancelar.Image"), System.Drawing.Image)
        Me.cmdCancelar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCancelar.Location = New System.Drawing.Point(913, 286)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(102, 58)
        Me.cmdCancelar.TabIndex = 18
        Me.cmdCancelar.Text = "Sair"
        Me.cmdCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancelar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdCancelar.UseVisualStyleBackColor = True
        '
        'txtDescricaoNota
        '
        Me.txtDescricaoNota.Location = New System.Drawing.Point(12, 467)
        Me.txtDescricaoNota.Name = "txtDescricaoNota"
        Me.txtDescricaoNota.Size = New System.Drawing.Size(883, 85)
        Me.txtDescricaoNota.TabIndex = 13
        Me.txtDescricaoNota.Text = ""
        '
        'txtNomeCliente
        '
        Me.txtNomeCliente.Location = New System.Drawing.Point(122, 29)
        Me.txtNomeCliente.Name = "txtNomeCliente"
        Me.txtNomeCliente.ReadOnly = True
        Me.txtNomeCliente.Size = New System.Drawing.Size(348, 20)
        Me.txtNomeCliente.TabIndex = 3
        Me.txtNomeCliente.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Cliente"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtCPFCNPJ)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.txtCodCliente)
        Me.GroupBox4.Controls.Add(Me.cmdChamaBuscaCliente)
        Me.GroupBox4.Controls.Add(Me.GroupBox1)
        Me.GroupBox4.Controls.Add(Me.txtNomeCliente)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Location = New System.Drawing.Point(-2, 41)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(893, 64)
        Me.GroupBox4.TabIndex = 53
        Me.GroupBox4.TabStop = False
        '
        'cmdChamaBuscaCliente
        '
        Me.cmdChamaBuscaCliente.FlatAppearance.BorderSize = 0
        Me.cmdChamaBuscaCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdChamaBuscaCliente.ForeColor = System.Drawing.Color.Red
        Me.cmdChamaBuscaCliente.Image = My.Resources.Resources.Lupa__1_
        Me.cmdChamaBuscaCliente.Location = New System.Drawing.Point(652, 13)
        Me.cmdChamaBuscaCliente.Name = "cmdChamaBuscaCliente"
        Me.cmdChamaBuscaCliente.Size = New System.Drawing.Size(55, 38)
        Me.cmdChamaBuscaCliente.TabIndex = 1
        Me.cmdChamaBuscaCliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdChamaBuscaCliente, "Pesquisar Cliente")
        Me.cmdChamaBuscaCliente.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(119, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Nome Cliente/Tomador"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.Controls.Add(Me.cmdBuscaPed)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.txtCodPedido)
        Me.GroupBox5.Location = New System.Drawing.Point(0, 105)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(891, 51)
        Me.GroupBox5.TabIndex = 61
        Me.GroupBox5.TabStop = False
        '
        'cmdBuscaPed
        '
        Me.cmdBuscaPed.FlatAppearance.BorderSize = 0
        Me.cmdBuscaPed.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscaPed.Image = My.Resources.Resources.Lupa__1_
        Me.cmdBuscaPed.Location = New System.Drawing.Point(114, 9)
        Me.cmdBuscaPed.Name = "cmdBuscaPed"
        Me.cmdBuscaPed.Size = New System.Drawing.Size(55, 38)
        Me.cmdBuscaPed.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cmdBuscaPed, "Pesquisar pedido")
        Me.cmdBuscaPed.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 13)
        Me.Label9.TabIndex = 53
        Me.Label9.Text = "N° Pedido"
        '
        'txtCodPedido
        '
        Me.txtCodPedido.Location = New System.Drawing.Point(12, 25)
        Me.txtCodPedido.Name = "txtCodPedido"
        Me.txtCodPedido.Size = New System.Drawing.Size(95, 20)
        Me.txtCodPedido.TabIndex = 3
        '
        'dgvProdutos
        '
        Me.dgvProdutos.AllowUserToAddRows = False
        Me.dgvProdutos.AllowUserToDeleteRows = False
        Me.dgvProdutos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProdutos.Location = New System.Drawing.Point(13, 173)
        Me.dgvProdutos.Name = "dgvProdutos"
        Me.dgvProdutos.ReadOnly = True
        Me.dgvProdutos.RowHeadersVisible = False
        Me.dgvProdutos.Size = New System.Drawing.Size(882, 171)
        Me.dgvProdutos.TabIndex = 62
        '
        'cmdLimpar
        '
        Me.cmdLimpar.FlatAppearance.BorderSize = 0
        Me.cmdLimpar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLimpar.Image = CType(resources.GetObject("cmdLimpar.Image"), System.Drawing.Image)
        Me.cmdLimpar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdLimpar.Location = New System.Drawing.Point(913, 207)
        Me.cmdLimpar.Name = "cmdLimpar"
        Me.cmdLimpar.Size = New System.Drawing.Size(102, 55)
        Me.cmdLimpar.TabIndex = 17
        Me.cmdLimpar.Text = "Limpar campos"
        Me.cmdLimpar.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdLimpar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdLimpar.UseVisualStyleBackColor = True
        '
        'btnAdcDiscriminacao
        '
        Me.btnAdcDiscriminacao.FlatAppearance.BorderSize = 0
        Me.btnAdcDiscriminacao.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdcDiscriminacao.Image = CType(resources.GetObject("btnAdcDiscriminacao.Image"), System.Drawing.Image)
        Me.btnAdcDiscriminacao.Location = New System.Drawing.Point(844, 418)
        Me.btnAdcDiscriminacao.Name = "btnAdcDiscriminacao"
        Me.btnAdcDiscriminacao.Size = New System.Drawing.Size(43, 38)
        Me.btnAdcDiscriminacao.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btnAdcDiscriminacao, "inserir discriminação de serviço")
        Me.btnAdcDiscriminacao.UseVisualStyleBackColor = True
        '
        'cboxDiscriminacaoServ
        '
        Me.cboxDiscriminacaoServ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxDiscriminacaoServ.FormattingEnabled = True
        Me.cboxDiscriminacaoServ.Location = New System.Drawing.Point(13, 427)
        Me.cboxDiscriminacaoServ.Name = "cboxDiscriminacaoServ"
        Me.cboxDiscriminacaoServ.Size = New System.Drawing.Size(829, 21)
        Me.cboxDiscriminacaoServ.TabIndex = 11
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(9, 412)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(176, 13)
        Me.Label10.TabIndex = 61
        Me.Label10.Text = "Descrição de Serviços Cadastrados"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 451)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(112, 13)
        Me.Label7.TabIndex = 65
        Me.Label7.Text = "Serviço/Complemento"
        '
        'frmGeraNFSe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1048, 559)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnAdcDiscriminacao)
        Me.Controls.Add(Me.cboxDiscriminacaoServ)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmdLimpar)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.dgvProdutos)
        Me.Controls.Add(Me.txtValorDeducoesNFSe)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.txtValorNFSe)
        Me.Controls.Add(Me.cmdGravarNFSe)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.txtDescricaoNota)
        Me.Controls.Add(Me.GroupBox4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmGeraNFSe"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gerar NFS-e"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.dgvProdutos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtNumSerie As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents cboxDescicaoServicos As System.Windows.Forms.ComboBox
    Friend WithEvents txtNumNota As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents cboxTipoTributacao As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbSim As System.Windows.Forms.RadioButton
    Friend WithEvents rdbNao As System.Windows.Forms.RadioButton
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cboxStatusNota As System.Windows.Forms.ComboBox
    Friend WithEvents cboxAliquota As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cboxCodServicos As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmdGravarNFSe As System.Windows.Forms.Button
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtCPFCNPJ As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCodCliente As System.Windows.Forms.TextBox
    Friend WithEvents cmdChamaBuscaCliente As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtValorDeducoesNFSe As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtValorNFSe As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents txtDescricaoNota As System.Windows.Forms.RichTextBox
    Friend WithEvents txtNomeCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCodPedido As System.Windows.Forms.TextBox
    Friend WithEvents dgvProdutos As System.Windows.Forms.DataGridView
    Friend WithEvents cmdBuscaPed As System.Windows.Forms.Button
    Friend WithEvents cmdLimpar As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnUltimaNota As System.Windows.Forms.ToolStripButton
    Friend WithEvents cboxDiscriminacaoServ As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnAdcDiscriminacao As System.Windows.Forms.Button
    Friend WithEvents btnAdcDescricaoServ As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
