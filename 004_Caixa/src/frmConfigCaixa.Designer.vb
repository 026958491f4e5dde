<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigCaixa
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
        Me.tabControl = New System.Windows.Forms.TabControl()
        Me.tbSAT = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboxImpPadraoSAT = New System.Windows.Forms.ComboBox()
        Me.lblImpSATDefault = New System.Windows.Forms.Label()
        Me.tabControl.SuspendLayout()
        Me.tbSAT.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabControl
        '
        Me.tabControl.Controls.Add(Me.tbSAT)
        Me.tabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.TabIndex = 0
        '
        'tbSAT
        '
        Me.tbSAT.Controls.Add(Me.lblImpSATDefault)
        Me.tbSAT.Controls.Add(Me.cboxImpPadraoSAT)
        Me.tbSAT.Controls.Add(Me.Label1)
        Me.tbSAT.Name = "tbSAT"
        Me.tbSAT.Text = "Impressora SAT"
        Me.tbSAT.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Impressora padrão do cupom SAT:"
        '
        'cboxImpPadraoSAT
        '
        Me.cboxImpPadraoSAT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxImpPadraoSAT.Location = New System.Drawing.Point(12, 35)
        Me.cboxImpPadraoSAT.Name = "cboxImpPadraoSAT"
        Me.cboxImpPadraoSAT.Size = New System.Drawing.Size(330, 21)
        Me.cboxImpPadraoSAT.TabIndex = 0
        '
        'lblImpSATDefault
        '
        Me.lblImpSATDefault.AutoSize = True
        Me.lblImpSATDefault.Location = New System.Drawing.Point(12, 65)
        Me.lblImpSATDefault.Name = "lblImpSATDefault"
        '
        'frmConfigCaixa
        '
        Me.ClientSize = New System.Drawing.Size(370, 130)
        Me.Controls.Add(Me.tabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfigCaixa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuração do Caixa"
        Me.tabControl.ResumeLayout(False)
        Me.tbSAT.ResumeLayout(False)
        Me.tbSAT.PerformLayout()
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents tabControl As System.Windows.Forms.TabControl
    Friend WithEvents tbSAT As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboxImpPadraoSAT As System.Windows.Forms.ComboBox
    Friend WithEvents lblImpSATDefault As System.Windows.Forms.Label
End Class
