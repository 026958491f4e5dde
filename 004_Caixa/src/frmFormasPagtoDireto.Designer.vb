<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFormasPagtoDireto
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
        Me.dgvFormasPagto_Direto = New System.Windows.Forms.DataGridView()
        Me.Descrição = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdOk = New System.Windows.Forms.Button()
        CType(Me.dgvFormasPagto_Direto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvFormasPagto_Direto
        '
        Me.dgvFormasPagto_Direto.AllowUserToAddRows = False
        Me.dgvFormasPagto_Direto.AllowUserToDeleteRows = False
        Me.dgvFormasPagto_Direto.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvFormasPagto_Direto.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Descrição, Me.Valor})
        Me.dgvFormasPagto_Direto.Location = New System.Drawing.Point(12, 12)
        Me.dgvFormasPagto_Direto.Name = "dgvFormasPagto_Direto"
        Me.dgvFormasPagto_Direto.RowHeadersVisible = False
        Me.dgvFormasPagto_Direto.Size = New System.Drawing.Size(360, 130)
        Me.dgvFormasPagto_Direto.TabIndex = 0
        '
        'Descrição
        '
        Me.Descrição.HeaderText = "Forma de Pagamento"
        Me.Descrição.Name = "Descrição"
        Me.Descrição.ReadOnly = True
        '
        'Valor
        '
        Me.Valor.HeaderText = "Valor"
        Me.Valor.Name = "Valor"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(297, 150)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 1
        Me.cmdOk.Text = "OK"
        '
        'frmFormasPagtoDireto
        '
        Me.ClientSize = New System.Drawing.Size(384, 183)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.dgvFormasPagto_Direto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFormasPagtoDireto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Formas de Pagamento"
        CType(Me.dgvFormasPagto_Direto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents dgvFormasPagto_Direto As System.Windows.Forms.DataGridView
    Friend WithEvents Descrição As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Valor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdOk As System.Windows.Forms.Button
End Class
