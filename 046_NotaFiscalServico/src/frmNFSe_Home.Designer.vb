<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNFSe_Home
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNFSe_Home))
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmdTransmiteNFSe = New System.Windows.Forms.Button()
        Me.cmdNovaNFSe = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblValorTotal = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnEnviarEmail = New System.Windows.Forms.Button()
        Me.cBoxTodasNotasCli = New System.Windows.Forms.CheckBox()
        Me.txtCodCliente = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtInicial = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dtFinal = New System.Windows.Forms.DateTimePicker()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdExcluirNFSe = New System.Windows.Forms.Button()
        Me.txtNotaFinal = New System.Windows.Forms.TextBox()
        Me.cmdGeraPDF = New System.Windows.Forms.Button()
        Me.cmdCancelamento = New System.Windows.Forms.Button()
        Me.txtNotaInicial = New System.Windows.Forms.TextBox()
        Me.dgvNFSe = New System.Windows.Forms.DataGridView()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.txtTomador = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtServico = New System.Windows.Forms.TextBox()
        Me.rtxtDescricaoServico = New System.Windows.Forms.RichTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCnpjTomador = New System.Windows.Forms.MaskedTextBox()
        Me.rTxtRetorno = New System.Windows.Forms.RichTextBox()
        Me.gbFiltro = New System.Windows.Forms.GroupBox()
        Me.rbTodas = New System.Windows.Forms.RadioButton()
        Me.rbCanceladas = New System.Windows.Forms.RadioButton()
        Me.rbTransmitidas = New System.Windows.Forms.RadioButton()
        Me.rbGeradas = New System.Windows.Forms.RadioButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdConfig = New System.Windows.Forms.Button()
        Me.cmdSair = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvNFSe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.gbFiltro.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdTransmiteNFSe
        '
        Me.cmdTransmiteNFSe.FlatAppearance.BorderSize = 0
        Me.cmdTransmiteNFSe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTransmiteNFSe.Image = CType(resources.GetObject("cmdTransmiteNFSe.Image"), System.Drawing.Image)
        Me.cmdTransmiteNFSe.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdTransmiteNFSe.Location = New System.Drawing.Point(114, 15)
        Me.cmdTransmiteNFSe.Name = "cmdTransmiteNFSe"
        Me.cmdTransmiteNFSe.Size = New System.Drawing.Size(92, 57)
        Me.cmdTransmiteNFSe.TabIndex = 32
        Me.cmdTransmiteNFSe.Text = "Transmitir"
        Me.cmdTransmiteNFSe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdTransmiteNFSe, "Transmitir nfs-e")
        Me.cmdTransmiteNFSe.UseVisualStyleBackColor = True
        '
        'cmdNovaNFSe
        '
        Me.cmdNovaNFSe.FlatAppearance.BorderSize = 0
        Me.cmdNovaNFSe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNovaNFSe.Image = CType(resources.GetObject("cmdNovaNFSe.Image"), System.Drawing.Image)
        Me.cmdNovaNFSe.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdNovaNFSe.Location = New System.Drawing.Point(8, 15)
        Me.cmdNovaNFSe.Name = "cmdNovaNFSe"
        Me.cmdNovaNFSe.Size = New System.Drawing.Size(92, 57)
        Me.cmdNovaNFSe.TabIndex = 45
        Me.cmdNovaNFSe.Text = "Gerar"
        Me.cmdNovaNFSe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdNovaNFSe, "Gerar nfs-e")
        Me.cmdNovaNFSe.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lblValorTotal)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.btnEnviarEmail)
        Me.GroupBox1.Controls.Add(Me.cBoxTodasNotasCli)
        Me.GroupBox1.Controls.Add(Me.txtCodCliente)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.dtInicial)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.dtFinal)
        Me.GroupBox1.Controls.Add(Me.cmdOk)
        Me.GroupBox1.Controls.Add(Me.cmdExcluirNFSe)
        Me.GroupBox1.Controls.Add(Me.txtNotaFinal)
        Me.GroupBox1.Controls.Add(Me.cmdGeraPDF)
        Me.GroupBox1.Controls.Add(Me.cmdCancelamento)
        Me.GroupBox1.Controls.Add(Me.cmdNovaNFSe)
        Me.GroupBox1.Controls.Add(Me.txtNotaInicial)
        Me.GroupBox1.Controls.Add(Me.cmdTransmiteNFSe)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(5, 50)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1025, 85)
        Me.GroupBox1.TabIndex = 51
        Me.GroupBox1.TabStop = False
        '
        'lblValorTotal
        '
        Me.lblValorTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblValorTotal.AutoSize = True
        Me.lblValorTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorTotal.ForeColor = System.Drawing.Color.Red
        Me.lblValorTotal.Location = New System.Drawing.Point(914, 61)
        Me.lblValorTotal.Name = "lblValorTotal"
        Me.lblValorTotal.Size = New System.Drawing.Size(16, 18)
        Me.lblValorTotal.TabIndex = 76
        Me.lblValorTotal.Text = "0"
        Me.lblValorTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(885, 57)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(23, 26)
        Me.Button1.TabIndex = 75
        Me.ToolTip1.SetToolTip(Me.Button1, "Limpar filtro")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnEnviarEmail
        '
        Me.btnEnviarEmail.FlatAppearance.BorderSize = 0
        Me.btnEnviarEmail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEnviarEmail.Image = CType(resources.GetObject("btnEnviarEmail.Image"), System.Drawing.Image)
        Me.btnEnviarEmail.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnEnviarEmail.Location = New System.Drawing.Point(535, 15)
        Me.btnEnviarEmail.Name = "btnEnviarEmail"
        Me.btnEnviarEmail.Size = New System.Drawing.Size(92, 57)
        Me.btnEnviarEmail.TabIndex = 74
        Me.btnEnviarEmail.Text = "Enviar"
        Me.btnEnviarEmail.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnEnviarEmail, "Enviar por e-mail")
        Me.btnEnviarEmail.UseVisualStyleBackColor = True
        '
        'cBoxTodasNotasCli
        '
        Me.cBoxTodasNotasCli.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cBoxTodasNotasCli.AutoSize = True
        Me.cBoxTodasNotasCli.Location = New System.Drawing.Point(823, 64)
        Me.cBoxTodasNotasCli.Name = "cBoxTodasNotasCli"
        Me.cBoxTodasNotasCli.Size = New System.Drawing.Size(56, 17)
        Me.cBoxTodasNotasCli.TabIndex = 73
        Me.cBoxTodasNotasCli.Text = "Todas"
        Me.ToolTip1.SetToolTip(Me.cBoxTodasNotasCli, "Filtra todas notas do cliente")
        Me.cBoxTodasNotasCli.UseVisualStyleBackColor = True
        '
        'txtCodCliente
        '
        Me.txtCodCliente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCodCliente.Location = New System.Drawing.Point(722, 61)
        Me.txtCodCliente.Name = "txtCodCliente"
        Me.txtCodCliente.Size = New System.Drawing.Size(95, 20)
        Me.txtCodCliente.TabIndex = 72
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(656, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 71
        Me.Label9.Text = "Cliente"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(819, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 13)
        Me.Label8.TabIndex = 70
        Me.Label8.Text = "Data Inicial"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(819, 41)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 13)
        Me.Label7.TabIndex = 69
        Me.Label7.Text = "Data Final"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(656, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 68
        Me.Label6.Text = "Nota Final"
        '
        'dtInicial
        '
        Me.dtInicial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtInicial.Location = New System.Drawing.Point(880, 12)
        Me.dtInicial.Name = "dtInicial"
        Me.dtInicial.Size = New System.Drawing.Size(95, 20)
        Me.dtInicial.TabIndex = 53
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(656, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 67
        Me.Label5.Text = "Nota Inicial"
        '
        'dtFinal
        '
        Me.dtFinal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFinal.Location = New System.Drawing.Point(880, 37)
        Me.dtFinal.Name = "dtFinal"
        Me.dtFinal.Size = New System.Drawing.Size(95, 20)
        Me.dtFinal.TabIndex = 54
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.FlatAppearance.BorderSize = 0
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.Location = New System.Drawing.Point(973, 12)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(46, 48)
        Me.cmdOk.TabIndex = 52
        Me.ToolTip1.SetToolTip(Me.cmdOk, "Filtrar nfs-e")
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdExcluirNFSe
        '
        Me.cmdExcluirNFSe.FlatAppearance.BorderSize = 0
        Me.cmdExcluirNFSe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExcluirNFSe.Image = CType(resources.GetObject("cmdExcluirNFSe.Image"), System.Drawing.Image)
        Me.cmdExcluirNFSe.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExcluirNFSe.Location = New System.Drawing.Point(432, 15)
        Me.cmdExcluirNFSe.Name = "cmdExcluirNFSe"
        Me.cmdExcluirNFSe.Size = New System.Drawing.Size(92, 57)
        Me.cmdExcluirNFSe.TabIndex = 48
        Me.cmdExcluirNFSe.Text = "Excluir"
        Me.cmdExcluirNFSe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdExcluirNFSe, "Excluir nfs-e")
        Me.cmdExcluirNFSe.UseVisualStyleBackColor = True
        '
        'txtNotaFinal
        '
        Me.txtNotaFinal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNotaFinal.Location = New System.Drawing.Point(722, 37)
        Me.txtNotaFinal.Name = "txtNotaFinal"
        Me.txtNotaFinal.Size = New System.Drawing.Size(95, 20)
        Me.txtNotaFinal.TabIndex = 56
        Me.txtNotaFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdGeraPDF
        '
        Me.cmdGeraPDF.FlatAppearance.BorderSize = 0
        Me.cmdGeraPDF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGeraPDF.Image = CType(resources.GetObject("cmdGeraPDF.Image"), System.Drawing.Image)
        Me.cmdGeraPDF.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdGeraPDF.Location = New System.Drawing.Point(228, 7)
        Me.cmdGeraPDF.Name = "cmdGeraPDF"
        Me.cmdGeraPDF.Size = New System.Drawing.Size(92, 67)
        Me.cmdGeraPDF.TabIndex = 47
        Me.cmdGeraPDF.Text = "Gerar PDF"
        Me.cmdGeraPDF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdGeraPDF, "Gerar pdf")
        Me.cmdGeraPDF.UseVisualStyleBackColor = True
        '
        'cmdCancelamento
        '
        Me.cmdCancelamento.FlatAppearance.BorderSize = 0
        Me.cmdCancelamento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancelamento.Image = CType(resources.GetObject("cmdCancelamento.Image"), System.Drawing.Image)
        Me.cmdCancelamento.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCancelamento.Location = New System.Drawing.Point(326, 15)
        Me.cmdCancelamento.Name = "cmdCancelamento"
        Me.cmdCancelamento.Size = New System.Drawing.Size(92, 57)
        Me.cmdCancelamento.TabIndex = 46
        Me.cmdCancelamento.Text = "Cancelar"
        Me.cmdCancelamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdCancelamento, "Cancelar nfs-e")
        Me.cmdCancelamento.UseVisualStyleBackColor = True
        '
        'txtNotaInicial
        '
        Me.txtNotaInicial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNotaInicial.Location = New System.Drawing.Point(722, 12)
        Me.txtNotaInicial.Name = "txtNotaInicial"
        Me.txtNotaInicial.Size = New System.Drawing.Size(95, 20)
        Me.txtNotaInicial.TabIndex = 55
        Me.txtNotaInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dgvNFSe
        '
        Me.dgvNFSe.AllowUserToAddRows = False
        Me.dgvNFSe.AllowUserToDeleteRows = False
        Me.dgvNFSe.AllowUserToResizeRows = False
        Me.dgvNFSe.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNFSe.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.dgvNFSe.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvNFSe.DefaultCellStyle = DataGridViewCellStyle19
        Me.dgvNFSe.Location = New System.Drawing.Point(12, 153)
        Me.dgvNFSe.MultiSelect = False
        Me.dgvNFSe.Name = "dgvNFSe"
        Me.dgvNFSe.ReadOnly = True
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNFSe.RowHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.dgvNFSe.RowHeadersVisible = False
        Me.dgvNFSe.Size = New System.Drawing.Size(680, 325)
        Me.dgvNFSe.TabIndex = 50
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Font = New System.Drawing.Font("Segoe UI", 20.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripLabel1.ForeColor = System.Drawing.Color.White
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(260, 46)
        Me.ToolStripLabel1.Text = "Nota Fiscal Serviço"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.Color.SteelBlue
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1048, 49)
        Me.ToolStrip1.TabIndex = 48
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'txtTomador
        '
        Me.txtTomador.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTomador.Location = New System.Drawing.Point(701, 168)
        Me.txtTomador.Name = "txtTomador"
        Me.txtTomador.ReadOnly = True
        Me.txtTomador.Size = New System.Drawing.Size(330, 20)
        Me.txtTomador.TabIndex = 56
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(698, 153)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "Tomador"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(698, 192)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 59
        Me.Label2.Text = "CPF/CNPJ"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(698, 276)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 61
        Me.Label3.Text = "Tipo de Serviço"
        '
        'txtServico
        '
        Me.txtServico.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtServico.Location = New System.Drawing.Point(701, 291)
        Me.txtServico.Multiline = True
        Me.txtServico.Name = "txtServico"
        Me.txtServico.ReadOnly = True
        Me.txtServico.Size = New System.Drawing.Size(329, 57)
        Me.txtServico.TabIndex = 60
        '
        'rtxtDescricaoServico
        '
        Me.rtxtDescricaoServico.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtxtDescricaoServico.Location = New System.Drawing.Point(701, 367)
        Me.rtxtDescricaoServico.Name = "rtxtDescricaoServico"
        Me.rtxtDescricaoServico.ReadOnly = True
        Me.rtxtDescricaoServico.Size = New System.Drawing.Size(329, 111)
        Me.rtxtDescricaoServico.TabIndex = 62
        Me.rtxtDescricaoServico.Text = ""
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(698, 351)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 63
        Me.Label4.Text = "Descrição Serviço"
        '
        'txtCnpjTomador
        '
        Me.txtCnpjTomador.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCnpjTomador.Location = New System.Drawing.Point(701, 207)
        Me.txtCnpjTomador.Name = "txtCnpjTomador"
        Me.txtCnpjTomador.ReadOnly = True
        Me.txtCnpjTomador.Size = New System.Drawing.Size(142, 20)
        Me.txtCnpjTomador.TabIndex = 64
        '
        'rTxtRetorno
        '
        Me.rTxtRetorno.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rTxtRetorno.Location = New System.Drawing.Point(12, 484)
        Me.rTxtRetorno.Name = "rTxtRetorno"
        Me.rTxtRetorno.ReadOnly = True
        Me.rTxtRetorno.Size = New System.Drawing.Size(1019, 119)
        Me.rTxtRetorno.TabIndex = 65
        Me.rTxtRetorno.Text = ""
        '
        'gbFiltro
        '
        Me.gbFiltro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbFiltro.BackColor = System.Drawing.Color.SteelBlue
        Me.gbFiltro.Controls.Add(Me.rbTodas)
        Me.gbFiltro.Controls.Add(Me.rbCanceladas)
        Me.gbFiltro.Controls.Add(Me.rbTransmitidas)
        Me.gbFiltro.Controls.Add(Me.rbGeradas)
        Me.gbFiltro.Location = New System.Drawing.Point(556, 2)
        Me.gbFiltro.Name = "gbFiltro"
        Me.gbFiltro.Size = New System.Drawing.Size(374, 42)
        Me.gbFiltro.TabIndex = 67
        Me.gbFiltro.TabStop = False
        Me.gbFiltro.Text = "Filtro"
        '
        'rbTodas
        '
        Me.rbTodas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbTodas.AutoSize = True
        Me.rbTodas.Checked = True
        Me.rbTodas.Location = New System.Drawing.Point(13, 16)
        Me.rbTodas.Name = "rbTodas"
        Me.rbTodas.Size = New System.Drawing.Size(55, 17)
        Me.rbTodas.TabIndex = 3
        Me.rbTodas.TabStop = True
        Me.rbTodas.Text = "Todas"
        Me.rbTodas.UseVisualStyleBackColor = True
        '
        'rbCanceladas
        '
        Me.rbCanceladas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbCanceladas.AutoSize = True
        Me.rbCanceladas.Location = New System.Drawing.Point(286, 16)
        Me.rbCanceladas.Name = "rbCanceladas"
        Me.rbCanceladas.Size = New System.Drawing.Size(81, 17)
        Me.rbCanceladas.TabIndex = 2
        Me.rbCanceladas.TabStop = True
        Me.rbCanceladas.Text = "Canceladas"
        Me.rbCanceladas.UseVisualStyleBackColor = True
        '
        'rbTransmitidas
        '
        Me.rbTransmitidas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbTransmitidas.AutoSize = True
        Me.rbTransmitidas.Location = New System.Drawing.Point(179, 16)
        Me.rbTransmitidas.Name = "rbTransmitidas"
        Me.rbTransmitidas.Size = New System.Drawing.Size(84, 17)
        Me.rbTransmitidas.TabIndex = 1
        Me.rbTransmitidas.TabStop = True
        Me.rbTransmitidas.Text = "Transmitidas"
        Me.rbTransmitidas.UseVisualStyleBackColor = True
        '
        'rbGeradas
        '
        Me.rbGeradas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbGeradas.AutoSize = True
        Me.rbGeradas.Location = New System.Drawing.Point(91, 16)
        Me.rbGeradas.Name = "rbGeradas"
        Me.rbGeradas.Size = New System.Drawing.Size(65, 17)
        Me.rbGeradas.TabIndex = 0
        Me.rbGeradas.TabStop = True
        Me.rbGeradas.Text = "Geradas"
        Me.rbGeradas.UseVisualStyleBackColor = True
        '
        'cmdConfig
        '
        Me.cmdConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConfig.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdConfig.FlatAppearance.BorderSize = 0
        Me.cmdConfig.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdConfig.ForeColor = System.Drawing.Color.Transparent
        Me.cmdConfig.Image = CType(resources.GetObject("cmdConfig.Image"), System.Drawing.Image)
        Me.cmdConfig.Location = New System.Drawing.Point(937, 2)
        Me.cmdConfig.Name = "cmdConfig"
        Me.cmdConfig.Size = New System.Drawing.Size(51, 45)
        Me.cmdConfig.TabIndex = 66
        Me.ToolTip1.SetToolTip(Me.cmdConfig, "Configurações")
        Me.cmdConfig.UseVisualStyleBackColor = True
        '
        'cmdSair
        '
        Me.cmdSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSair.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdSair.FlatAppearance.BorderSize = 0
        Me.cmdSair.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSair.ForeColor = System.Drawing.Color.Transparent
        Me.cmdSair.Image = CType(resources.GetObject("cmdSair.Image"), System.Drawing.Image)
        Me.cmdSair.Location = New System.Drawing.Point(992, 2)
        Me.cmdSair.Name = "cmdSair"
        Me.cmdSair.Size = New System.Drawing.Size(51, 45)
        Me.cmdSair.TabIndex = 70
        Me.ToolTip1.SetToolTip(Me.cmdSair, "Configurações")
        Me.cmdSair.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(698, 230)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 13)
        Me.Label10.TabIndex = 68
        Me.Label10.Text = "E-mail"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.Location = New System.Drawing.Point(701, 246)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(330, 20)
        Me.txtEmail.TabIndex = 69
        '
        'frmNFSe_Home
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1048, 615)
        Me.Controls.Add(Me.cmdSair)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.gbFiltro)
        Me.Controls.Add(Me.cmdConfig)
        Me.Controls.Add(Me.rTxtRetorno)
        Me.Controls.Add(Me.txtCnpjTomador)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.rtxtDescricaoServico)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtServico)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtTomador)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.dgvNFSe)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmNFSe_Home"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NFS-e"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvNFSe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gbFiltro.ResumeLayout(False)
        Me.gbFiltro.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdTransmiteNFSe As System.Windows.Forms.Button
    Friend WithEvents cmdNovaNFSe As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvNFSe As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents dtInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtNotaFinal As System.Windows.Forms.TextBox
    Friend WithEvents txtNotaInicial As System.Windows.Forms.TextBox
    Friend WithEvents txtTomador As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtServico As System.Windows.Forms.TextBox
    Friend WithEvents rtxtDescricaoServico As System.Windows.Forms.RichTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCnpjTomador As System.Windows.Forms.MaskedTextBox
    Friend WithEvents cmdCancelamento As System.Windows.Forms.Button
    Friend WithEvents rTxtRetorno As System.Windows.Forms.RichTextBox
    Friend WithEvents cmdGeraPDF As System.Windows.Forms.Button
    Friend WithEvents cmdExcluirNFSe As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents gbFiltro As System.Windows.Forms.GroupBox
    Friend WithEvents rbTodas As System.Windows.Forms.RadioButton
    Friend WithEvents rbCanceladas As System.Windows.Forms.RadioButton
    Friend WithEvents rbTransmitidas As System.Windows.Forms.RadioButton
    Friend WithEvents rbGeradas As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtCodCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cBoxTodasNotasCli As System.Windows.Forms.CheckBox
    Friend WithEvents btnEnviarEmail As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cmdConfig As System.Windows.Forms.Button
    Friend WithEvents cmdSair As System.Windows.Forms.Button
    Friend WithEvents lblValorTotal As System.Windows.Forms.Label
End Class
