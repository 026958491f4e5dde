<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRetorno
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRetorno))
        Me.txtCaminho = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnBaixar = New System.Windows.Forms.Button
        Me.btnProcurar = New System.Windows.Forms.Button
        Me.dgvbaixamento = New System.Windows.Forms.DataGridView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtOcorrencias = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bntLimpar = New System.Windows.Forms.Button
        Me.btnSair = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblTotalPago = New System.Windows.Forms.Label
        Me.lblTotalTit = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvbaixamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCaminho
        '
        Me.txtCaminho.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCaminho.BackColor = System.Drawing.SystemColors.Window
        Me.txtCaminho.Location = New System.Drawing.Point(9, 29)
        Me.txtCaminho.Name = "txtCaminho"
        Me.txtCaminho.ReadOnly = True
        Me.txtCaminho.Size = New System.Drawing.Size(903, 20)
        Me.txtCaminho.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCaminho, "Caminho do Arquivo")
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnBaixar)
        Me.GroupBox1.Controls.Add(Me.btnProcurar)
        Me.GroupBox1.Controls.Add(Me.txtCaminho)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Red
        Me.GroupBox1.Location = New System.Drawing.Point(16, 343)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1015, 62)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Arquivo Retorno"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Caminho:"
        '
        'btnBaixar
        '
        Me.btnBaixar.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnBaixar.FlatAppearance.BorderColor = System.Drawing.Color.Goldenrod
        Me.btnBaixar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBaixar.Image = CType(resources.GetObject("btnBaixar.Image"), System.Drawing.Image)
        Me.btnBaixar.Location = New System.Drawing.Point(958, 23)
        Me.btnBaixar.Name = "btnBaixar"
        Me.btnBaixar.Size = New System.Drawing.Size(31, 33)
        Me.btnBaixar.TabIndex = 0
        Me.btnBaixar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnBaixar, "Baixar Títulos")
        Me.btnBaixar.UseVisualStyleBackColor = True
        '
        'btnProcurar
        '
        Me.btnProcurar.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnProcurar.FlatAppearance.BorderColor = System.Drawing.Color.Goldenrod
        Me.btnProcurar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProcurar.Image = My.Resources.Resources.luupa
        Me.btnProcurar.Location = New System.Drawing.Point(928, 23)
        Me.btnProcurar.Name = "btnProcurar"
        Me.btnProcurar.Size = New System.Drawing.Size(31, 33)
        Me.btnProcurar.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnProcurar, "Pesquisar Arquivos Retornos")
        Me.btnProcurar.UseVisualStyleBackColor = True
        '
        'dgvbaixamento
        '
        Me.dgvbaixamento.AllowUserToAddRows = False
        Me.dgvbaixamento.AllowUserToDeleteRows = False
        Me.dgvbaixamento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvbaixamento.BackgroundColor = System.Drawing.SystemColors.ControlDark
        Me.dgvbaixamento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvbaixamento.Location = New System.Drawing.Point(11, 16)
        Me.dgvbaixamento.Name = "dgvbaixamento"
        Me.dgvbaixamento.ReadOnly = True
        Me.dgvbaixamento.RowHeadersVisible = False
        Me.dgvbaixamento.Size = New System.Drawing.Size(1000, 294)
        Me.dgvbaixamento.TabIndex = 4
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.dgvbaixamento)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Red
        Me.GroupBox2.Location = New System.Drawing.Point(14, 18)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1023, 318)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Registros a Serem Processados"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.txtOcorrencias)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Red
        Me.GroupBox3.Location = New System.Drawing.Point(18, 413)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1013, 209)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Ocorrências"
        '
        'txtOcorrencias
        '
        Me.txtOcorrencias.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOcorrencias.BackColor = System.Drawing.SystemColors.Window
        Me.txtOcorrencias.Location = New System.Drawing.Point(6, 16)
        Me.txtOcorrencias.Multiline = True
        Me.txtOcorrencias.Name = "txtOcorrencias"
        Me.txtOcorrencias.ReadOnly = True
        Me.txtOcorrencias.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOcorrencias.Size = New System.Drawing.Size(1000, 184)
        Me.txtOcorrencias.TabIndex = 0
        '
        'bntLimpar
        '
        Me.bntLimpar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bntLimpar.FlatAppearance.BorderColor = System.Drawing.Color.Goldenrod
        Me.bntLimpar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bntLimpar.Image = My.Resources.Resources.Limpar
        Me.bntLimpar.Location = New System.Drawing.Point(944, 651)
        Me.bntLimpar.Name = "bntLimpar"
        Me.bntLimpar.Size = New System.Drawing.Size(44, 45)
        Me.bntLimpar.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.bntLimpar, "Limpar")
        Me.bntLimpar.UseVisualStyleBackColor = True
        '
        'btnSair
        '
        Me.btnSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSair.FlatAppearance.BorderColor = System.Drawing.Color.Goldenrod
        Me.btnSair.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSair.Image = My.Resources.Resources.Sair__1_
        Me.btnSair.Location = New System.Drawing.Point(987, 651)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(44, 45)
        Me.btnSair.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btnSair, "Sair")
        Me.btnSair.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(21, 635)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Total dos Titulos: R$"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(21, 667)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Total Pago: R$"
        '
        'lblTotalPago
        '
        Me.lblTotalPago.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalPago.AutoSize = True
        Me.lblTotalPago.ForeColor = System.Drawing.Color.Blue
        Me.lblTotalPago.Location = New System.Drawing.Point(131, 667)
        Me.lblTotalPago.Name = "lblTotalPago"
        Me.lblTotalPago.Size = New System.Drawing.Size(0, 13)
        Me.lblTotalPago.TabIndex = 11
        '
        'lblTotalTit
        '
        Me.lblTotalTit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalTit.AutoSize = True
        Me.lblTotalTit.ForeColor = System.Drawing.Color.Blue
        Me.lblTotalTit.Location = New System.Drawing.Point(131, 635)
        Me.lblTotalTit.Name = "lblTotalTit"
        Me.lblTotalTit.Size = New System.Drawing.Size(0, 13)
        Me.lblTotalTit.TabIndex = 10
        '
        'frmRetorno
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FloralWhite
        Me.ClientSize = New System.Drawing.Size(1049, 708)
        Me.Controls.Add(Me.lblTotalPago)
        Me.Controls.Add(Me.lblTotalTit)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.bntLimpar)
        Me.Controls.Add(Me.btnSair)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRetorno"
        Me.Text = "Retorno"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvbaixamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnBaixar As System.Windows.Forms.Button
    Friend WithEvents txtCaminho As System.Windows.Forms.TextBox
    Friend WithEvents btnProcurar As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvbaixamento As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtOcorrencias As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnSair As System.Windows.Forms.Button
    Friend WithEvents bntLimpar As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTotalPago As System.Windows.Forms.Label
    Friend WithEvents lblTotalTit As System.Windows.Forms.Label
End Class
