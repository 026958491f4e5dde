<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmApelido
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
        Me.TxtApelidoTela = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TxtApelidoTela
        '
        Me.TxtApelidoTela.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtApelidoTela.Location = New System.Drawing.Point(0, 0)
        Me.TxtApelidoTela.Name = "TxtApelidoTela"
        Me.TxtApelidoTela.Size = New System.Drawing.Size(286, 47)
        Me.TxtApelidoTela.TabIndex = 0
        '
        'FrmApelido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 49)
        Me.ControlBox = False
        Me.Controls.Add(Me.TxtApelidoTela)
        Me.Name = "FrmApelido"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Informe nome da tela (ENTER = padrão)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtApelidoTela As System.Windows.Forms.TextBox
End Class
