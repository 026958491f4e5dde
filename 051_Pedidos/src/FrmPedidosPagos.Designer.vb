<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPedidosPagos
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPagamento = New System.Windows.Forms.TextBox()
        Me.txtDataPagamento = New System.Windows.Forms.DateTimePicker()
        Me.txtSaldoAPagar = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtValorPedido = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtnúmeropedido = New System.Windows.Forms.TextBox()
        Me.TxtDocumento = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.Confirma__1_
        Me.Button1.Location = New System.Drawing.Point(17, 167)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 52)
        Me.Button1.TabIndex = 0
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Pagamento R$ "
        '
        'txtPagamento
        '
        Me.txtPagamento.Location = New System.Drawing.Point(117, 65)
        Me.txtPagamento.Name = "txtPagamento"
        Me.txtPagamento.Size = New System.Drawing.Size(159, 20)
        Me.txtPagamento.TabIndex = 0
        Me.txtPagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDataPagamento
        '
        Me.txtDataPagamento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDataPagamento.Location = New System.Drawing.Point(117, 91)
        Me.txtDataPagamento.Name = "txtDataPagamento"
        Me.txtDataPagamento.Size = New System.Drawing.Size(100, 20)
        Me.txtDataPagamento.TabIndex = 3
        '
        'txtSaldoAPagar
        '
        Me.txtSaldoAPagar.Enabled = False
        Me.txtSaldoAPagar.Location = New System.Drawing.Point(117, 39)
        Me.txtSaldoAPagar.Name = "txtSaldoAPagar"
        Me.txtSaldoAPagar.Size = New System.Drawing.Size(159, 20)
        Me.txtSaldoAPagar.TabIndex = 6
        Me.txtSaldoAPagar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 98)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Data Pagamento"
        '
        'TxtValorPedido
        '
        Me.TxtValorPedido.Enabled = False
        Me.TxtValorPedido.Location = New System.Drawing.Point(117, 13)
        Me.TxtValorPedido.Name = "TxtValorPedido"
        Me.TxtValorPedido.Size = New System.Drawing.Size(159, 20)
        Me.TxtValorPedido.TabIndex = 7
        Me.TxtValorPedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Valor do Pedido R$"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Saldo a Pagar R$ "
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.Sair__1_
        Me.Button2.Location = New System.Drawing.Point(201, 167)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 52)
        Me.Button2.TabIndex = 4
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtnúmeropedido
        '
        Me.txtnúmeropedido.Location = New System.Drawing.Point(97, 184)
        Me.txtnúmeropedido.Name = "txtnúmeropedido"
        Me.txtnúmeropedido.Size = New System.Drawing.Size(32, 20)
        Me.txtnúmeropedido.TabIndex = 10
        Me.txtnúmeropedido.Visible = False
        '
        'TxtDocumento
        '
        Me.TxtDocumento.Location = New System.Drawing.Point(117, 117)
        Me.TxtDocumento.Multiline = True
        Me.TxtDocumento.Name = "TxtDocumento"
        Me.TxtDocumento.Size = New System.Drawing.Size(159, 44)
        Me.TxtDocumento.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Documento"
        '
        'FrmPedidosPagos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(288, 231)
        Me.ControlBox = False
        Me.Controls.Add(Me.TxtDocumento)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtnúmeropedido)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtValorPedido)
        Me.Controls.Add(Me.txtSaldoAPagar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtDataPagamento)
        Me.Controls.Add(Me.txtPagamento)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Name = "FrmPedidosPagos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pedidos Pagos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPagamento As System.Windows.Forms.TextBox
    Friend WithEvents txtDataPagamento As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtSaldoAPagar As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtValorPedido As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtnúmeropedido As System.Windows.Forms.TextBox
    Friend WithEvents TxtDocumento As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
