<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExplorarClientes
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbClassificar As System.Windows.Forms.ComboBox
    Friend WithEvents Palavra As System.Windows.Forms.TextBox
    Friend WithEvents DataGridViewClientes As System.Windows.Forms.DataGridView
    Friend WithEvents TxtFiltroGeral As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExplorarClientes))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbClassificar = New System.Windows.Forms.ComboBox()
        Me.Palavra = New System.Windows.Forms.TextBox()
        Me.DataGridViewClientes = New System.Windows.Forms.DataGridView()
        Me.TxtFiltroGeral = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.DataGridViewClientes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(-1, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Classificar Por:"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(205, 9)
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
        Me.CmbClassificar.Location = New System.Drawing.Point(2, 26)
        Me.CmbClassificar.Name = "CmbClassificar"
        Me.CmbClassificar.Size = New System.Drawing.Size(200, 21)
        Me.CmbClassificar.TabIndex = 2
        '
        'Palavra
        '
        Me.Palavra.Location = New System.Drawing.Point(208, 27)
        Me.Palavra.Name = "Palavra"
        Me.Palavra.Size = New System.Drawing.Size(200, 20)
        Me.Palavra.TabIndex = 0
        '
        'DataGridViewClientes
        '
        Me.DataGridViewClientes.AllowUserToAddRows = False
        Me.DataGridViewClientes.AllowUserToDeleteRows = False
        Me.DataGridViewClientes.AllowUserToResizeColumns = False
        Me.DataGridViewClientes.AllowUserToResizeRows = False
        Me.DataGridViewClientes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewClientes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewClientes.Cursor = System.Windows.Forms.Cursors.Default
        Me.DataGridViewClientes.Location = New System.Drawing.Point(2, 53)
        Me.DataGridViewClientes.Name = "DataGridViewClientes"
        Me.DataGridViewClientes.ReadOnly = True
        Me.DataGridViewClientes.RowTemplate.Height = 30
        Me.DataGridViewClientes.Size = New System.Drawing.Size(1272, 541)
        Me.DataGridViewClientes.TabIndex = 8
        '
        'TxtFiltroGeral
        '
        Me.TxtFiltroGeral.Location = New System.Drawing.Point(414, 27)
        Me.TxtFiltroGeral.Name = "TxtFiltroGeral"
        Me.TxtFiltroGeral.Size = New System.Drawing.Size(200, 20)
        Me.TxtFiltroGeral.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(411, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(203, 16)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "e-mail/Nome/CNPJ/CPF + <ENTER>"
        '
        'ExplorarClientes
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1271, 594)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtFiltroGeral)
        Me.Controls.Add(Me.DataGridViewClientes)
        Me.Controls.Add(Me.CmbClassificar)
        Me.Controls.Add(Me.Palavra)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ExplorarClientes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Procurar Clientes"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridViewClientes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
