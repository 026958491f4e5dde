<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSATExplore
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
        Me.dgvCupons = New System.Windows.Forms.DataGridView()
        Me.rtxtRetorno = New System.Windows.Forms.RichTextBox()
        Me.cmdCancelarCupom = New System.Windows.Forms.Button()
        Me.cmdEmail = New System.Windows.Forms.Button()
        Me.cmdSair = New System.Windows.Forms.Button()
        CType(Me.dgvCupons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvCupons
        '
        Me.dgvCupons.AllowUserToAddRows = False
        Me.dgvCupons.AllowUserToDeleteRows = False
        Me.dgvCupons.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvCupons.Location = New System.Drawing.Point(12, 12)
        Me.dgvCupons.MultiSelect = False
        Me.dgvCupons.Name = "dgvCupons"
        Me.dgvCupons.ReadOnly = True
        Me.dgvCupons.RowHeadersVisible = False
        Me.dgvCupons.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCupons.Size = New System.Drawing.Size(660, 250)
        Me.dgvCupons.TabIndex = 0
        '
        'rtxtRetorno
        '
        Me.rtxtRetorno.Location = New System.Drawing.Point(12, 268)
        Me.rtxtRetorno.Name = "rtxtRetorno"
        Me.rtxtRetorno.ReadOnly = True
        Me.rtxtRetorno.Size = New System.Drawing.Size(660, 60)
        Me.rtxtRetorno.TabIndex = 1
        Me.rtxtRetorno.Text = ""
        '
        'cmdCancelarCupom
        '
        Me.cmdCancelarCupom.Location = New System.Drawing.Point(12, 336)
        Me.cmdCancelarCupom.Name = "cmdCancelarCupom"
        Me.cmdCancelarCupom.Size = New System.Drawing.Size(120, 30)
        Me.cmdCancelarCupom.TabIndex = 2
        Me.cmdCancelarCupom.Text = "Cancelar Cupom"
        '
        'cmdEmail
        '
        Me.cmdEmail.Location = New System.Drawing.Point(138, 336)
        Me.cmdEmail.Name = "cmdEmail"
        Me.cmdEmail.Size = New System.Drawing.Size(120, 30)
        Me.cmdEmail.TabIndex = 3
        Me.cmdEmail.Text = "Enviar E-mail"
        '
        'cmdSair
        '
        Me.cmdSair.Location = New System.Drawing.Point(552, 336)
        Me.cmdSair.Name = "cmdSair"
        Me.cmdSair.Size = New System.Drawing.Size(120, 30)
        Me.cmdSair.TabIndex = 4
        Me.cmdSair.Text = "Sair"
        '
        'frmSATExplore
        '
        Me.ClientSize = New System.Drawing.Size(684, 376)
        Me.Controls.Add(Me.cmdSair)
        Me.Controls.Add(Me.cmdEmail)
        Me.Controls.Add(Me.cmdCancelarCupom)
        Me.Controls.Add(Me.rtxtRetorno)
        Me.Controls.Add(Me.dgvCupons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmSATExplore"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cupons SAT Emitidos"
        CType(Me.dgvCupons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents dgvCupons As System.Windows.Forms.DataGridView
    Friend WithEvents rtxtRetorno As System.Windows.Forms.RichTextBox
    Friend WithEvents cmdCancelarCupom As System.Windows.Forms.Button
    Friend WithEvents cmdEmail As System.Windows.Forms.Button
    Friend WithEvents cmdSair As System.Windows.Forms.Button
End Class
