<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioSAT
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioSAT))
        Me.dtInicial = New System.Windows.Forms.DateTimePicker()
        Me.dtFinal = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboxRejeitados = New System.Windows.Forms.CheckBox()
        Me.cboxCancelados = New System.Windows.Forms.CheckBox()
        Me.cboxAutorizados = New System.Windows.Forms.CheckBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.PrintDocument_SAT = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog_SAT = New System.Windows.Forms.PrintDialog()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cboxListaImpressoras = New System.Windows.Forms.ComboBox()
        Me.lblImpressoraSelected = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtInicial
        '
        Me.dtInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtInicial.Location = New System.Drawing.Point(48, 25)
        Me.dtInicial.Name = "dtInicial"
        Me.dtInicial.Size = New System.Drawing.Size(96, 20)
        Me.dtInicial.TabIndex = 1
        '
        'dtFinal
        '
        Me.dtFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFinal.Location = New System.Drawing.Point(189, 25)
        Me.dtFinal.Name = "dtFinal"
        Me.dtFinal.Size = New System.Drawing.Size(96, 20)
        Me.dtFinal.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cboxRejeitados)
        Me.GroupBox1.Controls.Add(Me.cboxCancelados)
        Me.GroupBox1.Controls.Add(Me.dtFinal)
        Me.GroupBox1.Controls.Add(Me.cboxAutorizados)
        Me.GroupBox1.Controls.Add(Me.dtInicial)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(335, 97)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(222, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Final:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(74, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Inicial:"
        '
        'cboxRejeitados
        '
        Me.cboxRejeitados.AutoSize = True
        Me.cboxRejeitados.Location = New System.Drawing.Point(241, 67)
        Me.cboxRejeitados.Name = "cboxRejeitados"
        Me.cboxRejeitados.Size = New System.Drawing.Size(71, 17)
        Me.cboxRejeitados.TabIndex = 4
        Me.cboxRejeitados.Text = "Rejeitado"
        Me.cboxRejeitados.UseVisualStyleBackColor = True
        '
        'cboxCancelados
        '
        Me.cboxCancelados.AutoSize = True
        Me.cboxCancelados.Location = New System.Drawing.Point(129, 67)
        Me.cboxCancelados.Name = "cboxCancelados"
        Me.cboxCancelados.Size = New System.Drawing.Size(82, 17)
        Me.cboxCancelados.TabIndex = 3
        Me.cboxCancelados.Text = "Cancelados"
        Me.cboxCancelados.UseVisualStyleBackColor = True
        '
        'cboxAutorizados
        '
        Me.cboxAutorizados.AutoSize = True
        Me.cboxAutorizados.Location = New System.Drawing.Point(25, 67)
        Me.cboxAutorizados.Name = "cboxAutorizados"
        Me.cboxAutorizados.Size = New System.Drawing.Size(81, 17)
        Me.cboxAutorizados.TabIndex = 0
        Me.cboxAutorizados.Text = "Autorizados"
        Me.cboxAutorizados.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.Color.Crimson
        Me.cmdCancel.Image = My.Resources.Resources.Actions_edit_delete_icon
        Me.cmdCancel.Location = New System.Drawing.Point(230, 175)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(46, 43)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.ForeColor = System.Drawing.Color.LimeGreen
        Me.cmdOk.Image = My.Resources.Resources.Pixelmixer_Basic_Tick
        Me.cmdOk.Location = New System.Drawing.Point(65, 175)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(46, 43)
        Me.cmdOk.TabIndex = 7
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'PrintDialog_SAT
        '
        Me.PrintDialog_SAT.UseEXDialog = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cboxListaImpressoras)
        Me.GroupBox4.Controls.Add(Me.lblImpressoraSelected)
        Me.GroupBox4.Location = New System.Drawing.Point(7, 105)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(335, 63)
        Me.GroupBox4.TabIndex = 18
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Impressora"
        '
        'cboxListaImpressoras
        '
        Me.cboxListaImpressoras.FormattingEnabled = True
        Me.cboxListaImpressoras.Location = New System.Drawing.Point(38, 19)
        Me.cboxListaImpressoras.Name = "cboxListaImpressoras"
        Me.cboxListaImpressoras.Size = New System.Drawing.Size(260, 21)
        Me.cboxListaImpressoras.TabIndex = 9
        '
        'lblImpressoraSelected
        '
        Me.lblImpressoraSelected.AutoSize = True
        Me.lblImpressoraSelected.Location = New System.Drawing.Point(38, 43)
        Me.lblImpressoraSelected.Name = "lblImpressoraSelected"
        Me.lblImpressoraSelected.Size = New System.Drawing.Size(0, 13)
        Me.lblImpressoraSelected.TabIndex = 10
        '
        'frmRelatorioSAT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(348, 222)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdOk)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(364, 260)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(364, 260)
        Me.Name = "frmRelatorioSAT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Relatórios SAT"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dtInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PrintDocument_SAT As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog_SAT As System.Windows.Forms.PrintDialog
    Friend WithEvents cboxRejeitados As System.Windows.Forms.CheckBox
    Friend WithEvents cboxCancelados As System.Windows.Forms.CheckBox
    Friend WithEvents cboxAutorizados As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cboxListaImpressoras As System.Windows.Forms.ComboBox
    Friend WithEvents lblImpressoraSelected As System.Windows.Forms.Label
End Class
