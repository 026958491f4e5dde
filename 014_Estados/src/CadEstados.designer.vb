<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CadEstados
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CadEstados))
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtSigla = New System.Windows.Forms.TextBox
        Me.txtDescEstado = New System.Windows.Forms.TextBox
        Me.btSair = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btSalvar = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtICMS = New System.Windows.Forms.TextBox
        Me.txtAliqInter = New System.Windows.Forms.TextBox
        Me.lblAliqInterna = New System.Windows.Forms.Label
        Me.cbSitTributaria = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtFCP = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ComboTransporte = New System.Windows.Forms.ComboBox
        Me.TextIEST = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtMargem = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtProtocolo = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(30, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Sigla :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Estado:"
        '
        'txtSigla
        '
        Me.txtSigla.Location = New System.Drawing.Point(72, 39)
        Me.txtSigla.Name = "txtSigla"
        Me.txtSigla.Size = New System.Drawing.Size(47, 20)
        Me.txtSigla.TabIndex = 1
        '
        'txtDescEstado
        '
        Me.txtDescEstado.Location = New System.Drawing.Point(72, 12)
        Me.txtDescEstado.MaxLength = 50
        Me.txtDescEstado.Name = "txtDescEstado"
        Me.txtDescEstado.Size = New System.Drawing.Size(321, 20)
        Me.txtDescEstado.TabIndex = 0
        '
        'btSair
        '
        Me.btSair.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSair.Image = CType(resources.GetObject("btSair.Image"), System.Drawing.Image)
        Me.btSair.Location = New System.Drawing.Point(333, 250)
        Me.btSair.Name = "btSair"
        Me.btSair.Size = New System.Drawing.Size(60, 53)
        Me.btSair.TabIndex = 6
        Me.btSair.Text = "\"
        Me.btSair.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Gravar.ico")
        Me.ImageList1.Images.SetKeyName(1, "Lixeira.ico")
        Me.ImageList1.Images.SetKeyName(2, "MAPIF2L.ICO")
        Me.ImageList1.Images.SetKeyName(3, "pcicons00235.ico")
        Me.ImageList1.Images.SetKeyName(4, "sair.ico")
        '
        'btSalvar
        '
        Me.btSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSalvar.Image = CType(resources.GetObject("btSalvar.Image"), System.Drawing.Image)
        Me.btSalvar.Location = New System.Drawing.Point(6, 250)
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Size = New System.Drawing.Size(60, 53)
        Me.btSalvar.TabIndex = 5
        Me.btSalvar.Text = "\"
        Me.btSalvar.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(34, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Icms:"
        '
        'txtICMS
        '
        Me.txtICMS.Location = New System.Drawing.Point(72, 64)
        Me.txtICMS.Name = "txtICMS"
        Me.txtICMS.Size = New System.Drawing.Size(47, 20)
        Me.txtICMS.TabIndex = 2
        Me.txtICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAliqInter
        '
        Me.txtAliqInter.Location = New System.Drawing.Point(197, 64)
        Me.txtAliqInter.Name = "txtAliqInter"
        Me.txtAliqInter.Size = New System.Drawing.Size(39, 20)
        Me.txtAliqInter.TabIndex = 3
        Me.txtAliqInter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAliqInterna
        '
        Me.lblAliqInterna.AutoSize = True
        Me.lblAliqInterna.Location = New System.Drawing.Point(125, 71)
        Me.lblAliqInterna.Name = "lblAliqInterna"
        Me.lblAliqInterna.Size = New System.Drawing.Size(66, 13)
        Me.lblAliqInterna.TabIndex = 34
        Me.lblAliqInterna.Text = "Aliq. Interna:"
        '
        'cbSitTributaria
        '
        Me.cbSitTributaria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSitTributaria.FormattingEnabled = True
        Me.cbSitTributaria.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cbSitTributaria.Location = New System.Drawing.Point(72, 89)
        Me.cbSitTributaria.Name = "cbSitTributaria"
        Me.cbSitTributaria.Size = New System.Drawing.Size(69, 21)
        Me.cbSitTributaria.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(0, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "Sit Tributária:"
        '
        'TxtFCP
        '
        Me.TxtFCP.Location = New System.Drawing.Point(339, 38)
        Me.TxtFCP.Name = "TxtFCP"
        Me.TxtFCP.Size = New System.Drawing.Size(54, 20)
        Me.TxtFCP.TabIndex = 2
        Me.TxtFCP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(303, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "FCP:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(0, 207)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 13)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "Transportadora:"
        '
        'ComboTransporte
        '
        Me.ComboTransporte.FormattingEnabled = True
        Me.ComboTransporte.Location = New System.Drawing.Point(3, 223)
        Me.ComboTransporte.Name = "ComboTransporte"
        Me.ComboTransporte.Size = New System.Drawing.Size(387, 21)
        Me.ComboTransporte.TabIndex = 7
        '
        'TextIEST
        '
        Me.TextIEST.Location = New System.Drawing.Point(72, 116)
        Me.TextIEST.Name = "TextIEST"
        Me.TextIEST.Size = New System.Drawing.Size(162, 20)
        Me.TextIEST.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(34, 123)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = "IEST:"
        '
        'txtMargem
        '
        Me.txtMargem.Location = New System.Drawing.Point(72, 142)
        Me.txtMargem.Name = "txtMargem"
        Me.txtMargem.Size = New System.Drawing.Size(54, 20)
        Me.txtMargem.TabIndex = 4
        Me.txtMargem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(0, 149)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "Margem ST"
        '
        'TxtProtocolo
        '
        Me.TxtProtocolo.Location = New System.Drawing.Point(72, 168)
        Me.TxtProtocolo.Name = "TxtProtocolo"
        Me.TxtProtocolo.Size = New System.Drawing.Size(314, 20)
        Me.TxtProtocolo.TabIndex = 46
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 175)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 47
        Me.Label9.Text = "Protocolo"
        '
        'CadEstados
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(398, 305)
        Me.ControlBox = False
        Me.Controls.Add(Me.TxtProtocolo)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtMargem)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextIEST)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ComboTransporte)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtFCP)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbSitTributaria)
        Me.Controls.Add(Me.txtAliqInter)
        Me.Controls.Add(Me.lblAliqInterna)
        Me.Controls.Add(Me.txtICMS)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSigla)
        Me.Controls.Add(Me.txtDescEstado)
        Me.Controls.Add(Me.btSair)
        Me.Controls.Add(Me.btSalvar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "CadEstados"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Estados"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSigla As System.Windows.Forms.TextBox
    Friend WithEvents txtDescEstado As System.Windows.Forms.TextBox
    Friend WithEvents btSair As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btSalvar As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtICMS As System.Windows.Forms.TextBox
    Friend WithEvents txtAliqInter As System.Windows.Forms.TextBox
    Friend WithEvents lblAliqInterna As System.Windows.Forms.Label
    Friend WithEvents cbSitTributaria As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtFCP As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboTransporte As System.Windows.Forms.ComboBox
    Friend WithEvents TextIEST As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMargem As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtProtocolo As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
