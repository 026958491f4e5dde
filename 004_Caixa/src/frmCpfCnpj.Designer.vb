<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCpfCnpj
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCPFCNPJ = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "CPF/CNPJ do consumidor (Enter confirma, Esc cancela):"
        '
        'txtCPFCNPJ
        '
        Me.txtCPFCNPJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.txtCPFCNPJ.Location = New System.Drawing.Point(12, 30)
        Me.txtCPFCNPJ.MaxLength = 18
        Me.txtCPFCNPJ.Name = "txtCPFCNPJ"
        Me.txtCPFCNPJ.Size = New System.Drawing.Size(300, 29)
        Me.txtCPFCNPJ.TabIndex = 0
        '
        'frmCpfCnpj
        '
        Me.ClientSize = New System.Drawing.Size(324, 72)
        Me.Controls.Add(Me.txtCPFCNPJ)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCpfCnpj"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CPF/CNPJ"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCPFCNPJ As System.Windows.Forms.TextBox
End Class
