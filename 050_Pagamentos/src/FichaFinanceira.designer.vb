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
        Me.Check = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFiltro = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ComboAlterarLote = New System.Windows.Forms.ComboBox()
        Me.RadioBaixarSeleção = New System.Windows.Forms.RadioButton()
        Me.CheckFluxo = New System.Windows.Forms.RadioButton()
        Me.checkExtrato = New System.Windows.Forms.RadioButton()
        Me.ComboContaContabil = New System.Windows.Forms.ComboBox()
        Me.txtSaldoFicha = New System.Windows.Forms.ComboBox()
        Me.FiltrarSeleção = New System.Windows.Forms.RadioButton()
        Me.FiltrarPeríodo = New System.Windows.Forms.RadioButton()
        Me.ComboPeríodo = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PeríodoFinal = New System.Windows.Forms.DateTimePicker()
        Me.PeríodoInicial = New System.Windows.Forms.DateTimePicker()
        Me.BtnGráfico = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button4 = New System.Windows.Forms.Button()
        CType(Me.DataFicha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Check.SuspendLayout()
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
        Me.DataFicha.Location = New System.Drawing.Point(12, 58)
        Me.DataFicha.Name = "DataFicha"
        Me.DataFicha.ReadOnly = True
        Me.DataFicha.RowHeadersVisible = False
        Me.DataFicha.Size = New System.Drawing.Size(1275, 408)
        Me.DataFicha.TabIndex = 18
        '
        'LblSaldo
        '
        Me.LblSaldo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblSaldo.AutoSize = True
        Me.LblSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSaldo.Location = New System.Drawing.Point(1022, 477)
        Me.LblSaldo.Name = "LblSaldo"
        Me.LblSaldo.Size = New System.Drawing.Size(0, 24)
        Me.LblSaldo.TabIndex = 20
        '
        'Check
        '
        Me.Check.Controls.Add(Me.Label2)
        Me.Check.Controls.Add(Me.txtFiltro)
        Me.Check.Controls.Add(Me.Button2)
        Me.Check.Controls.Add(Me.Button3)
        Me.Check.Controls.Add(Me.Button1)
        Me.Check.Controls.Add(Me.ComboAlterarLote)
        Me.Check.Controls.Add(Me.RadioBaixarSeleção)
        Me.Check.Controls.Add(Me.CheckFluxo)
        Me.Check.Controls.Add(Me.checkExtrato)
        Me.Check.Controls.Add(Me.ComboContaContabil)
        Me.Check.Controls.Add(Me.txtSaldoFicha)
        Me.Check.Controls.Add(Me.FiltrarSeleção)
        Me.Check.Controls.Add(Me.FiltrarPeríodo)
        Me.Check.Controls.Add(Me.ComboPeríodo)
        Me.Check.Controls.Add(Me.Label3)
        Me.Check.Controls.Add(Me.Label1)
        Me.Check.Controls.Add(Me.PeríodoFinal)
        Me.Check.Controls.Add(Me.PeríodoInicial)
        Me.Check.Location = New System.Drawing.Point(12, 3)
        Me.Check.Name = "Check"
        Me.Check.Size = New System.Drawing.Size(1165, 55)
        Me.Check.TabIndex = 31
        Me.Check.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(786, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 52
        Me.Label2.Text = "Filtrar contendo:"
        '
        'txtFiltro
        '
        Me.txtFiltro.Location = New System.Drawing.Point(789, 29)
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.Size = New System.Drawing.Size(152, 20)
        Me.txtFiltro.TabIndex = 39
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(1112, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(55, 49)
        Me.Button2.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.Button2, "Somar Itens Selecionados")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(1065, 0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(47, 49)
        Me.Button3.TabIndex = 49
        Me.ToolTip1.SetToolTip(Me.Button3, "Importar arquivo texto (extrato)")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(1017, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(48, 49)
        Me.Button1.TabIndex = 48
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ComboAlterarLote
        '
        Me.ComboAlterarLote.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAlterarLote.FormattingEnabled = True
        Me.ComboAlterarLote.Items.AddRange(New Object() {"", "Baixar", "Agendar", "Autorizar", "Vencimento"})
        Me.ComboAlterarLote.Location = New System.Drawing.Point(457, 30)
        Me.ComboAlterarLote.Name = "ComboAlterarLote"
        Me.ComboAlterarLote.Size = New System.Drawing.Size(129, 21)
        Me.ComboAlterarLote.TabIndex = 47
        '
        'RadioBaixarSeleção
        '
        Me.RadioBaixarSeleção.AutoSize = True
        Me.RadioBaixarSeleção.ForeColor = System.Drawing.Color.Blue
        Me.RadioBaixarSeleção.Location = New System.Drawing.Point(457, 9)
        Me.RadioBaixarSeleção.Name = "RadioBaixarSeleção"
        Me.RadioBaixarSeleção.Size = New System.Drawing.Size(97, 17)
        Me.RadioBaixarSeleção.TabIndex = 46
        Me.RadioBaixarSeleção.TabStop = True
        Me.RadioBaixarSeleção.Text = "Alterar por Lote"
        Me.RadioBaixarSeleção.UseVisualStyleBackColor = True
        '
        'CheckFluxo
        '
        Me.CheckFluxo.AutoSize = True
        Me.CheckFluxo.ForeColor = System.Drawing.Color.Blue
        Me.CheckFluxo.Location = New System.Drawing.Point(77, 9)
        Me.CheckFluxo.Name = "CheckFluxo"
        Me.CheckFluxo.Size = New System.Drawing.Size(79, 17)
        Me.CheckFluxo.TabIndex = 45
        Me.CheckFluxo.TabStop = True
        Me.CheckFluxo.Text = "Fluxo Caixa"
        Me.CheckFluxo.UseVisualStyleBackColor = True
        '
        'checkExtrato
        '
        Me.checkExtrato.AutoSize = True
        Me.checkExtrato.ForeColor = System.Drawing.Color.Blue
        Me.checkExtrato.Location = New System.Drawing.Point(4, 9)
        Me.checkExtrato.Name = "checkExtrato"
        Me.checkExtrato.Size = New System.Drawing.Size(58, 17)
        Me.checkExtrato.TabIndex = 44
        Me.checkExtrato.TabStop = True
        Me.checkExtrato.Text = "Extrato"
        Me.checkExtrato.UseVisualStyleBackColor = True
        '
        'ComboContaContabil
        '
        Me.ComboContaContabil.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboContaContabil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboContaContabil.FormattingEnabled = True
        Me.ComboContaContabil.Location = New System.Drawing.Point(4, 30)
        Me.ComboContaContabil.Name = "ComboContaContabil"
        Me.ComboContaContabil.Size = New System.Drawing.Size(156, 21)
        Me.ComboContaContabil.TabIndex = 38
        '
        'txtSaldoFicha
        '
        Me.txtSaldoFicha.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSaldoFicha.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtSaldoFicha.FormattingEnabled = True
        Me.txtSaldoFicha.Location = New System.Drawing.Point(169, 29)
        Me.txtSaldoFicha.Name = "txtSaldoFicha"
        Me.txtSaldoFicha.Size = New System.Drawing.Size(136, 21)
        Me.txtSaldoFicha.TabIndex = 37
        '
        'FiltrarSeleção
        '
        Me.FiltrarSeleção.AutoSize = True
        Me.FiltrarSeleção.ForeColor = System.Drawing.Color.Blue
        Me.FiltrarSeleção.Location = New System.Drawing.Point(169, 9)
        Me.FiltrarSeleção.Name = "FiltrarSeleção"
        Me.FiltrarSeleção.Size = New System.Drawing.Size(92, 17)
        Me.FiltrarSeleção.TabIndex = 36
        Me.FiltrarSeleção.TabStop = True
        Me.FiltrarSeleção.Text = "Filtrar Seleção"
        Me.FiltrarSeleção.UseVisualStyleBackColor = True
        '
        'FiltrarPeríodo
        '
        Me.FiltrarPeríodo.AutoSize = True
        Me.FiltrarPeríodo.ForeColor = System.Drawing.Color.Blue
        Me.FiltrarPeríodo.Location = New System.Drawing.Point(311, 10)
        Me.FiltrarPeríodo.Name = "FiltrarPeríodo"
        Me.FiltrarPeríodo.Size = New System.Drawing.Size(91, 17)
        Me.FiltrarPeríodo.TabIndex = 35
        Me.FiltrarPeríodo.TabStop = True
        Me.FiltrarPeríodo.Text = "Filtrar Período"
        Me.FiltrarPeríodo.UseVisualStyleBackColor = True
        '
        'ComboPeríodo
        '
        Me.ComboPeríodo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPeríodo.Enabled = False
        Me.ComboPeríodo.FormattingEnabled = True
        Me.ComboPeríodo.Location = New System.Drawing.Point(311, 29)
        Me.ComboPeríodo.Name = "ComboPeríodo"
        Me.ComboPeríodo.Size = New System.Drawing.Size(140, 21)
        Me.ComboPeríodo.TabIndex = 34
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(688, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Período Final"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(589, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Período Inicial"
        '
        'PeríodoFinal
        '
        Me.PeríodoFinal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PeríodoFinal.Enabled = False
        Me.PeríodoFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.PeríodoFinal.Location = New System.Drawing.Point(691, 29)
        Me.PeríodoFinal.Name = "PeríodoFinal"
        Me.PeríodoFinal.Size = New System.Drawing.Size(92, 20)
        Me.PeríodoFinal.TabIndex = 30
        '
        'PeríodoInicial
        '
        Me.PeríodoInicial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PeríodoInicial.Enabled = False
        Me.PeríodoInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.PeríodoInicial.Location = New System.Drawing.Point(592, 29)
        Me.PeríodoInicial.Name = "PeríodoInicial"
        Me.PeríodoInicial.Size = New System.Drawing.Size(92, 20)
        Me.PeríodoInicial.TabIndex = 29
        '
        'BtnGráfico
        '
        Me.BtnGráfico.Image = CType(resources.GetObject("BtnGráfico.Image"), System.Drawing.Image)
        Me.BtnGráfico.Location = New System.Drawing.Point(1179, 2)
        Me.BtnGráfico.Name = "BtnGráfico"
        Me.BtnGráfico.Size = New System.Drawing.Size(54, 51)
        Me.BtnGráfico.TabIndex = 51
        Me.BtnGráfico.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(500, 477)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 24)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "Label6"
        Me.Label6.Visible = False
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(258, 477)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 24)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "Label7"
        Me.Label7.Visible = False
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(13, 477)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 24)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Label8"
        Me.Label8.Visible = False
        '
        'Button4
        '
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(1233, 2)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(54, 51)
        Me.Button4.TabIndex = 53
        Me.Button4.UseVisualStyleBackColor = True
        '
        'FichaFinanceira
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1299, 516)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.BtnGráfico)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Check)
        Me.Controls.Add(Me.LblSaldo)
        Me.Controls.Add(Me.DataFicha)
        Me.Name = "FichaFinanceira"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pagamentos - Ficha Financeira"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataFicha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Check.ResumeLayout(False)
        Me.Check.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataFicha As System.Windows.Forms.DataGridView
    Friend WithEvents LblSaldo As System.Windows.Forms.Label
    Friend WithEvents Check As System.Windows.Forms.GroupBox
    Friend WithEvents ComboPeríodo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PeríodoFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents PeríodoInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents FiltrarPeríodo As System.Windows.Forms.RadioButton
    Friend WithEvents txtSaldoFicha As System.Windows.Forms.ComboBox
    Friend WithEvents FiltrarSeleção As System.Windows.Forms.RadioButton
    Friend WithEvents ComboContaContabil As System.Windows.Forms.ComboBox
    Friend WithEvents CheckFluxo As System.Windows.Forms.RadioButton
    Friend WithEvents checkExtrato As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RadioBaixarSeleção As System.Windows.Forms.RadioButton
    Friend WithEvents ComboAlterarLote As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents BtnGráfico As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFiltro As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
End Class
