<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IncluirNCM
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IncluirNCM))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtNCM = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TxtNacional = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtImportada = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtCFOP = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtCSOSN = New System.Windows.Forms.TextBox()
        Me.txtEstado = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtProtocolo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtMVA = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtPercIPI = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "NCM"
        '
        'TxtNCM
        '
        Me.TxtNCM.Location = New System.Drawing.Point(12, 55)
        Me.TxtNCM.Name = "TxtNCM"
        Me.TxtNCM.Size = New System.Drawing.Size(202, 20)
        Me.TxtNCM.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(12, 414)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 59)
        Me.Button1.TabIndex = 6
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(139, 414)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 59)
        Me.Button2.TabIndex = 7
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TxtNacional
        '
        Me.TxtNacional.Location = New System.Drawing.Point(12, 101)
        Me.TxtNacional.Name = "TxtNacional"
        Me.TxtNacional.Size = New System.Drawing.Size(202, 20)
        Me.TxtNacional.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Nacional"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Importada"
        '
        'TxtImportada
        '
        Me.TxtImportada.Location = New System.Drawing.Point(12, 144)
        Me.TxtImportada.Name = "TxtImportada"
        Me.TxtImportada.Size = New System.Drawing.Size(202, 20)
        Me.TxtImportada.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 168)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "CFOP"
        '
        'TxtCFOP
        '
        Me.TxtCFOP.Location = New System.Drawing.Point(12, 184)
        Me.TxtCFOP.Name = "TxtCFOP"
        Me.TxtCFOP.Size = New System.Drawing.Size(202, 20)
        Me.TxtCFOP.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 209)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "CSOSN"
        '
        'TxtCSOSN
        '
        Me.TxtCSOSN.Location = New System.Drawing.Point(12, 225)
        Me.TxtCSOSN.Name = "TxtCSOSN"
        Me.TxtCSOSN.Size = New System.Drawing.Size(202, 20)
        Me.TxtCSOSN.TabIndex = 5
        '
        'txtEstado
        '
        Me.txtEstado.Location = New System.Drawing.Point(12, 16)
        Me.txtEstado.Name = "txtEstado"
        Me.txtEstado.Size = New System.Drawing.Size(202, 20)
        Me.txtEstado.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Estado"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 249)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Protocolo/Artigo"
        '
        'TxtProtocolo
        '
        Me.TxtProtocolo.Location = New System.Drawing.Point(12, 265)
        Me.TxtProtocolo.Multiline = True
        Me.TxtProtocolo.Name = "TxtProtocolo"
        Me.TxtProtocolo.Size = New System.Drawing.Size(202, 58)
        Me.TxtProtocolo.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 330)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "MVA"
        '
        'txtMVA
        '
        Me.txtMVA.Location = New System.Drawing.Point(12, 346)
        Me.txtMVA.Name = "txtMVA"
        Me.txtMVA.Size = New System.Drawing.Size(202, 20)
        Me.txtMVA.TabIndex = 16
        Me.txtMVA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 372)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "% IPI"
        '
        'txtPercIPI
        '
        Me.txtPercIPI.Location = New System.Drawing.Point(12, 388)
        Me.txtPercIPI.Name = "txtPercIPI"
        Me.txtPercIPI.Size = New System.Drawing.Size(202, 20)
        Me.txtPercIPI.TabIndex = 18
        Me.txtPercIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'IncluirNCM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(226, 475)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtPercIPI)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtMVA)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxtProtocolo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtEstado)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtCSOSN)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtCFOP)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtImportada)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtNacional)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TxtNCM)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "IncluirNCM"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IncluirNCM"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtNCM As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TxtNacional As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtImportada As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtCFOP As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtCSOSN As System.Windows.Forms.TextBox
    Friend WithEvents txtEstado As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtProtocolo As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtMVA As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtPercIPI As System.Windows.Forms.TextBox
End Class
