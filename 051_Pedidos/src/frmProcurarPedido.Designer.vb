<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProcurarPedido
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
        Me.TxtProcura = New System.Windows.Forms.TextBox()
        Me.BtnStatus = New System.Windows.Forms.Button()
        Me.DataGridProcuraPed = New System.Windows.Forms.DataGridView()
        CType(Me.DataGridProcuraPed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtProcura
        '
        Me.TxtProcura.Location = New System.Drawing.Point(12, 12)
        Me.TxtProcura.Name = "TxtProcura"
        Me.TxtProcura.Size = New System.Drawing.Size(300, 20)
        Me.TxtProcura.TabIndex = 0
        '
        'BtnStatus
        '
        Me.BtnStatus.Location = New System.Drawing.Point(497, 10)
        Me.BtnStatus.Name = "BtnStatus"
        Me.BtnStatus.Size = New System.Drawing.Size(75, 24)
        Me.BtnStatus.TabIndex = 1
        Me.BtnStatus.Text = "&Status"
        '
        'DataGridProcuraPed
        '
        Me.DataGridProcuraPed.AllowUserToAddRows = False
        Me.DataGridProcuraPed.Location = New System.Drawing.Point(12, 40)
        Me.DataGridProcuraPed.MultiSelect = False
        Me.DataGridProcuraPed.Name = "DataGridProcuraPed"
        Me.DataGridProcuraPed.ReadOnly = True
        Me.DataGridProcuraPed.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridProcuraPed.Size = New System.Drawing.Size(560, 360)
        Me.DataGridProcuraPed.TabIndex = 2
        '
        'frmProcurarPedido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 412)
        Me.Controls.Add(Me.TxtProcura)
        Me.Controls.Add(Me.BtnStatus)
        Me.Controls.Add(Me.DataGridProcuraPed)
        Me.Name = "frmProcurarPedido"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Procurar Pedidos"
        CType(Me.DataGridProcuraPed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtProcura As System.Windows.Forms.TextBox
    Friend WithEvents BtnStatus As System.Windows.Forms.Button
    Friend WithEvents DataGridProcuraPed As System.Windows.Forms.DataGridView
End Class
