<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProcurarCEST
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProcurarCEST))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtDescrição = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.BtProcurar = New System.Windows.Forms.Button()
        Me.ComboSeguimento = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(-1, 46)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(837, 406)
        Me.DataGridView1.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(327, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Descrição"
        '
        'TxtDescrição
        '
        Me.TxtDescrição.Location = New System.Drawing.Point(330, 21)
        Me.TxtDescrição.Name = "TxtDescrição"
        Me.TxtDescrição.Size = New System.Drawing.Size(284, 20)
        Me.TxtDescrição.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.Limpar
        Me.Button1.Location = New System.Drawing.Point(674, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(51, 40)
        Me.Button1.TabIndex = 3
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.Confirma__1_
        Me.Button2.Location = New System.Drawing.Point(785, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(51, 40)
        Me.Button2.TabIndex = 4
        Me.Button2.UseVisualStyleBackColor = True
        '
        'BtProcurar
        '
        Me.BtProcurar.Image = My.Resources.Resources.luupa
        Me.BtProcurar.Location = New System.Drawing.Point(620, 0)
        Me.BtProcurar.Name = "BtProcurar"
        Me.BtProcurar.Size = New System.Drawing.Size(48, 40)
        Me.BtProcurar.TabIndex = 2
        Me.BtProcurar.UseVisualStyleBackColor = True
        '
        'ComboSeguimento
        '
        Me.ComboSeguimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSeguimento.FormattingEnabled = True
        Me.ComboSeguimento.Items.AddRange(New Object() {"01 - Auto Peças", "02 - Bebidas alcoólicas, exceto cerveja e chope", "03 - Cervejas, chopes, refrigerantes, águas e outras bebidas", "04 - Cigarros e outros produtos derivados do fumo", "05 - Cimentos", "06 - Combustíveis e lubrificantes", "07 - Energia elétrica", "08 - Ferramentas", "09 - Lâmpadas, reatores e ""starter""", "10  - Materiais de construção e congêneres", "11 - Materiais de limpeza", "12 - Materiais elétricos", "13 - Medicamentos de uso humano e outros produtos farmacêuticos para uso humano o" & _
                "u veterinário", "14 - Papéis, plásticos, produtos cerâmicos e vidros", "16 - Pneumáticos, câmaras de ar e protetores de borracha", "17 - Produtos alimentícios", "19 - Produtos de papelaria", "20 - Produtos de perfumaria e de higiene pessoal e cosméticos", "21 - Produtos eletrônicos, eletroeletrônicos e eletrodomésticos", "22 - Rações para animais domésticos", "23 - Sorvetes e preparados para fabricação de sorvetes em máquinas", "24 - Tintas e vernizes", "25 - Veículos automotores", "26 - Veículos de duas e três rodas motorizados", "28 - Venda de mercadorias pelo sistema porta a porta"})
        Me.ComboSeguimento.Location = New System.Drawing.Point(12, 20)
        Me.ComboSeguimento.Name = "ComboSeguimento"
        Me.ComboSeguimento.Size = New System.Drawing.Size(299, 21)
        Me.ComboSeguimento.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Seguimento"
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(730, 0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(51, 40)
        Me.Button3.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.Button3, "Corrige CEST em lote")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'ProcurarCEST
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(840, 454)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboSeguimento)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtDescrição)
        Me.Controls.Add(Me.BtProcurar)
        Me.Controls.Add(Me.DataGridView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ProcurarCEST"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ProcuraCEST"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtDescrição As System.Windows.Forms.TextBox
    Friend WithEvents BtProcurar As System.Windows.Forms.Button
    Friend WithEvents ComboSeguimento As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
