<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProcuraTransportadoras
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
    Friend WithEvents cmbClassificação As System.Windows.Forms.ComboBox
    Friend WithEvents txtProcura As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTransporte As System.Windows.Forms.DataGridView

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProcuraTransportadoras))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbClassificação = New System.Windows.Forms.ComboBox()
        Me.txtProcura = New System.Windows.Forms.TextBox()
        Me.DataGridViewTransporte = New System.Windows.Forms.DataGridView()
        CType(Me.DataGridViewTransporte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Palatino Linotype", 21.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(-7, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 40)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Transportadoras"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(0, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Classificar Por:"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(318, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Procurar Por:"
        '
        'cmbClassificação
        '
        Me.cmbClassificação.DropDownWidth = 224
        Me.cmbClassificação.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbClassificação.Location = New System.Drawing.Point(3, 80)
        Me.cmbClassificação.Name = "cmbClassificação"
        Me.cmbClassificação.Size = New System.Drawing.Size(312, 21)
        Me.cmbClassificação.Sorted = True
        Me.cmbClassificação.TabIndex = 2
        '
        'txtProcura
        '
        Me.txtProcura.Location = New System.Drawing.Point(321, 80)
        Me.txtProcura.Name = "txtProcura"
        Me.txtProcura.Size = New System.Drawing.Size(312, 20)
        Me.txtProcura.TabIndex = 0
        '
        'DataGridViewTransporte
        '
        Me.DataGridViewTransporte.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewTransporte.Location = New System.Drawing.Point(0, 107)
        Me.DataGridViewTransporte.Name = "DataGridViewTransporte"
        Me.DataGridViewTransporte.RowTemplate.Height = 30
        Me.DataGridViewTransporte.RowTemplate.ReadOnly = True
        Me.DataGridViewTransporte.Size = New System.Drawing.Size(1108, 469)
        Me.DataGridViewTransporte.TabIndex = 5
        '
        'ProcuraTransportadoras
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1106, 575)
        Me.Controls.Add(Me.DataGridViewTransporte)
        Me.Controls.Add(Me.cmbClassificação)
        Me.Controls.Add(Me.txtProcura)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ProcuraTransportadoras"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Transportadoras"
        CType(Me.DataGridViewTransporte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
