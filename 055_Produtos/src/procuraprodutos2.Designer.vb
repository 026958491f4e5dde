<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class procuraprodutos2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtProcurarPor As System.Windows.Forms.TextBox
    Friend WithEvents DataGridViewProcuraProduto As System.Windows.Forms.DataGridView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboClassificar As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(procuraprodutos2))
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtProcurarPor = New System.Windows.Forms.TextBox()
        Me.DataGridViewProcuraProduto = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboClassificar = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.DataGridViewProcuraProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(246, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Procurar :"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Procurar.ico")
        Me.ImageList1.Images.SetKeyName(1, "limpar.ico")
        Me.ImageList1.Images.SetKeyName(2, "Localizar.ico")
        '
        'txtProcurarPor
        '
        Me.txtProcurarPor.Location = New System.Drawing.Point(245, 24)
        Me.txtProcurarPor.Name = "txtProcurarPor"
        Me.txtProcurarPor.Size = New System.Drawing.Size(292, 20)
        Me.txtProcurarPor.TabIndex = 0
        '
        'DataGridViewProcuraProduto
        '
        Me.DataGridViewProcuraProduto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewProcuraProduto.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewProcuraProduto.Location = New System.Drawing.Point(-1, 50)
        Me.DataGridViewProcuraProduto.Name = "DataGridViewProcuraProduto"
        Me.DataGridViewProcuraProduto.ReadOnly = True
        Me.DataGridViewProcuraProduto.RowHeadersVisible = False
        Me.DataGridViewProcuraProduto.RowTemplate.Height = 30
        Me.DataGridViewProcuraProduto.Size = New System.Drawing.Size(1133, 545)
        Me.DataGridViewProcuraProduto.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(8, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Classificar :"
        '
        'ComboClassificar
        '
        Me.ComboClassificar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboClassificar.DropDownWidth = 160
        Me.ComboClassificar.Location = New System.Drawing.Point(8, 23)
        Me.ComboClassificar.Name = "ComboClassificar"
        Me.ComboClassificar.Size = New System.Drawing.Size(231, 21)
        Me.ComboClassificar.Sorted = True
        Me.ComboClassificar.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(543, 22)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Pesquisar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'procuraprodutos2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1128, 595)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DataGridViewProcuraProduto)
        Me.Controls.Add(Me.txtProcurarPor)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ComboClassificar)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "procuraprodutos2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Procura"
        CType(Me.DataGridViewProcuraProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
