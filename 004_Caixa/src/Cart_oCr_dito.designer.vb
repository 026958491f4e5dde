<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CartãoCrédito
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CartãoCrédito))
        Me.txt1x = New System.Windows.Forms.TextBox()
        Me.txtdata1x = New System.Windows.Forms.TextBox()
        Me.l1 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCartão = New System.Windows.Forms.TextBox()
        Me.Cmbvezes = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BtnConfirmaCartão = New System.Windows.Forms.Button()
        Me.BtnSairCartão = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txt1x
        '
        Me.txt1x.BackColor = System.Drawing.Color.White
        Me.txt1x.Location = New System.Drawing.Point(35, 62)
        Me.txt1x.Name = "txt1x"
        Me.txt1x.Size = New System.Drawing.Size(100, 20)
        Me.txt1x.TabIndex = 999
        Me.txt1x.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtdata1x
        '
        Me.txtdata1x.BackColor = System.Drawing.Color.White
        Me.txtdata1x.Location = New System.Drawing.Point(219, 62)
        Me.txtdata1x.Name = "txtdata1x"
        Me.txtdata1x.Size = New System.Drawing.Size(78, 20)
        Me.txtdata1x.TabIndex = 998
        Me.txtdata1x.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'l1
        '
        Me.l1.AutoSize = True
        Me.l1.ForeColor = System.Drawing.Color.Red
        Me.l1.Location = New System.Drawing.Point(8, 65)
        Me.l1.Name = "l1"
        Me.l1.Size = New System.Drawing.Size(18, 13)
        Me.l1.TabIndex = 21
        Me.l1.Text = "1x"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(32, 46)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(48, 13)
        Me.Label19.TabIndex = 13
        Me.Label19.Text = "Valor R$"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(8, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Cartão:"
        '
        'TxtCartão
        '
        Me.TxtCartão.BackColor = System.Drawing.Color.White
        Me.TxtCartão.Enabled = False
        Me.TxtCartão.Location = New System.Drawing.Point(53, 17)
        Me.TxtCartão.Name = "TxtCartão"
        Me.TxtCartão.Size = New System.Drawing.Size(180, 20)
        Me.TxtCartão.TabIndex = 997
        '
        'Cmbvezes
        '
        Me.Cmbvezes.FormattingEnabled = True
        Me.Cmbvezes.Location = New System.Drawing.Point(254, 17)
        Me.Cmbvezes.Name = "Cmbvezes"
        Me.Cmbvezes.Size = New System.Drawing.Size(43, 21)
        Me.Cmbvezes.TabIndex = 0
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(238, 22)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(12, 13)
        Me.Label17.TabIndex = 71
        Me.Label17.Text = "x"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(216, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Vencimento"
        '
        'BtnConfirmaCartão
        '
        Me.BtnConfirmaCartão.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnConfirmaCartão.Image = My.Resources.Resources.tick_icon
        Me.BtnConfirmaCartão.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnConfirmaCartão.Location = New System.Drawing.Point(42, 103)
        Me.BtnConfirmaCartão.Name = "BtnConfirmaCartão"
        Me.BtnConfirmaCartão.Size = New System.Drawing.Size(76, 37)
        Me.BtnConfirmaCartão.TabIndex = 1
        Me.BtnConfirmaCartão.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnConfirmaCartão.UseVisualStyleBackColor = True
        '
        'BtnSairCartão
        '
        Me.BtnSairCartão.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnSairCartão.Image = My.Resources.Resources.Actions_edit_delete_icon
        Me.BtnSairCartão.Location = New System.Drawing.Point(193, 103)
        Me.BtnSairCartão.Name = "BtnSairCartão"
        Me.BtnSairCartão.Size = New System.Drawing.Size(76, 37)
        Me.BtnSairCartão.TabIndex = 2
        Me.BtnSairCartão.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnSairCartão.UseVisualStyleBackColor = True
        '
        'CartãoCrédito
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(315, 152)
        Me.Controls.Add(Me.BtnSairCartão)
        Me.Controls.Add(Me.BtnConfirmaCartão)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Cmbvezes)
        Me.Controls.Add(Me.txt1x)
        Me.Controls.Add(Me.txtdata1x)
        Me.Controls.Add(Me.TxtCartão)
        Me.Controls.Add(Me.l1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(331, 190)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(331, 190)
        Me.Name = "CartãoCrédito"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cartões de Crédito"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt1x As System.Windows.Forms.TextBox
    Friend WithEvents l1 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCartão As System.Windows.Forms.TextBox
    Friend WithEvents Cmbvezes As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtdata1x As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnConfirmaCartão As System.Windows.Forms.Button
    Friend WithEvents BtnSairCartão As System.Windows.Forms.Button
End Class
