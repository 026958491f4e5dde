<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class exportar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(exportar))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckPedidos = New System.Windows.Forms.CheckBox()
        Me.CheckCaixa = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Data = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckPreços = New System.Windows.Forms.CheckBox()
        Me.CheckSelecionados = New System.Windows.Forms.CheckBox()
        Me.CheckAlterados = New System.Windows.Forms.CheckBox()
        Me.CheckTodos = New System.Windows.Forms.CheckBox()
        Me.CheckClientes = New System.Windows.Forms.CheckBox()
        Me.CheckProdutos = New System.Windows.Forms.CheckBox()
        Me.RadioImportar = New System.Windows.Forms.RadioButton()
        Me.RadioExportar = New System.Windows.Forms.RadioButton()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"),System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(12, 435)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 54)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = " Atualizar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"),System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(752, 435)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 54)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = " Sair"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.CheckPedidos)
        Me.GroupBox1.Controls.Add(Me.CheckCaixa)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Data)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CheckPreços)
        Me.GroupBox1.Controls.Add(Me.CheckSelecionados)
        Me.GroupBox1.Controls.Add(Me.CheckAlterados)
        Me.GroupBox1.Controls.Add(Me.CheckTodos)
        Me.GroupBox1.Controls.Add(Me.CheckClientes)
        Me.GroupBox1.Controls.Add(Me.CheckProdutos)
        Me.GroupBox1.Controls.Add(Me.RadioImportar)
        Me.GroupBox1.Controls.Add(Me.RadioExportar)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(815, 85)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'CheckPedidos
        '
        Me.CheckPedidos.AutoSize = True
        Me.CheckPedidos.Location = New System.Drawing.Point(94, 39)
        Me.CheckPedidos.Name = "CheckPedidos"
        Me.CheckPedidos.Size = New System.Drawing.Size(64, 17)
        Me.CheckPedidos.TabIndex = 18
        Me.CheckPedidos.Text = "Pedidos"
        Me.CheckPedidos.UseVisualStyleBackColor = True
        '
        'CheckCaixa
        '
        Me.CheckCaixa.AutoSize = True
        Me.CheckCaixa.Location = New System.Drawing.Point(94, 61)
        Me.CheckCaixa.Name = "CheckCaixa"
        Me.CheckCaixa.Size = New System.Drawing.Size(52, 17)
        Me.CheckCaixa.TabIndex = 17
        Me.CheckCaixa.Text = "Caixa"
        Me.CheckCaixa.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(188, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Data:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Data
        '
        Me.Data.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Data.Location = New System.Drawing.Point(227, 59)
        Me.Data.Name = "Data"
        Me.Data.Size = New System.Drawing.Size(108, 20)
        Me.Data.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(348, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Arquivo:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Button4.Enabled = False
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"),System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button4.Location = New System.Drawing.Point(734, 39)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 41)
        Me.Button4.TabIndex = 8
        Me.Button4.Text = "Localizar"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(400, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Local"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(669, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Label1"
        '
        'CheckPreços
        '
        Me.CheckPreços.AutoSize = True
        Me.CheckPreços.Checked = True
        Me.CheckPreços.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckPreços.Location = New System.Drawing.Point(191, 39)
        Me.CheckPreços.Name = "CheckPreços"
        Me.CheckPreços.Size = New System.Drawing.Size(102, 17)
        Me.CheckPreços.TabIndex = 12
        Me.CheckPreços.Text = "Atualizar Preços"
        Me.CheckPreços.UseVisualStyleBackColor = True
        Me.CheckPreços.Visible = False
        '
        'CheckSelecionados
        '
        Me.CheckSelecionados.AutoSize = True
        Me.CheckSelecionados.Location = New System.Drawing.Point(392, 16)
        Me.CheckSelecionados.Name = "CheckSelecionados"
        Me.CheckSelecionados.Size = New System.Drawing.Size(90, 17)
        Me.CheckSelecionados.TabIndex = 10
        Me.CheckSelecionados.Text = "Selecionados"
        Me.CheckSelecionados.UseVisualStyleBackColor = True
        '
        'CheckAlterados
        '
        Me.CheckAlterados.AutoSize = True
        Me.CheckAlterados.Location = New System.Drawing.Point(270, 16)
        Me.CheckAlterados.Name = "CheckAlterados"
        Me.CheckAlterados.Size = New System.Drawing.Size(102, 17)
        Me.CheckAlterados.TabIndex = 8
        Me.CheckAlterados.Text = "Alterados no dia"
        Me.CheckAlterados.UseVisualStyleBackColor = True
        '
        'CheckTodos
        '
        Me.CheckTodos.AutoSize = True
        Me.CheckTodos.Location = New System.Drawing.Point(191, 16)
        Me.CheckTodos.Name = "CheckTodos"
        Me.CheckTodos.Size = New System.Drawing.Size(56, 17)
        Me.CheckTodos.TabIndex = 6
        Me.CheckTodos.Text = "Todos"
        Me.CheckTodos.UseVisualStyleBackColor = True
        '
        'CheckClientes
        '
        Me.CheckClientes.AutoSize = True
        Me.CheckClientes.Enabled = False
        Me.CheckClientes.Location = New System.Drawing.Point(5, 62)
        Me.CheckClientes.Name = "CheckClientes"
        Me.CheckClientes.Size = New System.Drawing.Size(63, 17)
        Me.CheckClientes.TabIndex = 5
        Me.CheckClientes.Text = "Clientes"
        Me.CheckClientes.UseVisualStyleBackColor = True
        '
        'CheckProdutos
        '
        Me.CheckProdutos.AutoSize = True
        Me.CheckProdutos.Location = New System.Drawing.Point(5, 39)
        Me.CheckProdutos.Name = "CheckProdutos"
        Me.CheckProdutos.Size = New System.Drawing.Size(68, 17)
        Me.CheckProdutos.TabIndex = 3
        Me.CheckProdutos.Text = "Produtos"
        Me.CheckProdutos.UseVisualStyleBackColor = True
        '
        'RadioImportar
        '
        Me.RadioImportar.AutoSize = True
        Me.RadioImportar.Location = New System.Drawing.Point(94, 16)
        Me.RadioImportar.Name = "RadioImportar"
        Me.RadioImportar.Size = New System.Drawing.Size(63, 17)
        Me.RadioImportar.TabIndex = 1
        Me.RadioImportar.TabStop = True
        Me.RadioImportar.Text = "Importar"
        Me.RadioImportar.UseVisualStyleBackColor = True
        '
        'RadioExportar
        '
        Me.RadioExportar.AutoSize = True
        Me.RadioExportar.Location = New System.Drawing.Point(5, 16)
        Me.RadioExportar.Name = "RadioExportar"
        Me.RadioExportar.Size = New System.Drawing.Size(64, 17)
        Me.RadioExportar.TabIndex = 0
        Me.RadioExportar.TabStop = True
        Me.RadioExportar.Text = "Exportar"
        Me.RadioExportar.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"),System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button3.Location = New System.Drawing.Point(94, 435)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 54)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "Enviar"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 103)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(815, 326)
        Me.DataGridView1.TabIndex = 7
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"),System.Drawing.Image)
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button5.Location = New System.Drawing.Point(175, 435)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 54)
        Me.Button5.TabIndex = 8
        Me.Button5.Text = "Limpar"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button5.UseVisualStyleBackColor = True
        '
        'exportar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(839, 501)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "exportar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Exportar Dados"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckProdutos As System.Windows.Forms.CheckBox
    Friend WithEvents RadioImportar As System.Windows.Forms.RadioButton
    Friend WithEvents RadioExportar As System.Windows.Forms.RadioButton
    Friend WithEvents CheckTodos As System.Windows.Forms.CheckBox
    Friend WithEvents CheckClientes As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAlterados As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSelecionados As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreços As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Data As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckCaixa As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPedidos As System.Windows.Forms.CheckBox

End Class
