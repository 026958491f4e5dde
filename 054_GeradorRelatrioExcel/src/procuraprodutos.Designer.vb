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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btLimpar As System.Windows.Forms.Button
    Friend WithEvents txtProcurarPor As System.Windows.Forms.TextBox
    Friend WithEvents btProcurar As System.Windows.Forms.Button
    Friend WithEvents DataGridViewProcuraProduto As System.Windows.Forms.DataGridView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents DataGridViewServiços As System.Windows.Forms.DataGridView

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(procuraprodutos))
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btLimpar = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtProcurarPor = New System.Windows.Forms.TextBox()
        Me.btProcurar = New System.Windows.Forms.Button()
        Me.DataGridViewProcuraProduto = New System.Windows.Forms.DataGridView()
        Me.DataGridViewServiços = New System.Windows.Forms.DataGridView()
        CType(Me.DataGridViewProcuraProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewServiços, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(12, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Procurar Por..."
        '
        'btLimpar
        '
        Me.btLimpar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btLimpar.ImageIndex = 1
        Me.btLimpar.ImageList = Me.ImageList1
        Me.btLimpar.Location = New System.Drawing.Point(11, 49)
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
        'txtProcurarPor
        '
        Me.txtProcurarPor.Location = New System.Drawing.Point(11, 26)
        Me.txtProcurarPor.Name = "txtProcurarPor"
        Me.txtProcurarPor.Size = New System.Drawing.Size(231, 20)
        Me.txtProcurarPor.TabIndex = 0
        '
        'btProcurar
        '
        Me.btProcurar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btProcurar.ImageKey = "Localizar.ico"
        Me.btProcurar.ImageList = Me.ImageList1
        Me.btProcurar.Location = New System.Drawing.Point(126, 49)
        Me.btProcurar.Name = "btProcurar"
        Me.btProcurar.Size = New System.Drawing.Size(116, 46)
        Me.btProcurar.TabIndex = 1
        Me.btProcurar.Text = "Procurar"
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
        Me.DataGridViewProcuraProduto.Size = New System.Drawing.Size(883, 640)
        Me.DataGridViewProcuraProduto.TabIndex = 9
        '
        'DataGridViewServiços
        '
        Me.DataGridViewServiços.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewServiços.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewServiços.Location = New System.Drawing.Point(245, 410)
        Me.DataGridViewServiços.Name = "DataGridViewServiços"
        Me.DataGridViewServiços.ReadOnly = True
        Me.DataGridViewServiços.RowHeadersVisible = False
        Me.DataGridViewServiços.Size = New System.Drawing.Size(883, 237)
        Me.DataGridViewServiços.TabIndex = 20
        '
        'procuraprodutos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1128, 651)
        Me.Controls.Add(Me.DataGridViewServiços)
        Me.Controls.Add(Me.DataGridViewProcuraProduto)
        Me.Controls.Add(Me.btProcurar)
        Me.Controls.Add(Me.btLimpar)
        Me.Controls.Add(Me.txtProcurarPor)
        Me.Controls.Add(Me.Label5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "procuraprodutos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Procura"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridViewProcuraProduto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewServiços, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
