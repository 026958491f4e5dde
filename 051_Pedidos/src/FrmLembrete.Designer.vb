<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLembrete
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtLembrete = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtLembrete
        '
        Me.txtLembrete.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txtLembrete.Location = New System.Drawing.Point(12, 12)
        Me.txtLembrete.Multiline = True
        Me.txtLembrete.Name = "txtLembrete"
        Me.txtLembrete.Size = New System.Drawing.Size(460, 180)
        Me.txtLembrete.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(397, 200)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 28)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "&Ok"
        '
        'FrmLembrete
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 236)
        Me.Controls.Add(Me.txtLembrete)
        Me.Controls.Add(Me.Button1)
        Me.Name = "FrmLembrete"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lembrete"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLembrete As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
