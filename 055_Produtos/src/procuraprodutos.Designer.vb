<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class procuraprodutos
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents txtEntrada As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSaída As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CheckProcurarComplemento As System.Windows.Forms.CheckBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents LabelEstoqueLojas As System.Windows.Forms.Label
    Friend WithEvents CheckListarZero As System.Windows.Forms.CheckBox

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(procuraprodutos))
        Me.CheckNaoListarZero = New System.Windows.Forms.CheckBox()
        Me.CheckProcurarREFCodBarras = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btLimpar = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtLinha = New System.Windows.Forms.ComboBox()
        Me.txtSetor = New System.Windows.Forms.ComboBox()
        Me.txtProcurarPor = New System.Windows.Forms.TextBox()
        Me.txtmarca = New System.Windows.Forms.ComboBox()
        Me.btProcurar = New System.Windows.Forms.Button()
        Me.CheckProcurarOBS = New System.Windows.Forms.CheckBox()
        Me.DataGridViewProcuraProduto = New System.Windows.Forms.DataGridView()
        Me.Inativos = New System.Windows.Forms.CheckBox()
        Me.CheckNegativos = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DataGridViewServiços = New System.Windows.Forms.DataGridView()
        Me.txtObs = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtEntrada = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSaída = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CheckProcurarComplemento = New System.Windows.Forms.CheckBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.LabelEstoqueLojas = New System.Windows.Forms.Label()
        Me.CheckListarZero = New System.Windows.Forms.CheckBox()
        CType(Me.DataGridViewProcuraProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewServiços, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CheckNaoListarZero
        '
        Me.CheckNaoListarZero.ForeColor = System.Drawing.Color.Blue
        Me.CheckNaoListarZero.Location = New System.Drawing.Point(8, 292)
        Me.CheckNaoListarZero.Name = "CheckNaoListarZero"
        Me.CheckNaoListarZero.Size = New System.Drawing.Size(152, 17)
        Me.CheckNaoListarZero.TabIndex = 8
        Me.CheckNaoListarZero.Text = "Não Listar Estoque Zero"
        '
        'CheckProcurarREFCodBarras
        '
        Me.CheckProcurarREFCodBarras.ForeColor = System.Drawing.Color.Blue
        Me.CheckProcurarREFCodBarras.Location = New System.Drawing.Point(8, 248)
        Me.CheckProcurarREFCodBarras.Name = "CheckProcurarREFCodBarras"
        Me.CheckProcurarREFCodBarras.Size = New System.Drawing.Size(160, 16)
        Me.CheckProcurarREFCodBarras.TabIndex = 7
        Me.CheckProcurarREFCodBarras.Text = "Procurar em Ref/CdBarras"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(8, 87)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 14)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Marca"
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(9, 133)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Procurar Por..."
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(8, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Linha"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(7, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 14)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Setor"
        '
        'btLimpar
        '
        Me.btLimpar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btLimpar.ImageIndex = 1
        Me.btLimpar.ImageList = Me.ImageList1
        Me.btLimpar.Location = New System.Drawing.Point(8, 173)
        Me.btLimpar.Name = "btLimpar"
        Me.btLimpar.Size = New System.Drawing.Size(116, 46)
        Me.btLimpar.TabIndex = 4
        Me.btLimpar.Text = "Limpar F5"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Procurar.ico")
        Me.ImageList1.Images.SetKeyName(1, "limpar.ico")
        Me.ImageList1.Images.SetKeyName(2, "Localizar.ico")
        '
        'txtLinha
        '
        Me.txtLinha.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtLinha.DropDownWidth = 160
        Me.txtLinha.Location = New System.Drawing.Point(8, 23)
        Me.txtLinha.Name = "txtLinha"
        Me.txtLinha.Size = New System.Drawing.Size(231, 21)
        Me.txtLinha.Sorted = True
        Me.txtLinha.TabIndex = 1
        '
        'txtSetor
        '
        Me.txtSetor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtSetor.DropDownWidth = 160
        Me.txtSetor.Location = New System.Drawing.Point(8, 63)
        Me.txtSetor.Name = "txtSetor"
        Me.txtSetor.Size = New System.Drawing.Size(231, 21)
        Me.txtSetor.Sorted = True
        Me.txtSetor.TabIndex = 2
        '
        'txtProcurarPor
        '
        Me.txtProcurarPor.Location = New System.Drawing.Point(8, 150)
        Me.txtProcurarPor.Name = "txtProcurarPor"
        Me.txtProcurarPor.Size = New System.Drawing.Size(231, 20)
        Me.txtProcurarPor.TabIndex = 0
        '
        'txtmarca
        '
        Me.txtmarca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtmarca.DropDownWidth = 160
        Me.txtmarca.Location = New System.Drawing.Point(8, 105)
        Me.txtmarca.Name = "txtmarca"
        Me.txtmarca.Size = New System.Drawing.Size(231, 21)
        Me.txtmarca.Sorted = True
        Me.txtmarca.TabIndex = 3
        '
        'btProcurar
        '
        Me.btProcurar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btProcurar.ImageKey = "Localizar.ico"
        Me.btProcurar.ImageList = Me.ImageList1
        Me.btProcurar.Location = New System.Drawing.Point(123, 173)
        Me.btProcurar.Name = "btProcurar"
        Me.btProcurar.Size = New System.Drawing.Size(116, 46)
        Me.btProcurar.TabIndex = 1
        Me.btProcurar.Text = "Procurar"
        '
        'CheckProcurarOBS
        '
        Me.CheckProcurarOBS.ForeColor = System.Drawing.Color.Blue
        Me.CheckProcurarOBS.Location = New System.Drawing.Point(8, 226)
        Me.CheckProcurarOBS.Name = "CheckProcurarOBS"
        Me.CheckProcurarOBS.Size = New System.Drawing.Size(152, 16)
        Me.CheckProcurarOBS.TabIndex = 6
        Me.CheckProcurarOBS.Text = "Procurar em Observação"
        '
        'DataGridViewProcuraProduto
        '
        Me.DataGridViewProcuraProduto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewProcuraProduto.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewProcuraProduto.Location = New System.Drawing.Point(245, 7)
        Me.DataGridViewProcuraProduto.Name = "DataGridViewProcuraProduto"
        Me.DataGridViewProcuraProduto.ReadOnly = True
        Me.DataGridViewProcuraProduto.RowHeadersVisible = False
        Me.DataGridViewProcuraProduto.RowTemplate.Height = 30
        Me.DataGridViewProcuraProduto.Size = New System.Drawing.Size(883, 550)
        Me.DataGridViewProcuraProduto.TabIndex = 9
        '
        'Inativos
        '
        Me.Inativos.ForeColor = System.Drawing.Color.Blue
        Me.Inativos.Location = New System.Drawing.Point(8, 338)
        Me.Inativos.Name = "Inativos"
        Me.Inativos.Size = New System.Drawing.Size(152, 16)
        Me.Inativos.TabIndex = 16
        Me.Inativos.Text = "Não Listar Inativos"
        '
        'CheckNegativos
        '
        Me.CheckNegativos.ForeColor = System.Drawing.Color.Blue
        Me.CheckNegativos.Location = New System.Drawing.Point(8, 360)
        Me.CheckNegativos.Name = "CheckNegativos"
        Me.CheckNegativos.Size = New System.Drawing.Size(152, 16)
        Me.CheckNegativos.TabIndex = 17
        Me.CheckNegativos.Text = "Listar Estoque Negativo"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(8, 441)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(210, 206)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 18
        Me.PictureBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(8, 406)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(40, 29)
        Me.Button1.TabIndex = 19
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DataGridViewServiços
        '
        Me.DataGridViewServiços.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewServiços.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewServiços.Location = New System.Drawing.Point(245, 315)
        Me.DataGridViewServiços.Name = "DataGridViewServiços"
        Me.DataGridViewServiços.ReadOnly = True
        Me.DataGridViewServiços.RowHeadersVisible = False
        Me.DataGridViewServiços.Size = New System.Drawing.Size(602, 242)
        Me.DataGridViewServiços.TabIndex = 20
        '
        'txtObs
        '
        Me.txtObs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtObs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObs.ForeColor = System.Drawing.Color.Red
        Me.txtObs.Location = New System.Drawing.Point(245, 584)
        Me.txtObs.Multiline = True
        Me.txtObs.Name = "txtObs"
        Me.txtObs.Size = New System.Drawing.Size(883, 55)
        Me.txtObs.TabIndex = 22
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(242, 568)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 13)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "Observações"
        '
        'txtEntrada
        '
        Me.txtEntrada.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEntrada.Location = New System.Drawing.Point(980, 342)
        Me.txtEntrada.Name = "txtEntrada"
        Me.txtEntrada.Size = New System.Drawing.Size(69, 20)
        Me.txtEntrada.TabIndex = 24
        Me.txtEntrada.Visible = False
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(912, 346)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 16)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Entrada:"
        Me.Label7.Visible = False
        '
        'txtSaída
        '
        Me.txtSaída.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSaída.Location = New System.Drawing.Point(980, 368)
        Me.txtSaída.Name = "txtSaída"
        Me.txtSaída.Size = New System.Drawing.Size(69, 20)
        Me.txtSaída.TabIndex = 26
        Me.txtSaída.Visible = False
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(912, 372)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 16)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Saída:"
        Me.Label8.Visible = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Image = My.Resources.Resources.Confirma
        Me.Button2.Location = New System.Drawing.Point(980, 394)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(69, 63)
        Me.Button2.TabIndex = 28
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'CheckProcurarComplemento
        '
        Me.CheckProcurarComplemento.ForeColor = System.Drawing.Color.Blue
        Me.CheckProcurarComplemento.Location = New System.Drawing.Point(8, 270)
        Me.CheckProcurarComplemento.Name = "CheckProcurarComplemento"
        Me.CheckProcurarComplemento.Size = New System.Drawing.Size(160, 16)
        Me.CheckProcurarComplemento.TabIndex = 29
        Me.CheckProcurarComplemento.Text = "Procurar em Complemento"
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(199, 225)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(40, 39)
        Me.Button3.TabIndex = 30
        Me.Button3.UseVisualStyleBackColor = True
        '
        'LabelEstoqueLojas
        '
        Me.LabelEstoqueLojas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelEstoqueLojas.AutoSize = True
        Me.LabelEstoqueLojas.ForeColor = System.Drawing.Color.Blue
        Me.LabelEstoqueLojas.Location = New System.Drawing.Point(1031, 560)
        Me.LabelEstoqueLojas.Name = "LabelEstoqueLojas"
        Me.LabelEstoqueLojas.Size = New System.Drawing.Size(97, 13)
        Me.LabelEstoqueLojas.TabIndex = 31
        Me.LabelEstoqueLojas.Text = "F2 = estoque Lojas"
        Me.LabelEstoqueLojas.Visible = False
        '
        'CheckListarZero
        '
        Me.CheckListarZero.ForeColor = System.Drawing.Color.Blue
        Me.CheckListarZero.Location = New System.Drawing.Point(8, 315)
        Me.CheckListarZero.Name = "CheckListarZero"
        Me.CheckListarZero.Size = New System.Drawing.Size(184, 17)
        Me.CheckListarZero.TabIndex = 32
        Me.CheckListarZero.Text = "Listar Somente Estoque Zero"
        '
        'procuraprodutos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1128, 651)
        Me.Controls.Add(Me.CheckListarZero)
        Me.Controls.Add(Me.LabelEstoqueLojas)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.CheckProcurarComplemento)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtSaída)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtEntrada)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtObs)
        Me.Controls.Add(Me.DataGridViewServiços)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.CheckNegativos)
        Me.Controls.Add(Me.Inativos)
        Me.Controls.Add(Me.DataGridViewProcuraProduto)
        Me.Controls.Add(Me.CheckNaoListarZero)
        Me.Controls.Add(Me.CheckProcurarREFCodBarras)
        Me.Controls.Add(Me.CheckProcurarOBS)
        Me.Controls.Add(Me.btProcurar)
        Me.Controls.Add(Me.btLimpar)
        Me.Controls.Add(Me.txtProcurarPor)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtmarca)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtSetor)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtLinha)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "procuraprodutos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Procura"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridViewProcuraProduto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewServiços, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtmarca As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckNaoListarZero As System.Windows.Forms.CheckBox
    Friend WithEvents CheckProcurarREFCodBarras As System.Windows.Forms.CheckBox
    Friend WithEvents btLimpar As System.Windows.Forms.Button
    Friend WithEvents txtLinha As System.Windows.Forms.ComboBox
    Friend WithEvents txtSetor As System.Windows.Forms.ComboBox
    Friend WithEvents txtProcurarPor As System.Windows.Forms.TextBox
    Friend WithEvents btProcurar As System.Windows.Forms.Button
    Friend WithEvents CheckProcurarOBS As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridViewProcuraProduto As System.Windows.Forms.DataGridView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Inativos As System.Windows.Forms.CheckBox
    Friend WithEvents CheckNegativos As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DataGridViewServiços As System.Windows.Forms.DataGridView
    Friend WithEvents txtObs As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
