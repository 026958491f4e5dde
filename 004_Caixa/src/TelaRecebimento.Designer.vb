<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TelaRecebimento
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TelaRecebimento))
        Me.DataGridViewTelaRecebimento = New System.Windows.Forms.DataGridView()
        Me.LabelTituloRecebido = New System.Windows.Forms.Label()
        Me.txtRecebido = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtValorTotalFixo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdConfirmarPagamento = New System.Windows.Forms.Button()
        Me.cmdCancelRecebimento = New System.Windows.Forms.Button()
        Me.cmdChamaFormaPagto = New System.Windows.Forms.Button()
        Me.cmdAtualizarTelaRecebimento = New System.Windows.Forms.Button()
        Me.ImprimeCupom = New System.Drawing.Printing.PrintDocument()
        Me.ImprimiCupomDialog = New System.Windows.Forms.PrintDialog()
        Me.ImprimeCupom2Via = New System.Drawing.Printing.PrintDocument()
        Me.ImprimeCupomDialog2Via = New System.Windows.Forms.PrintDialog()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label10 = New System.Windows.Forms.Label()
        CType(Me.DataGridViewTelaRecebimento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewTelaRecebimento
        '
        Me.DataGridViewTelaRecebimento.AllowUserToAddRows = False
        Me.DataGridViewTelaRecebimento.AllowUserToDeleteRows = False
        Me.DataGridViewTelaRecebimento.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.DataGridViewTelaRecebimento.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.DataGridViewTelaRecebimento.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridViewTelaRecebimento.ColumnHeadersHeight = 25
        Me.DataGridViewTelaRecebimento.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DataGridViewTelaRecebimento.Location = New System.Drawing.Point(13, 12)
        Me.DataGridViewTelaRecebimento.MultiSelect = False
        Me.DataGridViewTelaRecebimento.Name = "DataGridViewTelaRecebimento"
        Me.DataGridViewTelaRecebimento.ReadOnly = True
        Me.DataGridViewTelaRecebimento.RowHeadersVisible = False
        Me.DataGridViewTelaRecebimento.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridViewTelaRecebimento.Size = New System.Drawing.Size(585, 277)
        Me.DataGridViewTelaRecebimento.TabIndex = 0
        '
        'LabelTituloRecebido
        '
        Me.LabelTituloRecebido.AutoSize = True
        Me.LabelTituloRecebido.Font = New System.Drawing.Font("Calibri", 23.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTituloRecebido.ForeColor = System.Drawing.Color.White
        Me.LabelTituloRecebido.Location = New System.Drawing.Point(40, 137)
        Me.LabelTituloRecebido.Name = "LabelTituloRecebido"
        Me.LabelTituloRecebido.Size = New System.Drawing.Size(147, 38)
        Me.LabelTituloRecebido.TabIndex = 99999
        Me.LabelTituloRecebido.Text = "Recebido:"
        '
        'txtRecebido
        '
        Me.txtRecebido.Font = New System.Drawing.Font("Microsoft Sans Serif", 22.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecebido.Location = New System.Drawing.Point(181, 134)
        Me.txtRecebido.Name = "txtRecebido"
        Me.txtRecebido.Size = New System.Drawing.Size(192, 41)
        Me.txtRecebido.TabIndex = 99999
        Me.txtRecebido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txtValorTotalFixo)
        Me.GroupBox1.Controls.Add(Me.txtRecebido)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.LabelTituloRecebido)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 295)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(418, 227)
        Me.GroupBox1.TabIndex = 9999
        Me.GroupBox1.TabStop = False
        '
        'txtValorTotalFixo
        '
        Me.txtValorTotalFixo.Font = New System.Drawing.Font("Microsoft Sans Serif", 22.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorTotalFixo.Location = New System.Drawing.Point(181, 55)
        Me.txtValorTotalFixo.Name = "txtValorTotalFixo"
        Me.txtValorTotalFixo.Size = New System.Drawing.Size(192, 41)
        Me.txtValorTotalFixo.TabIndex = 99999
        Me.txtValorTotalFixo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 23.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(40, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 38)
        Me.Label3.TabIndex = 99999
        Me.Label3.Text = "Total:"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.White
        Me.GroupBox2.Location = New System.Drawing.Point(12, 522)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(586, 55)
        Me.GroupBox2.TabIndex = 9999
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Atalhos"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(40, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(147, 15)
        Me.Label2.TabIndex = 99999
        Me.Label2.Text = "Confirmar Pagamento"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(6, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 15)
        Me.Label1.TabIndex = 9999
        Me.Label1.Text = "F10:"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(334, 34)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(141, 15)
        Me.Label7.TabIndex = 99999
        Me.Label7.Text = "Cancelar Pagamento"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(294, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 15)
        Me.Label6.TabIndex = 99999
        Me.Label6.Text = "ESC:"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(334, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(243, 15)
        Me.Label9.TabIndex = 9999
        Me.Label9.Text = "Adicionar Uma Forma de Pagamento"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(294, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 15)
        Me.Label8.TabIndex = 99999
        Me.Label8.Text = "F4:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(40, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 15)
        Me.Label5.TabIndex = 9999
        Me.Label5.Text = "Limpar Tela"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(6, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 15)
        Me.Label4.TabIndex = 9999
        Me.Label4.Text = "F5:"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.cmdConfirmarPagamento)
        Me.GroupBox3.Controls.Add(Me.cmdCancelRecebimento)
        Me.GroupBox3.Controls.Add(Me.cmdChamaFormaPagto)
        Me.GroupBox3.Controls.Add(Me.cmdAtualizarTelaRecebimento)
        Me.GroupBox3.Location = New System.Drawing.Point(437, 295)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(161, 227)
        Me.GroupBox3.TabIndex = 9999
        Me.GroupBox3.TabStop = False
        '
        'cmdConfirmarPagamento
        '
        Me.cmdConfirmarPagamento.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdConfirmarPagamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfirmarPagamento.ForeColor = System.Drawing.Color.White
        Me.cmdConfirmarPagamento.Image = My.Resources.Resources.Confirma__1_
        Me.cmdConfirmarPagamento.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdConfirmarPagamento.Location = New System.Drawing.Point(23, 12)
        Me.cmdConfirmarPagamento.Name = "cmdConfirmarPagamento"
        Me.cmdConfirmarPagamento.Size = New System.Drawing.Size(115, 47)
        Me.cmdConfirmarPagamento.TabIndex = 1
        Me.cmdConfirmarPagamento.Text = "Cofirmar " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pagamento"
        Me.cmdConfirmarPagamento.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdConfirmarPagamento.UseVisualStyleBackColor = True
        '
        'cmdCancelRecebimento
        '
        Me.cmdCancelRecebimento.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelRecebimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelRecebimento.ForeColor = System.Drawing.Color.White
        Me.cmdCancelRecebimento.Image = My.Resources.Resources.Excluir__2_
        Me.cmdCancelRecebimento.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancelRecebimento.Location = New System.Drawing.Point(23, 174)
        Me.cmdCancelRecebimento.Name = "cmdCancelRecebimento"
        Me.cmdCancelRecebimento.Size = New System.Drawing.Size(115, 47)
        Me.cmdCancelRecebimento.TabIndex = 4
        Me.cmdCancelRecebimento.Text = "Cancelar Pagamento"
        Me.cmdCancelRecebimento.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancelRecebimento.UseVisualStyleBackColor = True
        '
        'cmdChamaFormaPagto
        '
        Me.cmdChamaFormaPagto.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdChamaFormaPagto.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdChamaFormaPagto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChamaFormaPagto.ForeColor = System.Drawing.Color.White
        Me.cmdChamaFormaPagto.Image = CType(resources.GetObject("cmdChamaFormaPagto.Image"), System.Drawing.Image)
        Me.cmdChamaFormaPagto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdChamaFormaPagto.Location = New System.Drawing.Point(23, 120)
        Me.cmdChamaFormaPagto.Name = "cmdChamaFormaPagto"
        Me.cmdChamaFormaPagto.Size = New System.Drawing.Size(115, 47)
        Me.cmdChamaFormaPagto.TabIndex = 3
        Me.cmdChamaFormaPagto.Text = "Adicionar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Forma de " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pagamento"
        Me.cmdChamaFormaPagto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdChamaFormaPagto.UseVisualStyleBackColor = True
        '
        'cmdAtualizarTelaRecebimento
        '
        Me.cmdAtualizarTelaRecebimento.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAtualizarTelaRecebimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAtualizarTelaRecebimento.ForeColor = System.Drawing.Color.White
        Me.cmdAtualizarTelaRecebimento.Image = My.Resources.Resources.Atualizar__2_
        Me.cmdAtualizarTelaRecebimento.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAtualizarTelaRecebimento.Location = New System.Drawing.Point(23, 66)
        Me.cmdAtualizarTelaRecebimento.Name = "cmdAtualizarTelaRecebimento"
        Me.cmdAtualizarTelaRecebimento.Size = New System.Drawing.Size(115, 47)
        Me.cmdAtualizarTelaRecebimento.TabIndex = 2
        Me.cmdAtualizarTelaRecebimento.Text = "Limpar Tela"
        Me.cmdAtualizarTelaRecebimento.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAtualizarTelaRecebimento.UseVisualStyleBackColor = True
        '
        'ImprimeCupom
        '
        '
        'ImprimiCupomDialog
        '
        Me.ImprimiCupomDialog.UseEXDialog = True
        '
        'ImprimeCupom2Via
        '
        '
        'ImprimeCupomDialog2Via
        '
        Me.ImprimeCupomDialog2Via.UseEXDialog = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(122, 580)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(367, 13)
        Me.Label10.TabIndex = 10000
        Me.Label10.Text = "** Para Parcelar, Dê um Duplo Clique Na Forma De Pagamento Desejada. **"
        '
        'TelaRecebimento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FloralWhite
        Me.BackgroundImage = My.Resources.Resources.paper1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(610, 594)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.DataGridViewTelaRecebimento)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(626, 633)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(626, 633)
        Me.Name = "TelaRecebimento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Recebimento"
        CType(Me.DataGridViewTelaRecebimento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridViewTelaRecebimento As System.Windows.Forms.DataGridView
    Friend WithEvents LabelTituloRecebido As System.Windows.Forms.Label
    Friend WithEvents txtRecebido As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtValorTotalFixo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdChamaFormaPagto As System.Windows.Forms.Button
    Friend WithEvents cmdConfirmarPagamento As System.Windows.Forms.Button
    Friend WithEvents cmdAtualizarTelaRecebimento As System.Windows.Forms.Button
    Friend WithEvents cmdCancelRecebimento As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ImprimeCupom As System.Drawing.Printing.PrintDocument
    Friend WithEvents ImprimiCupomDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents ImprimeCupom2Via As System.Drawing.Printing.PrintDocument
    Friend WithEvents ImprimeCupomDialog2Via As System.Windows.Forms.PrintDialog
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
