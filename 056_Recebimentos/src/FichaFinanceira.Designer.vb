<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FichaFinanceira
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FichaFinanceira))
        Me.DataFicha = New System.Windows.Forms.DataGridView()
        Me.LblSaldo = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ComboPeríodo = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PeríodoFinal = New System.Windows.Forms.DateTimePicker()
        Me.PeríodoInicial = New System.Windows.Forms.DateTimePicker()
        Me.FiltrarPeríodo = New System.Windows.Forms.CheckBox()
        Me.CheckBoxBaixar = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMensagemAdicional = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Nomecli = New System.Windows.Forms.TextBox()
        Me.CódigoCliente = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFiltro = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Filtro = New System.Windows.Forms.Button()
        Me.GerarBoletoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VisualizarBoletoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirBoletoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnviarBoletoPorEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WhatsAppToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SomarSelecionadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataFicha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataFicha
        '
        Me.DataFicha.AllowUserToAddRows = False
        Me.DataFicha.AllowUserToDeleteRows = False
        Me.DataFicha.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataFicha.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataFicha.Location = New System.Drawing.Point(12, 73)
        Me.DataFicha.Name = "DataFicha"
        Me.DataFicha.ReadOnly = True
        Me.DataFicha.RowHeadersVisible = False
        Me.DataFicha.Size = New System.Drawing.Size(1346, 364)
        Me.DataFicha.TabIndex = 18
        '
        'LblSaldo
        '
        Me.LblSaldo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblSaldo.AutoSize = True
        Me.LblSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSaldo.Location = New System.Drawing.Point(679, 445)
        Me.LblSaldo.Name = "LblSaldo"
        Me.LblSaldo.Size = New System.Drawing.Size(0, 25)
        Me.LblSaldo.TabIndex = 20
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.ComboPeríodo)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.PeríodoFinal)
        Me.GroupBox1.Controls.Add(Me.PeríodoInicial)
        Me.GroupBox1.Location = New System.Drawing.Point(807, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(356, 52)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        '
        'ComboPeríodo
        '
        Me.ComboPeríodo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPeríodo.FormattingEnabled = True
        Me.ComboPeríodo.Location = New System.Drawing.Point(12, 24)
        Me.ComboPeríodo.Name = "ComboPeríodo"
        Me.ComboPeríodo.Size = New System.Drawing.Size(121, 21)
        Me.ComboPeríodo.Sorted = True
        Me.ComboPeríodo.TabIndex = 36
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(244, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Período Final"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(136, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Período Inicial"
        '
        'PeríodoFinal
        '
        Me.PeríodoFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.PeríodoFinal.Location = New System.Drawing.Point(247, 24)
        Me.PeríodoFinal.Name = "PeríodoFinal"
        Me.PeríodoFinal.Size = New System.Drawing.Size(102, 20)
        Me.PeríodoFinal.TabIndex = 31
        '
        'PeríodoInicial
        '
        Me.PeríodoInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.PeríodoInicial.Location = New System.Drawing.Point(139, 24)
        Me.PeríodoInicial.Name = "PeríodoInicial"
        Me.PeríodoInicial.Size = New System.Drawing.Size(102, 20)
        Me.PeríodoInicial.TabIndex = 30
        '
        'FiltrarPeríodo
        '
        Me.FiltrarPeríodo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FiltrarPeríodo.AutoSize = True
        Me.FiltrarPeríodo.ForeColor = System.Drawing.Color.Blue
        Me.FiltrarPeríodo.Location = New System.Drawing.Point(819, -1)
        Me.FiltrarPeríodo.Name = "FiltrarPeríodo"
        Me.FiltrarPeríodo.Size = New System.Drawing.Size(112, 17)
        Me.FiltrarPeríodo.TabIndex = 32
        Me.FiltrarPeríodo.Text = "Filtrar Por Seleção"
        Me.FiltrarPeríodo.UseVisualStyleBackColor = True
        '
        'CheckBoxBaixar
        '
        Me.CheckBoxBaixar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxBaixar.AutoSize = True
        Me.CheckBoxBaixar.ForeColor = System.Drawing.Color.Blue
        Me.CheckBoxBaixar.Location = New System.Drawing.Point(959, -1)
        Me.CheckBoxBaixar.Name = "CheckBoxBaixar"
        Me.CheckBoxBaixar.Size = New System.Drawing.Size(117, 17)
        Me.CheckBoxBaixar.TabIndex = 43
        Me.CheckBoxBaixar.Text = "Alterar Por Seleção"
        Me.CheckBoxBaixar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(380, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(194, 13)
        Me.Label2.TabIndex = 45
        Me.Label2.Text = "Mensagem complementar para o e-mail "
        '
        'txtMensagemAdicional
        '
        Me.txtMensagemAdicional.Location = New System.Drawing.Point(380, 17)
        Me.txtMensagemAdicional.Multiline = True
        Me.txtMensagemAdicional.Name = "txtMensagemAdicional"
        Me.txtMensagemAdicional.Size = New System.Drawing.Size(191, 47)
        Me.txtMensagemAdicional.TabIndex = 44
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Nomecli)
        Me.GroupBox2.Controls.Add(Me.CódigoCliente)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(362, 61)
        Me.GroupBox2.TabIndex = 46
        Me.GroupBox2.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(60, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Nome"
        '
        'Nomecli
        '
        Me.Nomecli.Location = New System.Drawing.Point(63, 30)
        Me.Nomecli.Name = "Nomecli"
        Me.Nomecli.Size = New System.Drawing.Size(189, 20)
        Me.Nomecli.TabIndex = 40
        '
        'CódigoCliente
        '
        Me.CódigoCliente.Location = New System.Drawing.Point(6, 30)
        Me.CódigoCliente.Name = "CódigoCliente"
        Me.CódigoCliente.Size = New System.Drawing.Size(51, 20)
        Me.CódigoCliente.TabIndex = 39
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(6, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Cliente"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GerarBoletoToolStripMenuItem, Me.VisualizarBoletoToolStripMenuItem, Me.ImprimirBoletoToolStripMenuItem, Me.EnviarBoletoPorEmailToolStripMenuItem, Me.WhatsAppToolStripMenuItem, Me.SomarSelecionadosToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(202, 136)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(609, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 13)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = "Filtrar contendo:"
        '
        'txtFiltro
        '
        Me.txtFiltro.Location = New System.Drawing.Point(612, 43)
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.Size = New System.Drawing.Size(189, 20)
        Me.txtFiltro.TabIndex = 44
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(1298, 20)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(60, 44)
        Me.Button3.TabIndex = 48
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Button3, "Imprimir consulta da tela")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(1235, 20)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(60, 44)
        Me.Button4.TabIndex = 47
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Button4, "Imprimir consulta da tela")
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisarlupa
        Me.Button1.Location = New System.Drawing.Point(258, 9)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(46, 45)
        Me.Button1.TabIndex = 43
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.limpar
        Me.Button2.Location = New System.Drawing.Point(306, 10)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(46, 45)
        Me.Button2.TabIndex = 42
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Filtro
        '
        Me.Filtro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Filtro.Image = CType(resources.GetObject("Filtro.Image"), System.Drawing.Image)
        Me.Filtro.Location = New System.Drawing.Point(1169, 20)
        Me.Filtro.Name = "Filtro"
        Me.Filtro.Size = New System.Drawing.Size(60, 44)
        Me.Filtro.TabIndex = 35
        Me.Filtro.Text = "..."
        Me.Filtro.UseVisualStyleBackColor = True
        '
        'GerarBoletoToolStripMenuItem
        '
        Me.GerarBoletoToolStripMenuItem.Image = CType(resources.GetObject("GerarBoletoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GerarBoletoToolStripMenuItem.Name = "GerarBoletoToolStripMenuItem"
        Me.GerarBoletoToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.GerarBoletoToolStripMenuItem.Text = "Gerar boleto"
        '
        'VisualizarBoletoToolStripMenuItem
        '
        Me.VisualizarBoletoToolStripMenuItem.Image = CType(resources.GetObject("VisualizarBoletoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VisualizarBoletoToolStripMenuItem.Name = "VisualizarBoletoToolStripMenuItem"
        Me.VisualizarBoletoToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.VisualizarBoletoToolStripMenuItem.Text = "Visualizar boleto"
        '
        'ImprimirBoletoToolStripMenuItem
        '
        Me.ImprimirBoletoToolStripMenuItem.Image = CType(resources.GetObject("ImprimirBoletoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ImprimirBoletoToolStripMenuItem.Name = "ImprimirBoletoToolStripMenuItem"
        Me.ImprimirBoletoToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.ImprimirBoletoToolStripMenuItem.Text = "Imprimir boleto"
        '
        'EnviarBoletoPorEmailToolStripMenuItem
        '
        Me.EnviarBoletoPorEmailToolStripMenuItem.Image = CType(resources.GetObject("EnviarBoletoPorEmailToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EnviarBoletoPorEmailToolStripMenuItem.Name = "EnviarBoletoPorEmailToolStripMenuItem"
        Me.EnviarBoletoPorEmailToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.EnviarBoletoPorEmailToolStripMenuItem.Text = "Enviar boleto por e-mail"
        '
        'WhatsAppToolStripMenuItem
        '
        Me.WhatsAppToolStripMenuItem.Image = My.Resources.Resources.whatsApp_peq
        Me.WhatsAppToolStripMenuItem.Name = "WhatsAppToolStripMenuItem"
        Me.WhatsAppToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.WhatsAppToolStripMenuItem.Text = "WhatsApp"
        '
        'SomarSelecionadosToolStripMenuItem
        '
        Me.SomarSelecionadosToolStripMenuItem.Image = My.Resources.Resources.calculadora
        Me.SomarSelecionadosToolStripMenuItem.Name = "SomarSelecionadosToolStripMenuItem"
        Me.SomarSelecionadosToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.SomarSelecionadosToolStripMenuItem.Text = "Somar selecionados"
        '
        'FichaFinanceira
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1370, 479)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtFiltro)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtMensagemAdicional)
        Me.Controls.Add(Me.CheckBoxBaixar)
        Me.Controls.Add(Me.Filtro)
        Me.Controls.Add(Me.FiltrarPeríodo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LblSaldo)
        Me.Controls.Add(Me.DataFicha)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FichaFinanceira"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Recebimentos - Ficha Financeira"
        Me.ToolTip1.SetToolTip(Me, "Imprimir consulta")
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataFicha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataFicha As System.Windows.Forms.DataGridView
    Friend WithEvents LblSaldo As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FiltrarPeríodo As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PeríodoFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents PeríodoInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents ComboPeríodo As System.Windows.Forms.ComboBox
    Friend WithEvents Filtro As System.Windows.Forms.Button
    Friend WithEvents CheckBoxBaixar As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMensagemAdicional As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Nomecli As System.Windows.Forms.TextBox
    Friend WithEvents CódigoCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GerarBoletoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VisualizarBoletoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimirBoletoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnviarBoletoPorEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WhatsAppToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFiltro As System.Windows.Forms.TextBox
    Friend WithEvents SomarSelecionadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
