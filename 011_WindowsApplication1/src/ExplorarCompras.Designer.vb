<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExplorarCompras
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExplorarCompras))
        Me.DataCompras = New System.Windows.Forms.DataGridView()
        Me.txtPesquisa = New System.Windows.Forms.ComboBox()
        Me.txtProcurar = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboStatus = New System.Windows.Forms.ComboBox()
        CType(Me.DataCompras, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataCompras
        '
        Me.DataCompras.AllowUserToAddRows = False
        Me.DataCompras.AllowUserToDeleteRows = False
        Me.DataCompras.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataCompras.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataCompras.Location = New System.Drawing.Point(12, 55)
        Me.DataCompras.Name = "DataCompras"
        Me.DataCompras.ReadOnly = True
        Me.DataCompras.RowHeadersVisible = False
        Me.DataCompras.Size = New System.Drawing.Size(1132, 412)
        Me.DataCompras.TabIndex = 0
        '
        'txtPesquisa
        '
        Me.txtPesquisa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtPesquisa.DropDownWidth = 200
        Me.txtPesquisa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtPesquisa.Location = New System.Drawing.Point(13, 28)
        Me.txtPesquisa.Name = "txtPesquisa"
        Me.txtPesquisa.Size = New System.Drawing.Size(200, 21)
        Me.txtPesquisa.TabIndex = 13
        '
        'txtProcurar
        '
        Me.txtProcurar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProcurar.Location = New System.Drawing.Point(240, 29)
        Me.txtProcurar.Name = "txtProcurar"
        Me.txtProcurar.Size = New System.Drawing.Size(479, 20)
        Me.txtProcurar.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(237, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Procurar Por:"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(10, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Classificar Por:"
        '
        'ComboStatus
        '
        Me.ComboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboStatus.DropDownWidth = 200
        Me.ComboStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboStatus.Items.AddRange(New Object() {"0 - Em Aberto", "1 - Parcial", "2 - Entregue"})
        Me.ComboStatus.Location = New System.Drawing.Point(240, 28)
        Me.ComboStatus.Name = "ComboStatus"
        Me.ComboStatus.Size = New System.Drawing.Size(200, 21)
        Me.ComboStatus.TabIndex = 15
        Me.ComboStatus.Visible = False
        '
        'ExplorarCompras
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1157, 479)
        Me.Controls.Add(Me.ComboStatus)
        Me.Controls.Add(Me.txtPesquisa)
        Me.Controls.Add(Me.txtProcurar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DataCompras)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ExplorarCompras"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Explorar Compras"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataCompras, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataCompras As System.Windows.Forms.DataGridView
    Friend WithEvents txtPesquisa As System.Windows.Forms.ComboBox
    Friend WithEvents txtProcurar As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboStatus As System.Windows.Forms.ComboBox
End Class
