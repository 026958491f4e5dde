<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmComissaoPedido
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboxStatusPedidoComissao = New System.Windows.Forms.ComboBox()
        Me.cboxTipoPedidoComissao = New System.Windows.Forms.ComboBox()
        Me.cboxRepresentanteComissao = New System.Windows.Forms.ComboBox()
        Me.cboxVendedorComissao = New System.Windows.Forms.ComboBox()
        Me.txtComissaoVendedor = New System.Windows.Forms.TextBox()
        Me.txtComissaoRepresentante = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdConfirmaComissao = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdConfirmaComissao)
        Me.GroupBox1.Controls.Add(Me.cboxStatusPedidoComissao)
        Me.GroupBox1.Controls.Add(Me.cboxTipoPedidoComissao)
        Me.GroupBox1.Controls.Add(Me.cboxRepresentanteComissao)
        Me.GroupBox1.Controls.Add(Me.cboxVendedorComissao)
        Me.GroupBox1.Controls.Add(Me.txtComissaoVendedor)
        Me.GroupBox1.Controls.Add(Me.txtComissaoRepresentante)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(353, 208)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'cboxStatusPedidoComissao
        '
        Me.cboxStatusPedidoComissao.FormattingEnabled = True
        Me.cboxStatusPedidoComissao.Location = New System.Drawing.Point(17, 180)
        Me.cboxStatusPedidoComissao.Name = "cboxStatusPedidoComissao"
        Me.cboxStatusPedidoComissao.Size = New System.Drawing.Size(161, 21)
        Me.cboxStatusPedidoComissao.TabIndex = 6
        '
        'cboxTipoPedidoComissao
        '
        Me.cboxTipoPedidoComissao.FormattingEnabled = True
        Me.cboxTipoPedidoComissao.Location = New System.Drawing.Point(17, 134)
        Me.cboxTipoPedidoComissao.Name = "cboxTipoPedidoComissao"
        Me.cboxTipoPedidoComissao.Size = New System.Drawing.Size(161, 21)
        Me.cboxTipoPedidoComissao.TabIndex = 5
        '
        'cboxRepresentanteComissao
        '
        Me.cboxRepresentanteComissao.FormattingEnabled = True
        Me.cboxRepresentanteComissao.Location = New System.Drawing.Point(17, 67)
        Me.cboxRepresentanteComissao.Name = "cboxRepresentanteComissao"
        Me.cboxRepresentanteComissao.Size = New System.Drawing.Size(161, 21)
        Me.cboxRepresentanteComissao.TabIndex = 3
        '
        'cboxVendedorComissao
        '
        Me.cboxVendedorComissao.BackColor = System.Drawing.Color.White
        Me.cboxVendedorComissao.FormattingEnabled = True
        Me.cboxVendedorComissao.Location = New System.Drawing.Point(17, 22)
        Me.cboxVendedorComissao.Name = "cboxVendedorComissao"
        Me.cboxVendedorComissao.Size = New System.Drawing.Size(161, 21)
        Me.cboxVendedorComissao.TabIndex = 1
        '
        'txtComissaoVendedor
        '
        Me.txtComissaoVendedor.Location = New System.Drawing.Point(228, 22)
        Me.txtComissaoVendedor.Name = "txtComissaoVendedor"
        Me.txtComissaoVendedor.Size = New System.Drawing.Size(98, 20)
        Me.txtComissaoVendedor.TabIndex = 2
        '
        'txtComissaoRepresentante
        '
        Me.txtComissaoRepresentante.Location = New System.Drawing.Point(228, 67)
        Me.txtComissaoRepresentante.Name = "txtComissaoRepresentante"
        Me.txtComissaoRepresentante.Size = New System.Drawing.Size(98, 20)
        Me.txtComissaoRepresentante.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label6.Location = New System.Drawing.Point(14, 165)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Status do Pedido"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label5.Location = New System.Drawing.Point(14, 119)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Tipo de Pedido"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label4.Location = New System.Drawing.Point(222, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Comissão Representante"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label3.Location = New System.Drawing.Point(14, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Representante"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Location = New System.Drawing.Point(222, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Comissão Vendedor"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Location = New System.Drawing.Point(14, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Vendedor"
        '
        'cmdConfirmaComissao
        '
        Me.cmdConfirmaComissao.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdConfirmaComissao.ForeColor = System.Drawing.Color.DarkOliveGreen
        Me.cmdConfirmaComissao.Image = My.Resources.Resources.Confirma__1_
        Me.cmdConfirmaComissao.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdConfirmaComissao.Location = New System.Drawing.Point(279, 146)
        Me.cmdConfirmaComissao.Name = "cmdConfirmaComissao"
        Me.cmdConfirmaComissao.Size = New System.Drawing.Size(68, 55)
        Me.cmdConfirmaComissao.TabIndex = 7
        Me.cmdConfirmaComissao.Text = "Confirma"
        Me.cmdConfirmaComissao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdConfirmaComissao.UseVisualStyleBackColor = True
        '
        'frmComissaoPedido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(366, 213)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmComissaoPedido"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Comissão"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboxStatusPedidoComissao As System.Windows.Forms.ComboBox
    Friend WithEvents cboxTipoPedidoComissao As System.Windows.Forms.ComboBox
    Friend WithEvents cboxRepresentanteComissao As System.Windows.Forms.ComboBox
    Friend WithEvents cboxVendedorComissao As System.Windows.Forms.ComboBox
    Friend WithEvents txtComissaoVendedor As System.Windows.Forms.TextBox
    Friend WithEvents txtComissaoRepresentante As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdConfirmaComissao As System.Windows.Forms.Button
End Class
