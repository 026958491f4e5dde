<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class procuraprodutos
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtmarca As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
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
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btProcurar = New System.Windows.Forms.Button()
        Me.CheckProcurarOBS = New System.Windows.Forms.CheckBox()
        Me.DataGridViewProcuraProduto = New System.Windows.Forms.DataGridView()
        CType(Me.DataGridViewProcuraProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CheckNaoListarZero
        '
        Me.CheckNaoListarZero.ForeColor = System.Drawing.Color.Blue
        Me.CheckNaoListarZero.Location = New System.Drawing.Point(8, 270)
        Me.CheckNaoListarZero.Name = "CheckNaoListarZero"
        Me.CheckNaoListarZero.Size = New System.Drawing.Size(152, 24)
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
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(837, 626)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 16)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Total em Estoque"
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
        Me.DataGridViewProcuraProduto.Size = New System.Drawing.Size(883, 616)
        Me.DataGridViewProcuraProduto.TabIndex = 9
        '
        'procuraprodutos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1128, 651)
        Me.Controls.Add(Me.DataGridViewProcuraProduto)
        Me.Controls.Add(Me.Label6)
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
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Procura"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridViewProcuraProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
