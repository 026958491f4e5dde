<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFaturarParcial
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFaturarParcial))
        Me.TxtCodPro = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtQtde = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtFaturar = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtPendente = New System.Windows.Forms.TextBox()
        Me.LblDescrição = New System.Windows.Forms.Label()
        Me.TxtLançamento = New System.Windows.Forms.TextBox()
        Me.TxtNúmeroPedido = New System.Windows.Forms.TextBox()
        Me.TxtFaturado = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtQteAnterior = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TxtObsCancelar = New System.Windows.Forms.TextBox()
        Me.DataCancelado = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtNota = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtItemCompra = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtEmissão = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TxtCodPro
        '
        Me.TxtCodPro.Enabled = False
        Me.TxtCodPro.Location = New System.Drawing.Point(55, 2)
        Me.TxtCodPro.Name = "TxtCodPro"
        Me.TxtCodPro.Size = New System.Drawing.Size(80, 20)
        Me.TxtCodPro.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(12, 256)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(65, 59)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = " "
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Código"
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(245, 256)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 59)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = " "
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(75, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Qtde"
        '
        'TxtQtde
        '
        Me.TxtQtde.Enabled = False
        Me.TxtQtde.Location = New System.Drawing.Point(134, 54)
        Me.TxtQtde.Name = "TxtQtde"
        Me.TxtQtde.Size = New System.Drawing.Size(100, 20)
        Me.TxtQtde.TabIndex = 0
        Me.TxtQtde.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(75, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Faturar"
        '
        'TxtFaturar
        '
        Me.TxtFaturar.Location = New System.Drawing.Point(134, 76)
        Me.TxtFaturar.Name = "TxtFaturar"
        Me.TxtFaturar.Size = New System.Drawing.Size(100, 20)
        Me.TxtFaturar.TabIndex = 1
        Me.TxtFaturar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(75, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Faltas "
        '
        'TxtPendente
        '
        Me.TxtPendente.Enabled = False
        Me.TxtPendente.Location = New System.Drawing.Point(134, 122)
        Me.TxtPendente.Name = "TxtPendente"
        Me.TxtPendente.Size = New System.Drawing.Size(100, 20)
        Me.TxtPendente.TabIndex = 3
        Me.TxtPendente.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblDescrição
        '
        Me.LblDescrição.AutoSize = True
        Me.LblDescrição.Location = New System.Drawing.Point(9, 31)
        Me.LblDescrição.Name = "LblDescrição"
        Me.LblDescrição.Size = New System.Drawing.Size(44, 13)
        Me.LblDescrição.TabIndex = 10
        Me.LblDescrição.Text = "Produto"
        '
        'TxtLançamento
        '
        Me.TxtLançamento.Location = New System.Drawing.Point(240, 2)
        Me.TxtLançamento.Name = "TxtLançamento"
        Me.TxtLançamento.Size = New System.Drawing.Size(80, 20)
        Me.TxtLançamento.TabIndex = 11
        Me.TxtLançamento.Visible = False
        '
        'TxtNúmeroPedido
        '
        Me.TxtNúmeroPedido.Location = New System.Drawing.Point(240, 28)
        Me.TxtNúmeroPedido.Name = "TxtNúmeroPedido"
        Me.TxtNúmeroPedido.Size = New System.Drawing.Size(80, 20)
        Me.TxtNúmeroPedido.TabIndex = 12
        Me.TxtNúmeroPedido.Visible = False
        '
        'TxtFaturado
        '
        Me.TxtFaturado.Enabled = False
        Me.TxtFaturado.Location = New System.Drawing.Point(134, 99)
        Me.TxtFaturado.Name = "TxtFaturado"
        Me.TxtFaturado.Size = New System.Drawing.Size(100, 20)
        Me.TxtFaturado.TabIndex = 2
        Me.TxtFaturado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(75, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Faturado"
        '
        'TxtQteAnterior
        '
        Me.TxtQteAnterior.Location = New System.Drawing.Point(240, 54)
        Me.TxtQteAnterior.Name = "TxtQteAnterior"
        Me.TxtQteAnterior.Size = New System.Drawing.Size(80, 20)
        Me.TxtQteAnterior.TabIndex = 15
        Me.TxtQteAnterior.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(78, 233)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(68, 17)
        Me.CheckBox1.TabIndex = 5
        Me.CheckBox1.Text = "Cancelar"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TxtObsCancelar
        '
        Me.TxtObsCancelar.Location = New System.Drawing.Point(83, 256)
        Me.TxtObsCancelar.Multiline = True
        Me.TxtObsCancelar.Name = "TxtObsCancelar"
        Me.TxtObsCancelar.Size = New System.Drawing.Size(151, 59)
        Me.TxtObsCancelar.TabIndex = 8
        Me.TxtObsCancelar.TabStop = False
        Me.TxtObsCancelar.Visible = False
        '
        'DataCancelado
        '
        Me.DataCancelado.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataCancelado.Location = New System.Drawing.Point(151, 228)
        Me.DataCancelado.Name = "DataCancelado"
        Me.DataCancelado.Size = New System.Drawing.Size(83, 20)
        Me.DataCancelado.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(75, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "NF-e"
        '
        'TxtNota
        '
        Me.TxtNota.Enabled = False
        Me.TxtNota.Location = New System.Drawing.Point(134, 145)
        Me.TxtNota.Name = "TxtNota"
        Me.TxtNota.Size = New System.Drawing.Size(100, 20)
        Me.TxtNota.TabIndex = 4
        Me.TxtNota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(47, 198)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 13)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Item de Compra"
        '
        'txtItemCompra
        '
        Me.txtItemCompra.Location = New System.Drawing.Point(134, 191)
        Me.txtItemCompra.Name = "txtItemCompra"
        Me.txtItemCompra.Size = New System.Drawing.Size(100, 20)
        Me.txtItemCompra.TabIndex = 6
        Me.txtItemCompra.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(75, 175)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Emissão"
        '
        'txtEmissão
        '
        Me.txtEmissão.Enabled = False
        Me.txtEmissão.Location = New System.Drawing.Point(134, 168)
        Me.txtEmissão.Name = "txtEmissão"
        Me.txtEmissão.Size = New System.Drawing.Size(100, 20)
        Me.txtEmissão.TabIndex = 5
        Me.txtEmissão.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FrmFaturarParcial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(332, 327)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtEmissão)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtItemCompra)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtNota)
        Me.Controls.Add(Me.DataCancelado)
        Me.Controls.Add(Me.TxtObsCancelar)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.TxtQteAnterior)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtFaturado)
        Me.Controls.Add(Me.TxtNúmeroPedido)
        Me.Controls.Add(Me.TxtLançamento)
        Me.Controls.Add(Me.LblDescrição)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtPendente)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtFaturar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtQtde)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TxtCodPro)
        Me.KeyPreview = True
        Me.Name = "FrmFaturarParcial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Faturar Parcial"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtCodPro As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtQtde As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtFaturar As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtPendente As System.Windows.Forms.TextBox
    Friend WithEvents LblDescrição As System.Windows.Forms.Label
    Friend WithEvents TxtLançamento As System.Windows.Forms.TextBox
    Friend WithEvents TxtNúmeroPedido As System.Windows.Forms.TextBox
    Friend WithEvents TxtFaturado As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtQteAnterior As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TxtObsCancelar As System.Windows.Forms.TextBox
    Friend WithEvents DataCancelado As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As Label
    Friend WithEvents TxtNota As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtItemCompra As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtEmissão As TextBox
End Class
