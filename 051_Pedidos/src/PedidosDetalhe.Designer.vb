<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PedidosDetalhe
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
        Me.TxtNúmeroPedido = New System.Windows.Forms.TextBox()
        Me.TxtPesoBruto = New System.Windows.Forms.TextBox()
        Me.DataGridVolumes = New System.Windows.Forms.DataGridView()
        Me.BtnAtualizarGrid = New System.Windows.Forms.Button()
        CType(Me.DataGridVolumes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtNúmeroPedido
        '
        Me.TxtNúmeroPedido.Location = New System.Drawing.Point(12, 12)
        Me.TxtNúmeroPedido.Name = "TxtNúmeroPedido"
        Me.TxtNúmeroPedido.Size = New System.Drawing.Size(100, 20)
        Me.TxtNúmeroPedido.TabIndex = 0
        '
        'TxtPesoBruto
        '
        Me.TxtPesoBruto.Location = New System.Drawing.Point(118, 12)
        Me.TxtPesoBruto.Name = "TxtPesoBruto"
        Me.TxtPesoBruto.Size = New System.Drawing.Size(100, 20)
        Me.TxtPesoBruto.TabIndex = 1
        '
        'BtnAtualizarGrid
        '
        Me.BtnAtualizarGrid.Location = New System.Drawing.Point(224, 10)
        Me.BtnAtualizarGrid.Name = "BtnAtualizarGrid"
        Me.BtnAtualizarGrid.Size = New System.Drawing.Size(90, 24)
        Me.BtnAtualizarGrid.TabIndex = 2
        Me.BtnAtualizarGrid.Text = "Atualizar"
        '
        'DataGridVolumes
        '
        Me.DataGridVolumes.AllowUserToAddRows = False
        Me.DataGridVolumes.Location = New System.Drawing.Point(12, 40)
        Me.DataGridVolumes.Name = "DataGridVolumes"
        Me.DataGridVolumes.Size = New System.Drawing.Size(560, 260)
        Me.DataGridVolumes.TabIndex = 3
        '
        'PedidosDetalhe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 312)
        Me.Controls.Add(Me.TxtNúmeroPedido)
        Me.Controls.Add(Me.TxtPesoBruto)
        Me.Controls.Add(Me.BtnAtualizarGrid)
        Me.Controls.Add(Me.DataGridVolumes)
        Me.Name = "PedidosDetalhe"
        Me.Text = "Volumes do Pedido"
        CType(Me.DataGridVolumes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtNúmeroPedido As System.Windows.Forms.TextBox
    Friend WithEvents TxtPesoBruto As System.Windows.Forms.TextBox
    Friend WithEvents DataGridVolumes As System.Windows.Forms.DataGridView
    Friend WithEvents BtnAtualizarGrid As System.Windows.Forms.Button
End Class
