<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSenhaMaster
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
        Me.TxtSenhaDesconto = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TxtSenhaDesconto
        '
        Me.TxtSenhaDesconto.BackColor = System.Drawing.Color.Blue
        Me.TxtSenhaDesconto.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSenhaDesconto.ForeColor = System.Drawing.Color.Transparent
        Me.TxtSenhaDesconto.Location = New System.Drawing.Point(0, 0)
        Me.TxtSenhaDesconto.Name = "TxtSenhaDesconto"
        Me.TxtSenhaDesconto.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtSenhaDesconto.Size = New System.Drawing.Size(318, 80)
        Me.TxtSenhaDesconto.TabIndex = 0
        Me.TxtSenhaDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FrmSenhaMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 72)
        Me.ControlBox = False
        Me.Controls.Add(Me.TxtSenhaDesconto)
        Me.Name = "FrmSenhaMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Senha Master"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtSenhaDesconto As System.Windows.Forms.TextBox
End Class
