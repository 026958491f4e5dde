<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Lançamentos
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
        Me.dgvLançamentos = New System.Windows.Forms.DataGridView()
        CType(Me.dgvLançamentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvLançamentos
        '
        Me.dgvLançamentos.AllowUserToAddRows = False
        Me.dgvLançamentos.AllowUserToDeleteRows = False
        Me.dgvLançamentos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvLançamentos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLançamentos.Name = "dgvLançamentos"
        Me.dgvLançamentos.ReadOnly = True
        Me.dgvLançamentos.RowHeadersVisible = False
        Me.dgvLançamentos.TabIndex = 0
        '
        'Lançamentos
        '
        Me.ClientSize = New System.Drawing.Size(700, 400)
        Me.Controls.Add(Me.dgvLançamentos)
        Me.KeyPreview = True
        Me.Name = "Lançamentos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lançamentos do Caixa"
        CType(Me.dgvLançamentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents dgvLançamentos As System.Windows.Forms.DataGridView
End Class
