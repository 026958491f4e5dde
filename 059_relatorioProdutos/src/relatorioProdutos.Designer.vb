Imports System.Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class relatorioProdutos
    Inherits Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(relatorioProdutos))
        Me.cmdConfirma = New System.Windows.Forms.Button()
        Me.cmdSair = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdoasc = New System.Windows.Forms.RadioButton()
        Me.rdodesc = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdoReferencia = New System.Windows.Forms.RadioButton()
        Me.rdoDescricao = New System.Windows.Forms.RadioButton()
        Me.rdoCodigo = New System.Windows.Forms.RadioButton()
        Me.groupFiltrar = New System.Windows.Forms.GroupBox()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.checkDescricao = New System.Windows.Forms.CheckBox()
        Me.cbxMarca = New System.Windows.Forms.ComboBox()
        Me.cbxSetor = New System.Windows.Forms.ComboBox()
        Me.checkMarca = New System.Windows.Forms.CheckBox()
        Me.cbxLinha = New System.Windows.Forms.ComboBox()
        Me.checkSetor = New System.Windows.Forms.CheckBox()
        Me.checkLinha = New System.Windows.Forms.CheckBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rdbCompleto = New System.Windows.Forms.RadioButton()
        Me.rdbSimples = New System.Windows.Forms.RadioButton()
        Me.CheckUtilizarLocal = New System.Windows.Forms.CheckBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.groupFiltrar.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdConfirma
        '
        Me.cmdConfirma.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConfirma.FlatAppearance.BorderSize = 0
        Me.cmdConfirma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdConfirma.Image = CType(resources.GetObject("cmdConfirma.Image"), System.Drawing.Image)
        Me.cmdConfirma.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdConfirma.Location = New System.Drawing.Point(184, 447)
        Me.cmdConfirma.Name = "cmdConfirma"
        Me.cmdConfirma.Size = New System.Drawing.Size(43, 39)
        Me.cmdConfirma.TabIndex = 13
        Me.cmdConfirma.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdConfirma.UseVisualStyleBackColor = True
        '
        'cmdSair
        '
        Me.cmdSair.FlatAppearance.BorderSize = 0
        Me.cmdSair.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSair.Image = CType(resources.GetObject("cmdSair.Image"), System.Drawing.Image)
        Me.cmdSair.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdSair.Location = New System.Drawing.Point(233, 447)
        Me.cmdSair.Name = "cmdSair"
        Me.cmdSair.Size = New System.Drawing.Size(44, 39)
        Me.cmdSair.TabIndex = 14
        Me.cmdSair.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSair.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdoasc)
        Me.GroupBox2.Controls.Add(Me.rdodesc)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Red
        Me.GroupBox2.Location = New System.Drawing.Point(12, 137)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(265, 46)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Organizar Por:"
        '
        'rdoasc
        '
        Me.rdoasc.AutoSize = True
        Me.rdoasc.Checked = True
        Me.rdoasc.ForeColor = System.Drawing.Color.Black
        Me.rdoasc.Location = New System.Drawing.Point(32, 19)
        Me.rdoasc.Name = "rdoasc"
        Me.rdoasc.Size = New System.Drawing.Size(82, 17)
        Me.rdoasc.TabIndex = 3
        Me.rdoasc.TabStop = True
        Me.rdoasc.Text = "Ascendente"
        Me.rdoasc.UseVisualStyleBackColor = True
        '
        'rdodesc
        '
        Me.rdodesc.AutoSize = True
        Me.rdodesc.ForeColor = System.Drawing.Color.Black
        Me.rdodesc.Location = New System.Drawing.Point(160, 19)
        Me.rdodesc.Name = "rdodesc"
        Me.rdodesc.Size = New System.Drawing.Size(91, 17)
        Me.rdodesc.TabIndex = 2
        Me.rdodesc.Text = "Descendeste "
        Me.rdodesc.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoReferencia)
        Me.GroupBox1.Controls.Add(Me.rdoDescricao)
        Me.GroupBox1.Controls.Add(Me.rdoCodigo)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Red
        Me.GroupBox1.Location = New System.Drawing.Point(12, 85)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(265, 46)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ordernar Por :"
        '
        'rdoReferencia
        '
        Me.rdoReferencia.AutoSize = True
        Me.rdoReferencia.ForeColor = System.Drawing.Color.Black
        Me.rdoReferencia.Location = New System.Drawing.Point(174, 17)
        Me.rdoReferencia.Name = "rdoReferencia"
        Me.rdoReferencia.Size = New System.Drawing.Size(77, 17)
        Me.rdoReferencia.TabIndex = 3
        Me.rdoReferencia.Text = "Referência"
        Me.rdoReferencia.UseVisualStyleBackColor = True
        '
        'rdoDescricao
        '
        Me.rdoDescricao.AutoSize = True
        Me.rdoDescricao.ForeColor = System.Drawing.Color.Black
        Me.rdoDescricao.Location = New System.Drawing.Point(86, 17)
        Me.rdoDescricao.Name = "rdoDescricao"
        Me.rdoDescricao.Size = New System.Drawing.Size(73, 17)
        Me.rdoDescricao.TabIndex = 2
        Me.rdoDescricao.Text = "Descrição"
        Me.rdoDescricao.UseVisualStyleBackColor = True
        '
        'rdoCodigo
        '
        Me.rdoCodigo.AutoSize = True
        Me.rdoCodigo.Checked = True
        Me.rdoCodigo.ForeColor = System.Drawing.Color.Black
        Me.rdoCodigo.Location = New System.Drawing.Point(14, 17)
        Me.rdoCodigo.Name = "rdoCodigo"
        Me.rdoCodigo.Size = New System.Drawing.Size(58, 17)
        Me.rdoCodigo.TabIndex = 1
        Me.rdoCodigo.TabStop = True
        Me.rdoCodigo.Text = "Código"
        Me.rdoCodigo.UseVisualStyleBackColor = True
        '
        'groupFiltrar
        '
        Me.groupFiltrar.Controls.Add(Me.txtDescricao)
        Me.groupFiltrar.Controls.Add(Me.checkDescricao)
        Me.groupFiltrar.Controls.Add(Me.cbxMarca)
        Me.groupFiltrar.Controls.Add(Me.cbxSetor)
        Me.groupFiltrar.Controls.Add(Me.checkMarca)
        Me.groupFiltrar.Controls.Add(Me.cbxLinha)
        Me.groupFiltrar.Controls.Add(Me.checkSetor)
        Me.groupFiltrar.Controls.Add(Me.checkLinha)
        Me.groupFiltrar.ForeColor = System.Drawing.Color.Red
        Me.groupFiltrar.Location = New System.Drawing.Point(12, 204)
        Me.groupFiltrar.Name = "groupFiltrar"
        Me.groupFiltrar.Size = New System.Drawing.Size(265, 237)
        Me.groupFiltrar.TabIndex = 10
        Me.groupFiltrar.TabStop = False
        Me.groupFiltrar.Text = "Filtrar"
        '
        'txtDescricao
        '
        Me.txtDescricao.Enabled = False
        Me.txtDescricao.Location = New System.Drawing.Point(10, 42)
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(241, 20)
        Me.txtDescricao.TabIndex = 9
        '
        'checkDescricao
        '
        Me.checkDescricao.AutoSize = True
        Me.checkDescricao.ForeColor = System.Drawing.Color.Black
        Me.checkDescricao.Location = New System.Drawing.Point(10, 19)
        Me.checkDescricao.Name = "checkDescricao"
        Me.checkDescricao.Size = New System.Drawing.Size(74, 17)
        Me.checkDescricao.TabIndex = 8
        Me.checkDescricao.Text = "Descrição"
        Me.checkDescricao.UseVisualStyleBackColor = True
        '
        'cbxMarca
        '
        Me.cbxMarca.Enabled = False
        Me.cbxMarca.FormattingEnabled = True
        Me.cbxMarca.Location = New System.Drawing.Point(10, 202)
        Me.cbxMarca.Name = "cbxMarca"
        Me.cbxMarca.Size = New System.Drawing.Size(241, 21)
        Me.cbxMarca.TabIndex = 5
        '
        'cbxSetor
        '
        Me.cbxSetor.Enabled = False
        Me.cbxSetor.FormattingEnabled = True
        Me.cbxSetor.Location = New System.Drawing.Point(10, 146)
        Me.cbxSetor.Name = "cbxSetor"
        Me.cbxSetor.Size = New System.Drawing.Size(241, 21)
        Me.cbxSetor.TabIndex = 3
        '
        'checkMarca
        '
        Me.checkMarca.AutoSize = True
        Me.checkMarca.ForeColor = System.Drawing.Color.Black
        Me.checkMarca.Location = New System.Drawing.Point(10, 179)
        Me.checkMarca.Name = "checkMarca"
        Me.checkMarca.Size = New System.Drawing.Size(56, 17)
        Me.checkMarca.TabIndex = 4
        Me.checkMarca.Text = "Marca"
        Me.checkMarca.UseVisualStyleBackColor = True
        '
        'cbxLinha
        '
        Me.cbxLinha.Enabled = False
        Me.cbxLinha.FormattingEnabled = True
        Me.cbxLinha.Location = New System.Drawing.Point(10, 93)
        Me.cbxLinha.Name = "cbxLinha"
        Me.cbxLinha.Size = New System.Drawing.Size(241, 21)
        Me.cbxLinha.TabIndex = 1
        '
        'checkSetor
        '
        Me.checkSetor.AutoSize = True
        Me.checkSetor.ForeColor = System.Drawing.Color.Black
        Me.checkSetor.Location = New System.Drawing.Point(10, 123)
        Me.checkSetor.Name = "checkSetor"
        Me.checkSetor.Size = New System.Drawing.Size(51, 17)
        Me.checkSetor.TabIndex = 2
        Me.checkSetor.Text = "Setor"
        Me.checkSetor.UseVisualStyleBackColor = True
        '
        'checkLinha
        '
        Me.checkLinha.AutoSize = True
        Me.checkLinha.ForeColor = System.Drawing.Color.Black
        Me.checkLinha.Location = New System.Drawing.Point(10, 68)
        Me.checkLinha.Name = "checkLinha"
        Me.checkLinha.Size = New System.Drawing.Size(52, 17)
        Me.checkLinha.TabIndex = 0
        Me.checkLinha.Text = "Linha"
        Me.checkLinha.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(294, 25)
        Me.ToolStrip1.TabIndex = 9
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Font = New System.Drawing.Font("Segoe UI", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.ToolStripLabel1.Margin = New System.Windows.Forms.Padding(80, 1, 0, 2)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(167, 22)
        Me.ToolStripLabel1.Text = "Relatório de produtos"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rdbCompleto)
        Me.GroupBox3.Controls.Add(Me.rdbSimples)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Red
        Me.GroupBox3.Location = New System.Drawing.Point(12, 28)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(265, 46)
        Me.GroupBox3.TabIndex = 15
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tipo de Relatório"
        '
        'rdbCompleto
        '
        Me.rdbCompleto.AutoSize = True
        Me.rdbCompleto.Checked = True
        Me.rdbCompleto.ForeColor = System.Drawing.Color.Black
        Me.rdbCompleto.Location = New System.Drawing.Point(52, 17)
        Me.rdbCompleto.Name = "rdbCompleto"
        Me.rdbCompleto.Size = New System.Drawing.Size(69, 17)
        Me.rdbCompleto.TabIndex = 2
        Me.rdbCompleto.TabStop = True
        Me.rdbCompleto.Text = "Completo"
        Me.rdbCompleto.UseVisualStyleBackColor = True
        '
        'rdbSimples
        '
        Me.rdbSimples.AutoSize = True
        Me.rdbSimples.ForeColor = System.Drawing.Color.Black
        Me.rdbSimples.Location = New System.Drawing.Point(147, 17)
        Me.rdbSimples.Name = "rdbSimples"
        Me.rdbSimples.Size = New System.Drawing.Size(61, 17)
        Me.rdbSimples.TabIndex = 1
        Me.rdbSimples.Text = "Simples"
        Me.rdbSimples.UseVisualStyleBackColor = True
        '
        'CheckUtilizarLocal
        '
        Me.CheckUtilizarLocal.AutoSize = True
        Me.CheckUtilizarLocal.ForeColor = System.Drawing.Color.Black
        Me.CheckUtilizarLocal.Location = New System.Drawing.Point(195, 189)
        Me.CheckUtilizarLocal.Name = "CheckUtilizarLocal"
        Me.CheckUtilizarLocal.Size = New System.Drawing.Size(82, 17)
        Me.CheckUtilizarLocal.TabIndex = 16
        Me.CheckUtilizarLocal.Text = "Utilizar local"
        Me.CheckUtilizarLocal.UseVisualStyleBackColor = True
        '
        'relatorioProdutos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 498)
        Me.Controls.Add(Me.CheckUtilizarLocal)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.cmdConfirma)
        Me.Controls.Add(Me.cmdSair)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.groupFiltrar)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "relatorioProdutos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Produtos"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.groupFiltrar.ResumeLayout(False)
        Me.groupFiltrar.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdConfirma As System.Windows.Forms.Button
    Friend WithEvents cmdSair As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoasc As System.Windows.Forms.RadioButton
    Friend WithEvents rdodesc As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoReferencia As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDescricao As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents groupFiltrar As System.Windows.Forms.GroupBox
    Friend WithEvents cbxMarca As System.Windows.Forms.ComboBox
    Friend WithEvents cbxSetor As System.Windows.Forms.ComboBox
    Friend WithEvents checkMarca As System.Windows.Forms.CheckBox
    Friend WithEvents cbxLinha As System.Windows.Forms.ComboBox
    Friend WithEvents checkSetor As System.Windows.Forms.CheckBox
    Friend WithEvents checkLinha As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtDescricao As TextBox
    Friend WithEvents checkDescricao As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents rdbCompleto As RadioButton
    Friend WithEvents rdbSimples As RadioButton
    Friend WithEvents CheckUtilizarLocal As CheckBox
End Class
