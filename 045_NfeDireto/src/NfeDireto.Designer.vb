Partial Public Class NfeDireto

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

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Menu = New System.Windows.Forms.ToolStrip()
        Me.Sair = New System.Windows.Forms.ToolStripButton()
        Me.Enviar = New System.Windows.Forms.ToolStripButton()
        Me.Consultar = New System.Windows.Forms.ToolStripButton()
        Me.Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.Danfe = New System.Windows.Forms.ToolStripButton()
        Me.EnviarEmail = New System.Windows.Forms.ToolStripButton()
        Me.Correção = New System.Windows.Forms.ToolStripButton()
        Me.BtnStatus = New System.Windows.Forms.ToolStripButton()
        Me.Inutilizar = New System.Windows.Forms.ToolStripButton()
        Me.LimparChave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.NotaInicial = New System.Windows.Forms.ToolStripTextBox()
        Me.LblNotaFinal = New System.Windows.Forms.ToolStripLabel()
        Me.NotaFinal = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ComboFiltro = New System.Windows.Forms.ToolStripComboBox()
        Me.Filtrar = New System.Windows.Forms.ToolStripButton()
        Me.GeraPDF = New System.Windows.Forms.ToolStripButton()
        Me.LimparFiltro = New System.Windows.Forms.ToolStripButton()
        Me.EnviarDpec = New System.Windows.Forms.ToolStripButton()
        Me.ComboTipoFiltro = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ImportarTxt = New System.Windows.Forms.ToolStripButton()
        Me.Importação = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Validar = New System.Windows.Forms.ToolStripButton()
        Me.Assinar = New System.Windows.Forms.ToolStripButton()
        Me.Transmitir = New System.Windows.Forms.ToolStripButton()
        Me.VisualDanfe = New System.Windows.Forms.ToolStripButton()
        Me.ArqTxt = New System.Windows.Forms.TextBox()
        Me.Obs = New System.Windows.Forms.TextBox()
        Me.Justificativas = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CheckSeleção = New System.Windows.Forms.CheckBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Menu.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Menu
        '
        Me.Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Sair, Me.Enviar, Me.Consultar, Me.Cancelar, Me.Danfe, Me.EnviarEmail, Me.Correção, Me.BtnStatus, Me.Inutilizar, Me.LimparChave, Me.ToolStripSeparator2, Me.ToolStripLabel1, Me.NotaInicial, Me.LblNotaFinal, Me.NotaFinal, Me.ToolStripSeparator1, Me.ComboFiltro, Me.Filtrar, Me.GeraPDF, Me.LimparFiltro, Me.EnviarDpec, Me.ComboTipoFiltro, Me.ToolStripButton1, Me.ImportarTxt, Me.Importação})
        Me.Menu.Location = New System.Drawing.Point(0, 0)
        Me.Menu.Name = "Menu"
        Me.Menu.Size = New System.Drawing.Size(1264, 25)
        Me.Menu.TabIndex = 0
        '
        'Sair
        '
        Me.Sair.Name = "Sair"
        Me.Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Sair.Text = "Sair"
        '
        'Enviar
        '
        Me.Enviar.Name = "Enviar"
        Me.Enviar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Enviar.Text = "Enviar"
        '
        'Consultar
        '
        Me.Consultar.Name = "Consultar"
        Me.Consultar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Consultar.Text = "Consultar"
        '
        'Cancelar
        '
        Me.Cancelar.Name = "Cancelar"
        Me.Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Cancelar.Text = "Cancelar"
        '
        'Danfe
        '
        Me.Danfe.Name = "Danfe"
        Me.Danfe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Danfe.Text = "Danfe"
        '
        'EnviarEmail
        '
        Me.EnviarEmail.Name = "EnviarEmail"
        Me.EnviarEmail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.EnviarEmail.Text = "e-mail"
        '
        'Correção
        '
        Me.Correção.Name = "Correção"
        Me.Correção.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Correção.Text = "Correção"
        '
        'BtnStatus
        '
        Me.BtnStatus.Name = "BtnStatus"
        Me.BtnStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnStatus.Text = "Status Sefaz"
        '
        'Inutilizar
        '
        Me.Inutilizar.Name = "Inutilizar"
        Me.Inutilizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Inutilizar.Text = "Inutilizar"
        '
        'LimparChave
        '
        Me.LimparChave.Name = "LimparChave"
        Me.LimparChave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.LimparChave.Text = "Limpar Chave"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Text = "Nota Inicial"
        '
        'NotaInicial
        '
        Me.NotaInicial.Name = "NotaInicial"
        Me.NotaInicial.Size = New System.Drawing.Size(80, 25)
        '
        'LblNotaFinal
        '
        Me.LblNotaFinal.Name = "LblNotaFinal"
        Me.LblNotaFinal.Text = "Nota Final"
        '
        'NotaFinal
        '
        Me.NotaFinal.Name = "NotaFinal"
        Me.NotaFinal.Size = New System.Drawing.Size(80, 25)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ComboFiltro
        '
        Me.ComboFiltro.Name = "ComboFiltro"
        Me.ComboFiltro.Items.AddRange(New Object() {"Autorizadas", "Em Aberto", "Canceladas", "Rejeitadas", "Todas"})
        Me.ComboFiltro.Size = New System.Drawing.Size(100, 25)
        '
        'Filtrar
        '
        Me.Filtrar.Name = "Filtrar"
        Me.Filtrar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Filtrar.Text = "Filtrar"
        '
        'GeraPDF
        '
        Me.GeraPDF.Name = "GeraPDF"
        Me.GeraPDF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.GeraPDF.Text = "PDF"
        '
        'LimparFiltro
        '
        Me.LimparFiltro.Name = "LimparFiltro"
        Me.LimparFiltro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.LimparFiltro.Text = "Limpar"
        '
        'EnviarDpec
        '
        Me.EnviarDpec.Name = "EnviarDpec"
        Me.EnviarDpec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.EnviarDpec.Text = "DPEC"
        '
        'ComboTipoFiltro
        '
        Me.ComboTipoFiltro.Name = "ComboTipoFiltro"
        Me.ComboTipoFiltro.Size = New System.Drawing.Size(75, 25)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'ImportarTxt
        '
        Me.ImportarTxt.Name = "ImportarTxt"
        Me.ImportarTxt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ImportarTxt.Text = "Importar TXT"
        '
        'Importação
        '
        Me.Importação.Name = "Importação"
        Me.Importação.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Importação.Text = "Importação"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Validar, Me.Assinar, Me.Transmitir, Me.VisualDanfe})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 25)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1264, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Validar
        '
        Me.Validar.Name = "Validar"
        Me.Validar.Text = "Validar"
        '
        'Assinar
        '
        Me.Assinar.Name = "Assinar"
        Me.Assinar.Text = "Assinar"
        '
        'Transmitir
        '
        Me.Transmitir.Name = "Transmitir"
        Me.Transmitir.Text = "Transmitir"
        '
        'VisualDanfe
        '
        Me.VisualDanfe.Name = "VisualDanfe"
        Me.VisualDanfe.Text = "Visualizar Danfe"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Notas Fiscais"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.Location = New System.Drawing.Point(12, 72)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(1240, 330)
        Me.DataGridView1.TabIndex = 3
        '
        'Column1
        '
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 20
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(12, 410)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Ocorrências"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.Location = New System.Drawing.Point(12, 426)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(760, 150)
        Me.DataGridView2.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(784, 410)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Observações"
        '
        'Obs
        '
        Me.Obs.Multiline = True
        Me.Obs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Obs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Obs.Location = New System.Drawing.Point(784, 426)
        Me.Obs.Name = "Obs"
        Me.Obs.Size = New System.Drawing.Size(468, 150)
        Me.Obs.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.Location = New System.Drawing.Point(12, 584)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Justificativa"
        '
        'Justificativas
        '
        Me.Justificativas.Multiline = True
        Me.Justificativas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Justificativas.Location = New System.Drawing.Point(12, 600)
        Me.Justificativas.Name = "Justificativas"
        Me.Justificativas.Size = New System.Drawing.Size(760, 40)
        Me.Justificativas.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Location = New System.Drawing.Point(784, 584)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Arquivo"
        '
        'ArqTxt
        '
        Me.ArqTxt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ArqTxt.Location = New System.Drawing.Point(784, 600)
        Me.ArqTxt.Name = "ArqTxt"
        Me.ArqTxt.Size = New System.Drawing.Size(380, 20)
        Me.ArqTxt.TabIndex = 11
        '
        'Button2
        '
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(1170, 598)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(82, 23)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "..."
        '
        'CheckSeleção
        '
        Me.CheckSeleção.AutoSize = True
        Me.CheckSeleção.UseVisualStyleBackColor = True
        Me.CheckSeleção.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckSeleção.Location = New System.Drawing.Point(784, 626)
        Me.CheckSeleção.Name = "CheckSeleção"
        Me.CheckSeleção.Size = New System.Drawing.Size(120, 17)
        Me.CheckSeleção.TabIndex = 13
        Me.CheckSeleção.Text = "Seleção"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.Location = New System.Drawing.Point(12, 648)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(300, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Enter na Nota Final: Filtrar"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.Location = New System.Drawing.Point(320, 648)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(300, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Clique na Nota: Ocorrências"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.Location = New System.Drawing.Point(630, 648)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(300, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Enter na Ocorrência: Justificativa"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = ""
        '
        'NfeDireto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1264, 670)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CheckSeleção)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.ArqTxt)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Justificativas)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Obs)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Menu)
        Me.Name = "NfeDireto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NfeDireto-Sefaz"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Menu.ResumeLayout(False)
        Me.Menu.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
