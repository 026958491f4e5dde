<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PedidosVolumes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PedidosVolumes))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtNumVolume = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtQtdePeças = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPesoProduto = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtLargura = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtAltura = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtProfundidade = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPesoEmbalagem = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPesoTotal = New System.Windows.Forms.TextBox()
        Me.txtNúmeroPedido = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button1.Image = My.Resources.Resources.Confirma__1_
        Me.Button1.Location = New System.Drawing.Point(11, 233)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 48)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = " "
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxtNumVolume
        '
        Me.TxtNumVolume.Enabled = False
        Me.TxtNumVolume.Location = New System.Drawing.Point(128, 9)
        Me.TxtNumVolume.Name = "TxtNumVolume"
        Me.TxtNumVolume.Size = New System.Drawing.Size(144, 20)
        Me.TxtNumVolume.TabIndex = 1
        Me.TxtNumVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Número do Volume"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Qtde de Peças"
        '
        'TxtQtdePeças
        '
        Me.TxtQtdePeças.Enabled = False
        Me.TxtQtdePeças.Location = New System.Drawing.Point(128, 35)
        Me.TxtQtdePeças.Name = "TxtQtdePeças"
        Me.TxtQtdePeças.Size = New System.Drawing.Size(144, 20)
        Me.TxtQtdePeças.TabIndex = 3
        Me.TxtQtdePeças.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Peso Produto"
        '
        'txtPesoProduto
        '
        Me.txtPesoProduto.Location = New System.Drawing.Point(128, 61)
        Me.txtPesoProduto.Name = "txtPesoProduto"
        Me.txtPesoProduto.Size = New System.Drawing.Size(144, 20)
        Me.txtPesoProduto.TabIndex = 0
        Me.txtPesoProduto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 146)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Largura"
        '
        'txtLargura
        '
        Me.txtLargura.Location = New System.Drawing.Point(128, 139)
        Me.txtLargura.Name = "txtLargura"
        Me.txtLargura.Size = New System.Drawing.Size(144, 20)
        Me.txtLargura.TabIndex = 3
        Me.txtLargura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 172)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Altura"
        '
        'txtAltura
        '
        Me.txtAltura.Location = New System.Drawing.Point(128, 165)
        Me.txtAltura.Name = "txtAltura"
        Me.txtAltura.Size = New System.Drawing.Size(144, 20)
        Me.txtAltura.TabIndex = 4
        Me.txtAltura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 198)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Profundidade"
        '
        'txtProfundidade
        '
        Me.txtProfundidade.Location = New System.Drawing.Point(128, 191)
        Me.txtProfundidade.Name = "txtProfundidade"
        Me.txtProfundidade.Size = New System.Drawing.Size(144, 20)
        Me.txtProfundidade.TabIndex = 5
        Me.txtProfundidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.Sair__1_
        Me.Button2.Location = New System.Drawing.Point(197, 233)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 48)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = " "
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 94)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Peso Embalagem"
        '
        'txtPesoEmbalagem
        '
        Me.txtPesoEmbalagem.Location = New System.Drawing.Point(128, 87)
        Me.txtPesoEmbalagem.Name = "txtPesoEmbalagem"
        Me.txtPesoEmbalagem.Size = New System.Drawing.Size(144, 20)
        Me.txtPesoEmbalagem.TabIndex = 1
        Me.txtPesoEmbalagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 120)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Peso Total (F2)"
        '
        'txtPesoTotal
        '
        Me.txtPesoTotal.Location = New System.Drawing.Point(128, 113)
        Me.txtPesoTotal.Name = "txtPesoTotal"
        Me.txtPesoTotal.Size = New System.Drawing.Size(114, 20)
        Me.txtPesoTotal.TabIndex = 2
        Me.txtPesoTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNúmeroPedido
        '
        Me.txtNúmeroPedido.Location = New System.Drawing.Point(224, 217)
        Me.txtNúmeroPedido.Name = "txtNúmeroPedido"
        Me.txtNúmeroPedido.Size = New System.Drawing.Size(48, 20)
        Me.txtNúmeroPedido.TabIndex = 18
        Me.txtNúmeroPedido.Visible = False
        '
        'Button3
        '
        Me.Button3.AutoSize = True
        Me.Button3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(248, 111)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(22, 22)
        Me.Button3.TabIndex = 19
        Me.Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Button3.UseVisualStyleBackColor = True
        '
        'PedidosVolumes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(295, 293)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.txtNúmeroPedido)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtPesoTotal)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtPesoEmbalagem)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtProfundidade)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtAltura)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtLargura)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPesoProduto)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtQtdePeças)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtNumVolume)
        Me.Controls.Add(Me.Button1)
        Me.Name = "PedidosVolumes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Itens Do Volume"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TxtNumVolume As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtQtdePeças As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPesoProduto As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtLargura As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAltura As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtProfundidade As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPesoEmbalagem As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtPesoTotal As System.Windows.Forms.TextBox
    Friend WithEvents txtNúmeroPedido As TextBox
    Friend WithEvents Button3 As Button
End Class
