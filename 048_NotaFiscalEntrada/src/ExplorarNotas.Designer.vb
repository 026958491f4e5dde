<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExplorarNotas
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CodFor = New System.Windows.Forms.TextBox()
        Me.NomeFor = New System.Windows.Forms.TextBox()
        Me.LocalizarFor = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Palatino Linotype", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(288, 40)
        Me.Label1.Text = "Explorar Notas"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(10, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.Text = "Fornecedor:"
        '
        'CodFor
        '
        Me.CodFor.Location = New System.Drawing.Point(13, 74)
        Me.CodFor.Name = "CodFor"
        Me.CodFor.Size = New System.Drawing.Size(70, 20)
        Me.CodFor.TabIndex = 0
        '
        'NomeFor
        '
        Me.NomeFor.Location = New System.Drawing.Point(89, 74)
        Me.NomeFor.Name = "NomeFor"
        Me.NomeFor.ReadOnly = True
        Me.NomeFor.Size = New System.Drawing.Size(400, 20)
        Me.NomeFor.TabIndex = 1
        '
        'LocalizarFor
        '
        Me.LocalizarFor.Location = New System.Drawing.Point(495, 72)
        Me.LocalizarFor.Name = "LocalizarFor"
        Me.LocalizarFor.Size = New System.Drawing.Size(30, 23)
        Me.LocalizarFor.TabIndex = 2
        Me.LocalizarFor.Text = "..."
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.Location = New System.Drawing.Point(13, 105)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(660, 364)
        Me.DataGridView1.TabIndex = 3
        '
        'ExplorarNotas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(685, 479)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CodFor)
        Me.Controls.Add(Me.NomeFor)
        Me.Controls.Add(Me.LocalizarFor)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "ExplorarNotas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Explorar Notas de Entrada"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CodFor As System.Windows.Forms.TextBox
    Friend WithEvents NomeFor As System.Windows.Forms.TextBox
    Friend WithEvents LocalizarFor As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
End Class
