<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorio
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorio))
        Me.gpTipo = New System.Windows.Forms.GroupBox()
        Me.rdBaixados = New System.Windows.Forms.RadioButton()
        Me.rdAmbos = New System.Windows.Forms.RadioButton()
        Me.rdEmAberto = New System.Windows.Forms.RadioButton()
        Me.DirectoryEntry1 = New System.DirectoryServices.DirectoryEntry()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.a = New System.Windows.Forms.Label()
        Me.datepInicial = New System.Windows.Forms.DateTimePicker()
        Me.datepFinal = New System.Windows.Forms.DateTimePicker()
        Me.cmdSair = New System.Windows.Forms.Button()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        Me.printDocumentRelatorio = New System.Drawing.Printing.PrintDocument()
        Me.RadioAgrupadosNPagos = New System.Windows.Forms.RadioButton()
        Me.gpTipo.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'gpTipo
        '
        Me.gpTipo.Controls.Add(Me.RadioAgrupadosNPagos)
        Me.gpTipo.Controls.Add(Me.rdBaixados)
        Me.gpTipo.Controls.Add(Me.rdAmbos)
        Me.gpTipo.Controls.Add(Me.rdEmAberto)
        Me.gpTipo.Location = New System.Drawing.Point(10, 9)
        Me.gpTipo.Name = "gpTipo"
        Me.gpTipo.Size = New System.Drawing.Size(409, 50)
        Me.gpTipo.TabIndex = 1
        Me.gpTipo.TabStop = False
        Me.gpTipo.Text = "Tipo"
        '
        'rdBaixados
        '
        Me.rdBaixados.AutoSize = True
        Me.rdBaixados.Location = New System.Drawing.Point(110, 19)
        Me.rdBaixados.Name = "rdBaixados"
        Me.rdBaixados.Size = New System.Drawing.Size(68, 17)
        Me.rdBaixados.TabIndex = 1
        Me.rdBaixados.TabStop = True
        Me.rdBaixados.Text = "Baixados"
        Me.rdBaixados.UseVisualStyleBackColor = True
        '
        'rdAmbos
        '
        Me.rdAmbos.AutoSize = True
        Me.rdAmbos.Location = New System.Drawing.Point(184, 19)
        Me.rdAmbos.Name = "rdAmbos"
        Me.rdAmbos.Size = New System.Drawing.Size(57, 17)
        Me.rdAmbos.TabIndex = 0
        Me.rdAmbos.TabStop = True
        Me.rdAmbos.Text = "Ambos"
        Me.rdAmbos.UseVisualStyleBackColor = True
        '
        'rdEmAberto
        '
        Me.rdEmAberto.AutoSize = True
        Me.rdEmAberto.Location = New System.Drawing.Point(21, 19)
        Me.rdEmAberto.Name = "rdEmAberto"
        Me.rdEmAberto.Size = New System.Drawing.Size(74, 17)
        Me.rdEmAberto.TabIndex = 0
        Me.rdEmAberto.TabStop = True
        Me.rdEmAberto.Text = "Em Aberto"
        Me.rdEmAberto.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.a)
        Me.GroupBox3.Controls.Add(Me.datepInicial)
        Me.GroupBox3.Controls.Add(Me.datepFinal)
        Me.GroupBox3.Controls.Add(Me.gpTipo)
        Me.GroupBox3.Controls.Add(Me.cmdSair)
        Me.GroupBox3.Controls.Add(Me.cmdImprimir)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(438, 177)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(155, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Até"
        '
        'a
        '
        Me.a.AutoSize = True
        Me.a.Location = New System.Drawing.Point(7, 69)
        Me.a.Name = "a"
        Me.a.Size = New System.Drawing.Size(21, 13)
        Me.a.TabIndex = 13
        Me.a.Text = "De"
        '
        'datepInicial
        '
        Me.datepInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.datepInicial.Location = New System.Drawing.Point(41, 65)
        Me.datepInicial.Name = "datepInicial"
        Me.datepInicial.Size = New System.Drawing.Size(99, 20)
        Me.datepInicial.TabIndex = 11
        '
        'datepFinal
        '
        Me.datepFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.datepFinal.Location = New System.Drawing.Point(191, 65)
        Me.datepFinal.Name = "datepFinal"
        Me.datepFinal.Size = New System.Drawing.Size(99, 20)
        Me.datepFinal.TabIndex = 12
        '
        'cmdSair
        '
        Me.cmdSair.Image = CType(resources.GetObject("cmdSair.Image"), System.Drawing.Image)
        Me.cmdSair.Location = New System.Drawing.Point(222, 113)
        Me.cmdSair.Name = "cmdSair"
        Me.cmdSair.Size = New System.Drawing.Size(69, 51)
        Me.cmdSair.TabIndex = 5
        Me.cmdSair.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSair.UseVisualStyleBackColor = True
        '
        'cmdImprimir
        '
        Me.cmdImprimir.Image = CType(resources.GetObject("cmdImprimir.Image"), System.Drawing.Image)
        Me.cmdImprimir.Location = New System.Drawing.Point(147, 113)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(69, 51)
        Me.cmdImprimir.TabIndex = 4
        Me.cmdImprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdImprimir.UseVisualStyleBackColor = True
        '
        'printDocumentRelatorio
        '
        '
        'RadioAgrupadosNPagos
        '
        Me.RadioAgrupadosNPagos.AutoSize = True
        Me.RadioAgrupadosNPagos.Location = New System.Drawing.Point(256, 19)
        Me.RadioAgrupadosNPagos.Name = "RadioAgrupadosNPagos"
        Me.RadioAgrupadosNPagos.Size = New System.Drawing.Size(138, 17)
        Me.RadioAgrupadosNPagos.TabIndex = 3
        Me.RadioAgrupadosNPagos.TabStop = True
        Me.RadioAgrupadosNPagos.Text = "Agrupados e não pagos"
        Me.RadioAgrupadosNPagos.UseVisualStyleBackColor = True
        '
        'frmRelatorio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FloralWhite
        Me.ClientSize = New System.Drawing.Size(453, 180)
        Me.Controls.Add(Me.GroupBox3)
        Me.Name = "frmRelatorio"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Filtro do Relatorio"
        Me.gpTipo.ResumeLayout(False)
        Me.gpTipo.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gpTipo As System.Windows.Forms.GroupBox
    Friend WithEvents rdBaixados As System.Windows.Forms.RadioButton
    Friend WithEvents rdAmbos As System.Windows.Forms.RadioButton
    Friend WithEvents rdEmAberto As System.Windows.Forms.RadioButton
    Friend WithEvents DirectoryEntry1 As System.DirectoryServices.DirectoryEntry
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSair As System.Windows.Forms.Button
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents printDocumentRelatorio As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents a As System.Windows.Forms.Label
    Friend WithEvents datepInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents datepFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents RadioAgrupadosNPagos As System.Windows.Forms.RadioButton
End Class
