Namespace CodOrigFor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class explorarfornecedores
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(explorarfornecedores))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbFiltrarPor = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtProcurarPor = New System.Windows.Forms.TextBox()
        Me.dgvFornecedor = New System.Windows.Forms.DataGridView()
        CType(Me.dgvFornecedor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Palatino Linotype", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(286, 35)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Explorar Fornecedores"
        '
        'cmbFiltrarPor
        '
        Me.cmbFiltrarPor.FormattingEnabled = True
        Me.cmbFiltrarPor.Items.AddRange(New Object() {"Fornecedor", "Fantasia", "CGC", "IE"})
        Me.cmbFiltrarPor.Location = New System.Drawing.Point(10, 70)
        Me.cmbFiltrarPor.Name = "cmbFiltrarPor"
        Me.cmbFiltrarPor.Size = New System.Drawing.Size(165, 21)
        Me.cmbFiltrarPor.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(7, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Procurar por :"
        '
        'txtProcurarPor
        '
        Me.txtProcurarPor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProcurarPor.Location = New System.Drawing.Point(181, 70)
        Me.txtProcurarPor.Name = "txtProcurarPor"
        Me.txtProcurarPor.Size = New System.Drawing.Size(558, 20)
        Me.txtProcurarPor.TabIndex = 4
        '
        'dgvFornecedor
        '
        Me.dgvFornecedor.AllowUserToAddRows = False
        Me.dgvFornecedor.AllowUserToDeleteRows = False
        Me.dgvFornecedor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFornecedor.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFornecedor.Location = New System.Drawing.Point(10, 97)
        Me.dgvFornecedor.Name = "dgvFornecedor"
        Me.dgvFornecedor.ReadOnly = True
        Me.dgvFornecedor.RowHeadersVisible = False
        Me.dgvFornecedor.Size = New System.Drawing.Size(729, 302)
        Me.dgvFornecedor.TabIndex = 5
        '
        'explorarfornecedores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(751, 407)
        Me.Controls.Add(Me.dgvFornecedor)
        Me.Controls.Add(Me.txtProcurarPor)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbFiltrarPor)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "explorarfornecedores"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fornecedor"
        CType(Me.dgvFornecedor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbFiltrarPor As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtProcurarPor As System.Windows.Forms.TextBox
    Friend WithEvents dgvFornecedor As System.Windows.Forms.DataGridView
End Class
End Namespace
