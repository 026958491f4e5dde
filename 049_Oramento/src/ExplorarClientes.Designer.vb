<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExplorarClientes
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.Container

    'Note: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExplorarClientes))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbClassificar = New System.Windows.Forms.ComboBox()
        Me.Palavra = New System.Windows.Forms.TextBox()
        Me.DataExplorarClientes = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        CType(Me.DataExplorarClientes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(15, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Classificar Por:"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(232, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Procurar Por:"
        '
        'CmbClassificar
        '
        Me.CmbClassificar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbClassificar.DropDownWidth = 200
        Me.CmbClassificar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbClassificar.Location = New System.Drawing.Point(12, 72)
        Me.CmbClassificar.Name = "CmbClassificar"
        Me.CmbClassificar.Size = New System.Drawing.Size(202, 21)
        Me.CmbClassificar.TabIndex = 2
        '
        'Palavra
        '
        Me.Palavra.Location = New System.Drawing.Point(232, 73)
        Me.Palavra.Name = "Palavra"
        Me.Palavra.Size = New System.Drawing.Size(481, 20)
        Me.Palavra.TabIndex = 0
        '
        'DataExplorarClientes
        '
        Me.DataExplorarClientes.AllowUserToAddRows = False
        Me.DataExplorarClientes.AllowUserToDeleteRows = False
        Me.DataExplorarClientes.AllowUserToResizeColumns = False
        Me.DataExplorarClientes.AllowUserToResizeRows = False
        Me.DataExplorarClientes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataExplorarClientes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataExplorarClientes.Cursor = System.Windows.Forms.Cursors.Default
        Me.DataExplorarClientes.Location = New System.Drawing.Point(12, 103)
        Me.DataExplorarClientes.Name = "DataExplorarClientes"
        Me.DataExplorarClientes.ReadOnly = True
        Me.DataExplorarClientes.RowHeadersVisible = False
        Me.DataExplorarClientes.RowTemplate.Height = 30
        Me.DataExplorarClientes.Size = New System.Drawing.Size(1261, 598)
        Me.DataExplorarClientes.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Palatino Linotype", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(288, 40)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Explorar Clientes"
        '
        'Button1
        '
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(1210, 25)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(63, 68)
        Me.Button1.TabIndex = 12
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(733, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(357, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Preencher com caracteres especiais "".""  ""-"" ""/"" (Ex: 00.000.000/0000.00)"
        Me.Label4.Visible = False
        '
        'Button3
        '
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(1122, 20)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(63, 68)
        Me.Button3.TabIndex = 15
        Me.Button3.Text = "Clonar"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = True
        '
        'ExplorarClientes
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.FloralWhite
        Me.ClientSize = New System.Drawing.Size(1285, 713)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataExplorarClientes)
        Me.Controls.Add(Me.CmbClassificar)
        Me.Controls.Add(Me.Palavra)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "ExplorarClientes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Explorar Clientes"
        CType(Me.DataExplorarClientes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbClassificar As System.Windows.Forms.ComboBox
    Friend WithEvents Palavra As System.Windows.Forms.TextBox
    Friend WithEvents DataExplorarClientes As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
