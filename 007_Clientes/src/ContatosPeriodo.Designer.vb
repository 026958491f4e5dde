<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ContatosPeriodo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btAbrirContatos As System.Windows.Forms.Button
    Friend WithEvents btAbrirCliente As System.Windows.Forms.Button
    Friend WithEvents DataInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataGridViewContatos As System.Windows.Forms.DataGridView
    Friend WithEvents TxtObs As System.Windows.Forms.TextBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ContatosPeriodo))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btAbrirCliente = New System.Windows.Forms.Button()
        Me.DataInicial = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DataFinal = New System.Windows.Forms.DateTimePicker()
        Me.btAbrirContatos = New System.Windows.Forms.Button()
        Me.DataGridViewContatos = New System.Windows.Forms.DataGridView()
        Me.TxtObs = New System.Windows.Forms.TextBox()
        Me.btOK = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.DataGridViewContatos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        '
        'btAbrirCliente
        '
        Me.btAbrirCliente.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAbrirCliente.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btAbrirCliente.ImageIndex = 1
        Me.btAbrirCliente.ImageList = Me.ImageList1
        Me.btAbrirCliente.Location = New System.Drawing.Point(754, 417)
        Me.btAbrirCliente.Name = "btAbrirCliente"
        Me.btAbrirCliente.Size = New System.Drawing.Size(71, 58)
        Me.btAbrirCliente.TabIndex = 12
        Me.btAbrirCliente.Text = "Abrir Cliente"
        Me.btAbrirCliente.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'DataInicial
        '
        Me.DataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataInicial.Location = New System.Drawing.Point(85, 18)
        Me.DataInicial.Name = "DataInicial"
        Me.DataInicial.Size = New System.Drawing.Size(88, 20)
        Me.DataInicial.TabIndex = 13
        Me.DataInicial.Value = New Date(2011, 9, 28, 9, 27, 31, 88)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Período de:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(179, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(10, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "à"
        '
        'DataFinal
        '
        Me.DataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataFinal.Location = New System.Drawing.Point(195, 18)
        Me.DataFinal.Name = "DataFinal"
        Me.DataFinal.Size = New System.Drawing.Size(88, 20)
        Me.DataFinal.TabIndex = 14
        '
        'btAbrirContatos
        '
        Me.btAbrirContatos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAbrirContatos.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btAbrirContatos.ImageIndex = 2
        Me.btAbrirContatos.ImageList = Me.ImageList1
        Me.btAbrirContatos.Location = New System.Drawing.Point(682, 417)
        Me.btAbrirContatos.Name = "btAbrirContatos"
        Me.btAbrirContatos.Size = New System.Drawing.Size(73, 58)
        Me.btAbrirContatos.TabIndex = 11
        Me.btAbrirContatos.Text = "Abrir Contatos"
        Me.btAbrirContatos.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btAbrirContatos.Visible = False
        '
        'DataGridViewContatos
        '
        Me.DataGridViewContatos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewContatos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewContatos.Location = New System.Drawing.Point(16, 46)
        Me.DataGridViewContatos.Name = "DataGridViewContatos"
        Me.DataGridViewContatos.ReadOnly = True
        Me.DataGridViewContatos.RowHeadersVisible = False
        Me.DataGridViewContatos.RowTemplate.Height = 30
        Me.DataGridViewContatos.Size = New System.Drawing.Size(872, 303)
        Me.DataGridViewContatos.TabIndex = 15
        '
        'TxtObs
        '
        Me.TxtObs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtObs.Location = New System.Drawing.Point(16, 355)
        Me.TxtObs.Multiline = True
        Me.TxtObs.Name = "TxtObs"
        Me.TxtObs.Size = New System.Drawing.Size(872, 56)
        Me.TxtObs.TabIndex = 16
        '
        'btOK
        '
        Me.btOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOK.Image = CType(resources.GetObject("btOK.Image"), System.Drawing.Image)
        Me.btOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btOK.Location = New System.Drawing.Point(824, 417)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(64, 58)
        Me.btOK.TabIndex = 11
        Me.btOK.Text = "&Sair"
        Me.btOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(296, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(50, 37)
        Me.Button1.TabIndex = 17
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ContatosPeriodo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(900, 487)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TxtObs)
        Me.Controls.Add(Me.DataGridViewContatos)
        Me.Controls.Add(Me.DataFinal)
        Me.Controls.Add(Me.DataInicial)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btAbrirContatos)
        Me.Controls.Add(Me.btAbrirCliente)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ContatosPeriodo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Contatos do Periodo"
        CType(Me.DataGridViewContatos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
