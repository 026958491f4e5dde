<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHome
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHome))
        Me.lblImpressoraSelected = New System.Windows.Forms.Label()
        Me.PrintDocument_RelatorioCaixa = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog_RelatorioCaixa = New System.Windows.Forms.PrintDialog()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dateFinal = New System.Windows.Forms.DateTimePicker()
        Me.dateInicial = New System.Windows.Forms.DateTimePicker()
        Me.cboxListaImpressoras = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPedInicial = New System.Windows.Forms.TextBox()
        Me.txtPedFinal = New System.Windows.Forms.TextBox()
        Me.rdbAnalitico = New System.Windows.Forms.RadioButton()
        Me.rdbSintetico = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdCancela = New System.Windows.Forms.Button()
        Me.cmdConfirma = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cboxVendedores = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblImpressoraSelected
        '
        Me.lblImpressoraSelected.AutoSize = True
        Me.lblImpressoraSelected.Location = New System.Drawing.Point(3, 45)
        Me.lblImpressoraSelected.Name = "lblImpressoraSelected"
        Me.lblImpressoraSelected.Size = New System.Drawing.Size(0, 13)
        Me.lblImpressoraSelected.TabIndex = 10
        '
        'PrintDocument_RelatorioCaixa
        '
        '
        'PrintDialog_RelatorioCaixa
        '
        Me.PrintDialog_RelatorioCaixa.UseEXDialog = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(135, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "a"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "De"
        '
        'dateFinal
        '
        Me.dateFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dateFinal.Location = New System.Drawing.Point(154, 20)
        Me.dateFinal.Name = "dateFinal"
        Me.dateFinal.Size = New System.Drawing.Size(98, 20)
        Me.dateFinal.TabIndex = 1
        '
        'dateInicial
        '
        Me.dateInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dateInicial.Location = New System.Drawing.Point(31, 20)
        Me.dateInicial.Name = "dateInicial"
        Me.dateInicial.Size = New System.Drawing.Size(98, 20)
        Me.dateInicial.TabIndex = 0
        '
        'cboxListaImpressoras
        '
        Me.cboxListaImpressoras.FormattingEnabled = True
        Me.cboxListaImpressoras.Location = New System.Drawing.Point(4, 19)
        Me.cboxListaImpressoras.Name = "cboxListaImpressoras"
        Me.cboxListaImpressoras.Size = New System.Drawing.Size(248, 21)
        Me.cboxListaImpressoras.TabIndex = 9
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cboxListaImpressoras)
        Me.GroupBox4.Controls.Add(Me.lblImpressoraSelected)
        Me.GroupBox4.Location = New System.Drawing.Point(7, 172)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(268, 49)
        Me.GroupBox4.TabIndex = 17
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Impressora"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtPedInicial)
        Me.GroupBox2.Controls.Add(Me.txtPedFinal)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 121)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(268, 45)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Pedidos"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "De"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(139, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "a"
        '
        'txtPedInicial
        '
        Me.txtPedInicial.Location = New System.Drawing.Point(40, 20)
        Me.txtPedInicial.Name = "txtPedInicial"
        Me.txtPedInicial.Size = New System.Drawing.Size(91, 20)
        Me.txtPedInicial.TabIndex = 3
        '
        'txtPedFinal
        '
        Me.txtPedFinal.Location = New System.Drawing.Point(160, 20)
        Me.txtPedFinal.Name = "txtPedFinal"
        Me.txtPedFinal.Size = New System.Drawing.Size(92, 20)
        Me.txtPedFinal.TabIndex = 4
        '
        'rdbAnalitico
        '
        Me.rdbAnalitico.AutoSize = True
        Me.rdbAnalitico.Location = New System.Drawing.Point(22, 19)
        Me.rdbAnalitico.Name = "rdbAnalitico"
        Me.rdbAnalitico.Size = New System.Drawing.Size(67, 17)
        Me.rdbAnalitico.TabIndex = 7
        Me.rdbAnalitico.TabStop = True
        Me.rdbAnalitico.Text = "Analítico"
        Me.rdbAnalitico.UseVisualStyleBackColor = True
        '
        'rdbSintetico
        '
        Me.rdbSintetico.AutoSize = True
        Me.rdbSintetico.Location = New System.Drawing.Point(144, 19)
        Me.rdbSintetico.Name = "rdbSintetico"
        Me.rdbSintetico.Size = New System.Drawing.Size(66, 17)
        Me.rdbSintetico.TabIndex = 8
        Me.rdbSintetico.TabStop = True
        Me.rdbSintetico.Text = "Sintético"
        Me.rdbSintetico.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdbSintetico)
        Me.GroupBox1.Controls.Add(Me.rdbAnalitico)
        Me.GroupBox1.Location = New System.Drawing.Point(25, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(233, 42)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.dateFinal)
        Me.GroupBox3.Controls.Add(Me.dateInicial)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 60)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(268, 55)
        Me.GroupBox3.TabIndex = 14
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Data"
        '
        'cmdCancela
        '
        Me.cmdCancela.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancela.Image = My.Resources.Resources.erro__3_
        Me.cmdCancela.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancela.Location = New System.Drawing.Point(200, 274)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(71, 56)
        Me.cmdCancela.TabIndex = 6
        Me.cmdCancela.Text = "Cancela"
        Me.cmdCancela.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancela.UseVisualStyleBackColor = True
        '
        'cmdConfirma
        '
        Me.cmdConfirma.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdConfirma.Image = My.Resources.Resources.Correto__3_
        Me.cmdConfirma.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdConfirma.Location = New System.Drawing.Point(11, 274)
        Me.cmdConfirma.Name = "cmdConfirma"
        Me.cmdConfirma.Size = New System.Drawing.Size(71, 56)
        Me.cmdConfirma.TabIndex = 5
        Me.cmdConfirma.Text = "Confirma"
        Me.cmdConfirma.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdConfirma.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cboxVendedores)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Location = New System.Drawing.Point(11, 219)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(260, 49)
        Me.GroupBox5.TabIndex = 18
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Vendedor "
        '
        'cboxVendedores
        '
        Me.cboxVendedores.FormattingEnabled = True
        Me.cboxVendedores.Location = New System.Drawing.Point(0, 19)
        Me.cboxVendedores.Name = "cboxVendedores"
        Me.cboxVendedores.Size = New System.Drawing.Size(247, 21)
        Me.cboxVendedores.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(0, 13)
        Me.Label5.TabIndex = 10
        '
        'frmHome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(281, 332)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmdCancela)
        Me.Controls.Add(Me.cmdConfirma)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(297, 371)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(297, 371)
        Me.Name = "frmHome"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Relatório Caixa"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblImpressoraSelected As System.Windows.Forms.Label
    Friend WithEvents PrintDocument_RelatorioCaixa As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog_RelatorioCaixa As System.Windows.Forms.PrintDialog
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dateFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents dateInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboxListaImpressoras As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPedInicial As System.Windows.Forms.TextBox
    Friend WithEvents txtPedFinal As System.Windows.Forms.TextBox
    Friend WithEvents rdbAnalitico As System.Windows.Forms.RadioButton
    Friend WithEvents cmdCancela As System.Windows.Forms.Button
    Friend WithEvents cmdConfirma As System.Windows.Forms.Button
    Friend WithEvents rdbSintetico As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cboxVendedores As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
