Partial Class frmLogSAT
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rtxtLogSAT = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'rtxtLogSAT
        '
        Me.rtxtLogSAT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtxtLogSAT.Location = New System.Drawing.Point(0, 0)
        Me.rtxtLogSAT.Name = "rtxtLogSAT"
        Me.rtxtLogSAT.Size = New System.Drawing.Size(756, 483)
        Me.rtxtLogSAT.TabIndex = 1
        Me.rtxtLogSAT.Text = ""
        '
        'frmLogSAT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(758, 484)
        Me.Controls.Add(Me.rtxtLogSAT)
        Me.Name = "frmLogSAT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmLogSAT"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents rtxtLogSAT As System.Windows.Forms.RichTextBox
End Class
