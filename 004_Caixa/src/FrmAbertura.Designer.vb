<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAbertura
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
        Me.txtAbertura = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtAbertura
        '
        Me.txtAbertura.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtAbertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.txtAbertura.Location = New System.Drawing.Point(12, 40)
        Me.txtAbertura.Name = "txtAbertura"
        Me.txtAbertura.ReadOnly = True
        Me.txtAbertura.Size = New System.Drawing.Size(376, 19)
        Me.txtAbertura.TabIndex = 0
        Me.txtAbertura.Text = "Iniciando o caixa..."
        Me.txtAbertura.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FrmAbertura
        '
        Me.ClientSize = New System.Drawing.Size(400, 100)
        Me.Controls.Add(Me.txtAbertura)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmAbertura"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Caixa"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents txtAbertura As System.Windows.Forms.TextBox
End Class
