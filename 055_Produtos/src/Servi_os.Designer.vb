<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmServiços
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmServiços))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ComboBoxServiços = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtPreço1 = New System.Windows.Forms.TextBox()
        Me.TxtPreço2 = New System.Windows.Forms.TextBox()
        Me.TxtPreço3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtProduto = New System.Windows.Forms.TextBox()
        Me.TxtCodpro = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ComboClassificar = New System.Windows.Forms.ComboBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.CheckAlterarTodos = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtFiltroServiço = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtFiltroProduto = New System.Windows.Forms.TextBox()
        Me.TxtServiço = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.CheckExibir = New System.Windows.Forms.CheckBox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(3, 107)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(767, 362)
        Me.DataGridView1.TabIndex = 7
        '
        'ComboBoxServiços
        '
        Me.ComboBoxServiços.FormattingEnabled = True
        Me.ComboBoxServiços.Location = New System.Drawing.Point(3, 56)
        Me.ComboBoxServiços.Name = "ComboBoxServiços"
        Me.ComboBoxServiços.Size = New System.Drawing.Size(437, 21)
        Me.ComboBoxServiços.Sorted = True
        Me.ComboBoxServiços.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Lista de Serviços"
        '
        'TxtPreço1
        '
        Me.TxtPreço1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtPreço1.Location = New System.Drawing.Point(618, 24)
        Me.TxtPreço1.Name = "TxtPreço1"
        Me.TxtPreço1.Size = New System.Drawing.Size(100, 20)
        Me.TxtPreço1.TabIndex = 3
        Me.TxtPreço1.Text = " "
        Me.TxtPreço1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPreço2
        '
        Me.TxtPreço2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtPreço2.Location = New System.Drawing.Point(618, 48)
        Me.TxtPreço2.Name = "TxtPreço2"
        Me.TxtPreço2.Size = New System.Drawing.Size(100, 20)
        Me.TxtPreço2.TabIndex = 4
        Me.TxtPreço2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPreço3
        '
        Me.TxtPreço3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtPreço3.Location = New System.Drawing.Point(618, 72)
        Me.TxtPreço3.Name = "TxtPreço3"
        Me.TxtPreço3.Size = New System.Drawing.Size(100, 20)
        Me.TxtPreço3.TabIndex = 5
        Me.TxtPreço3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(461, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Preço 1"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(461, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Preço 2"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(461, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Preço 3"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(0, 472)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(118, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Excluir Serviços =  DEL"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(0, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Produto"
        '
        'TxtProduto
        '
        Me.TxtProduto.Enabled = False
        Me.TxtProduto.Location = New System.Drawing.Point(3, 19)
        Me.TxtProduto.Name = "TxtProduto"
        Me.TxtProduto.Size = New System.Drawing.Size(437, 20)
        Me.TxtProduto.TabIndex = 14
        '
        'TxtCodpro
        '
        Me.TxtCodpro.Location = New System.Drawing.Point(340, 0)
        Me.TxtCodpro.Name = "TxtCodpro"
        Me.TxtCodpro.Size = New System.Drawing.Size(100, 20)
        Me.TxtCodpro.TabIndex = 15
        Me.TxtCodpro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtCodpro.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.ComboClassificar)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.CheckAlterarTodos)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.TxtFiltroServiço)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.TxtFiltroProduto)
        Me.GroupBox1.Location = New System.Drawing.Point(776, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(197, 390)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Filtro "
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(135, 285)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(56, 64)
        Me.Button2.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.Button2, "Encerrar")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(15, 172)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 13)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "Label10"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 104)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(54, 13)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "Classificar"
        '
        'ComboClassificar
        '
        Me.ComboClassificar.FormattingEnabled = True
        Me.ComboClassificar.Location = New System.Drawing.Point(13, 120)
        Me.ComboClassificar.Name = "ComboClassificar"
        Me.ComboClassificar.Size = New System.Drawing.Size(172, 21)
        Me.ComboClassificar.TabIndex = 26
        '
        'Button5
        '
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(74, 219)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(57, 64)
        Me.Button5.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.Button5, "Imprimir Filtro")
        Me.Button5.UseVisualStyleBackColor = True
        '
        'CheckAlterarTodos
        '
        Me.CheckAlterarTodos.AutoSize = True
        Me.CheckAlterarTodos.Location = New System.Drawing.Point(13, 147)
        Me.CheckAlterarTodos.Name = "CheckAlterarTodos"
        Me.CheckAlterarTodos.Size = New System.Drawing.Size(89, 17)
        Me.CheckAlterarTodos.TabIndex = 24
        Me.CheckAlterarTodos.Text = "Alterar Todos"
        Me.CheckAlterarTodos.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(5, 219)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(63, 64)
        Me.Button4.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.Button4, "Limpar Filtro")
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(135, 219)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(56, 64)
        Me.Button3.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.Button3, "Aplicar Filtro")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 65)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Serviço"
        '
        'TxtFiltroServiço
        '
        Me.TxtFiltroServiço.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtFiltroServiço.Location = New System.Drawing.Point(11, 81)
        Me.TxtFiltroServiço.Name = "TxtFiltroServiço"
        Me.TxtFiltroServiço.Size = New System.Drawing.Size(174, 20)
        Me.TxtFiltroServiço.TabIndex = 20
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Produto"
        '
        'TxtFiltroProduto
        '
        Me.TxtFiltroProduto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtFiltroProduto.Location = New System.Drawing.Point(11, 42)
        Me.TxtFiltroProduto.Name = "TxtFiltroProduto"
        Me.TxtFiltroProduto.Size = New System.Drawing.Size(174, 20)
        Me.TxtFiltroProduto.TabIndex = 18
        '
        'TxtServiço
        '
        Me.TxtServiço.Location = New System.Drawing.Point(46, 80)
        Me.TxtServiço.Name = "TxtServiço"
        Me.TxtServiço.Size = New System.Drawing.Size(394, 20)
        Me.TxtServiço.TabIndex = 20
        Me.TxtServiço.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(1, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 13)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Serviço"
        Me.Label11.Visible = False
        '
        'Button6
        '
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(446, 55)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(27, 24)
        Me.Button6.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.Button6, "Cadastro de  Serviços")
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(724, 53)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(46, 39)
        Me.Button1.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Button1, "Atualizar Preços")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.Location = New System.Drawing.Point(511, 56)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(27, 24)
        Me.Button7.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.Button7, "Importar Serviços  de Arquivo texto")
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'CheckExibir
        '
        Me.CheckExibir.AutoSize = True
        Me.CheckExibir.Location = New System.Drawing.Point(457, 3)
        Me.CheckExibir.Name = "CheckExibir"
        Me.CheckExibir.Size = New System.Drawing.Size(84, 17)
        Me.CheckExibir.TabIndex = 23
        Me.CheckExibir.Text = "Exibir Todos"
        Me.CheckExibir.UseVisualStyleBackColor = True
        '
        'FrmServiços
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(974, 494)
        Me.Controls.Add(Me.CheckExibir)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.TxtServiço)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TxtCodpro)
        Me.Controls.Add(Me.TxtProduto)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtPreço3)
        Me.Controls.Add(Me.TxtPreço2)
        Me.Controls.Add(Me.TxtPreço1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBoxServiços)
        Me.Controls.Add(Me.DataGridView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmServiços"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Serviços"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBoxServiços As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtPreço1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPreço2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPreço3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtProduto As System.Windows.Forms.TextBox
    Friend WithEvents TxtCodpro As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents CheckAlterarTodos As System.Windows.Forms.CheckBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtFiltroServiço As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtFiltroProduto As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ComboClassificar As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtServiço As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents CheckExibir As System.Windows.Forms.CheckBox
End Class
