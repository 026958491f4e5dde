<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Comanda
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
        Me.TxtComanda = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TxtComanda
        '
        Me.TxtComanda.Font = New System.Drawing.Font("Times New Roman", 72.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtComanda.Location = New System.Drawing.Point(0, 0)
        Me.TxtComanda.MaxLength = 3
        Me.TxtComanda.Multiline = True
        Me.TxtComanda.Name = "TxtComanda"
        Me.TxtComanda.Size = New System.Drawing.Size(266, 100)
        Me.TxtComanda.TabIndex = 0
        Me.TxtComanda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Comanda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(266, 98)
        Me.ControlBox = False
        Me.Controls.Add(Me.TxtComanda)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "Comanda"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtComanda As System.Windows.Forms.TextBox
End Class
