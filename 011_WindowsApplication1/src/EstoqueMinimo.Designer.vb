<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EstoqueMinimo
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EstoqueMinimo))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbLinha = New System.Windows.Forms.ComboBox()
        Me.cbSetor = New System.Windows.Forms.ComboBox()
        Me.cbMarca = New System.Windows.Forms.ComboBox()
        Me.cbTipoProduto = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioAnotações = New System.Windows.Forms.RadioButton()
        Me.RadioMinimo = New System.Windows.Forms.RadioButton()
        Me.DataGridEstoqueMinimo = New System.Windows.Forms.DataGridView()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtNumeroPed = New System.Windows.Forms.TextBox()
        Me.btGerarPedido = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CheckNegativo = New System.Windows.Forms.CheckBox()
        Me.btLocalizar = New System.Windows.Forms.Button()
        Me.btLimpar = New System.Windows.Forms.Button()
        Me.btSair = New System.Windows.Forms.Button()
        Me.RadioAnotaçõesDescrição = New System.Windows.Forms.RadioButton()
        Me.txtdescrição = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridEstoqueMinimo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(10, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Linha"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(10, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Setor"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(10, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Marca"
        '
        'cbLinha
        '
        Me.cbLinha.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLinha.FormattingEnabled = True
        Me.cbLinha.Location = New System.Drawing.Point(51, 6)
        Me.cbLinha.Name = "cbLinha"
        Me.cbLinha.Size = New System.Drawing.Size(240, 21)
        Me.cbLinha.TabIndex = 3
        '
        'cbSetor
        '
        Me.cbSetor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSetor.FormattingEnabled = True
        Me.cbSetor.Location = New System.Drawing.Point(51, 31)
        Me.cbSetor.Name = "cbSetor"
        Me.cbSetor.Size = New System.Drawing.Size(240, 21)
        Me.cbSetor.TabIndex = 4
        '
        'cbMarca
        '
        Me.cbMarca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMarca.FormattingEnabled = True
        Me.cbMarca.Location = New System.Drawing.Point(51, 55)
        Me.cbMarca.Name = "cbMarca"
        Me.cbMarca.Size = New System.Drawing.Size(240, 21)
        Me.cbMarca.TabIndex = 5
        '
        'cbTipoProduto
        '
        Me.cbTipoProduto.FormattingEnabled = True
        Me.cbTipoProduto.Location = New System.Drawing.Point(306, 22)
        Me.cbTipoProduto.Name = "cbTipoProduto"
        Me.cbTipoProduto.Size = New System.Drawing.Size(210, 21)
        Me.cbTipoProduto.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(303, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Tipo de Produto"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioAnotaçõesDescrição)
        Me.GroupBox1.Controls.Add(Me.RadioAnotações)
        Me.GroupBox1.Controls.Add(Me.RadioMinimo)
        Me.GroupBox1.Location = New System.Drawing.Point(532, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(287, 67)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        '
        'RadioAnotações
        '
        Me.RadioAnotações.AutoSize = True
        Me.RadioAnotações.ForeColor = System.Drawing.Color.Blue
        Me.RadioAnotações.Location = New System.Drawing.Point(6, 27)
        Me.RadioAnotações.Name = "RadioAnotações"
        Me.RadioAnotações.Size = New System.Drawing.Size(171, 17)
        Me.RadioAnotações.TabIndex = 2
        Me.RadioAnotações.TabStop = True
        Me.RadioAnotações.Text = "Verificar Anotações do produto"
        Me.RadioAnotações.UseVisualStyleBackColor = True
        '
        'RadioMinimo
        '
        Me.RadioMinimo.AutoSize = True
        Me.RadioMinimo.ForeColor = System.Drawing.Color.Blue
        Me.RadioMinimo.Location = New System.Drawing.Point(6, 10)
        Me.RadioMinimo.Name = "RadioMinimo"
        Me.RadioMinimo.Size = New System.Drawing.Size(143, 17)
        Me.RadioMinimo.TabIndex = 0
        Me.RadioMinimo.TabStop = True
        Me.RadioMinimo.Text = "Verificar Estoque Mínimo"
        Me.RadioMinimo.UseVisualStyleBackColor = True
        '
        'DataGridEstoqueMinimo
        '
        Me.DataGridEstoqueMinimo.AllowUserToAddRows = False
        Me.DataGridEstoqueMinimo.AllowUserToDeleteRows = False
        Me.DataGridEstoqueMinimo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridEstoqueMinimo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridEstoqueMinimo.Location = New System.Drawing.Point(13, 82)
        Me.DataGridEstoqueMinimo.Name = "DataGridEstoqueMinimo"
        Me.DataGridEstoqueMinimo.ReadOnly = True
        Me.DataGridEstoqueMinimo.Size = New System.Drawing.Size(907, 336)
        Me.DataGridEstoqueMinimo.TabIndex = 15
        '
        'CheckBox2
        '
        Me.CheckBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox2.Location = New System.Drawing.Point(15, 424)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(109, 17)
        Me.CheckBox2.TabIndex = 16
        Me.CheckBox2.Text = "Selecionar Todos"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "BINOCULR.ICO")
        Me.ImageList1.Images.SetKeyName(1, "limpar.ico")
        Me.ImageList1.Images.SetKeyName(2, "pcicons00021.ico")
        Me.ImageList1.Images.SetKeyName(3, "sair.ico")
        '
        'txtNumeroPed
        '
        Me.txtNumeroPed.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumeroPed.Location = New System.Drawing.Point(926, 240)
        Me.txtNumeroPed.Name = "txtNumeroPed"
        Me.txtNumeroPed.Size = New System.Drawing.Size(97, 20)
        Me.txtNumeroPed.TabIndex = 20
        Me.txtNumeroPed.Visible = False
        '
        'btGerarPedido
        '
        Me.btGerarPedido.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btGerarPedido.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btGerarPedido.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btGerarPedido.ImageKey = "pcicons00021.ico"
        Me.btGerarPedido.ImageList = Me.ImageList1
        Me.btGerarPedido.Location = New System.Drawing.Point(926, 266)
        Me.btGerarPedido.Name = "btGerarPedido"
        Me.btGerarPedido.Size = New System.Drawing.Size(95, 77)
        Me.btGerarPedido.TabIndex = 21
        Me.btGerarPedido.Text = "Gerar Pedido"
        Me.btGerarPedido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btGerarPedido.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(519, 424)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(99, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Foram Encontrados"
        '
        'CheckNegativo
        '
        Me.CheckNegativo.AutoSize = True
        Me.CheckNegativo.ForeColor = System.Drawing.Color.Blue
        Me.CheckNegativo.Location = New System.Drawing.Point(305, 46)
        Me.CheckNegativo.Name = "CheckNegativo"
        Me.CheckNegativo.Size = New System.Drawing.Size(183, 17)
        Me.CheckNegativo.TabIndex = 24
        Me.CheckNegativo.Text = "Não considerar estoque negativo"
        Me.CheckNegativo.UseVisualStyleBackColor = True
        '
        'btLocalizar
        '
        Me.btLocalizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btLocalizar.Image = CType(resources.GetObject("btLocalizar.Image"), System.Drawing.Image)
        Me.btLocalizar.Location = New System.Drawing.Point(926, 82)
        Me.btLocalizar.Name = "btLocalizar"
        Me.btLocalizar.Size = New System.Drawing.Size(97, 73)
        Me.btLocalizar.TabIndex = 25
        Me.btLocalizar.Text = "Filtrar"
        Me.btLocalizar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btLocalizar.UseVisualStyleBackColor = True
        '
        'btLimpar
        '
        Me.btLimpar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btLimpar.Image = CType(resources.GetObject("btLimpar.Image"), System.Drawing.Image)
        Me.btLimpar.Location = New System.Drawing.Point(926, 161)
        Me.btLimpar.Name = "btLimpar"
        Me.btLimpar.Size = New System.Drawing.Size(97, 60)
        Me.btLimpar.TabIndex = 26
        Me.btLimpar.Text = "Limpar"
        Me.btLimpar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btLimpar.UseVisualStyleBackColor = True
        '
        'btSair
        '
        Me.btSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSair.Image = CType(resources.GetObject("btSair.Image"), System.Drawing.Image)
        Me.btSair.Location = New System.Drawing.Point(926, 349)
        Me.btSair.Name = "btSair"
        Me.btSair.Size = New System.Drawing.Size(97, 69)
        Me.btSair.TabIndex = 27
        Me.btSair.Text = "Sair"
        Me.btSair.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btSair.UseVisualStyleBackColor = True
        '
        'RadioAnotaçõesDescrição
        '
        Me.RadioAnotaçõesDescrição.AutoSize = True
        Me.RadioAnotaçõesDescrição.ForeColor = System.Drawing.Color.Blue
        Me.RadioAnotaçõesDescrição.Location = New System.Drawing.Point(6, 46)
        Me.RadioAnotaçõesDescrição.Name = "RadioAnotaçõesDescrição"
        Me.RadioAnotaçõesDescrição.Size = New System.Drawing.Size(238, 17)
        Me.RadioAnotaçõesDescrição.TabIndex = 3
        Me.RadioAnotaçõesDescrição.TabStop = True
        Me.RadioAnotaçõesDescrição.Text = "Verificar Anotações do produto por descrição"
        Me.RadioAnotaçõesDescrição.UseVisualStyleBackColor = True
        '
        'txtdescrição
        '
        Me.txtdescrição.Location = New System.Drawing.Point(825, 56)
        Me.txtdescrição.Name = "txtdescrição"
        Me.txtdescrição.Size = New System.Drawing.Size(198, 20)
        Me.txtdescrição.TabIndex = 28
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(825, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 13)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Descrição do Produto"
        '
        'EstoqueMinimo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1035, 443)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtdescrição)
        Me.Controls.Add(Me.btSair)
        Me.Controls.Add(Me.btLimpar)
        Me.Controls.Add(Me.btLocalizar)
        Me.Controls.Add(Me.CheckNegativo)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.btGerarPedido)
        Me.Controls.Add(Me.txtNumeroPed)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.DataGridEstoqueMinimo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbTipoProduto)
        Me.Controls.Add(Me.cbMarca)
        Me.Controls.Add(Me.cbSetor)
        Me.Controls.Add(Me.cbLinha)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "EstoqueMinimo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Verificar Estoque"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridEstoqueMinimo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbLinha As System.Windows.Forms.ComboBox
    Friend WithEvents cbSetor As System.Windows.Forms.ComboBox
    Friend WithEvents cbMarca As System.Windows.Forms.ComboBox
    Friend WithEvents cbTipoProduto As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioMinimo As System.Windows.Forms.RadioButton
    Friend WithEvents DataGridEstoqueMinimo As System.Windows.Forms.DataGridView
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents txtNumeroPed As System.Windows.Forms.TextBox
    Friend WithEvents btGerarPedido As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents RadioAnotações As System.Windows.Forms.RadioButton
    Friend WithEvents CheckNegativo As System.Windows.Forms.CheckBox
    Friend WithEvents btLocalizar As System.Windows.Forms.Button
    Friend WithEvents btLimpar As System.Windows.Forms.Button
    Friend WithEvents btSair As System.Windows.Forms.Button
    Friend WithEvents RadioAnotaçõesDescrição As System.Windows.Forms.RadioButton
    Friend WithEvents txtdescrição As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
