<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EmailConfiguração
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EmailConfiguração))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtServidorSMTP = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtEmailOrigem = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtPorta = New System.Windows.Forms.TextBox()
        Me.ChkSSL = New System.Windows.Forms.CheckBox()
        Me.BTGravar = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtUsuário = New System.Windows.Forms.TextBox()
        Me.TxtSenha = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Servidor SMTP"
        '
        'TxtServidorSMTP
        '
        Me.TxtServidorSMTP.Location = New System.Drawing.Point(97, 21)
        Me.TxtServidorSMTP.Name = "TxtServidorSMTP"
        Me.TxtServidorSMTP.Size = New System.Drawing.Size(459, 20)
        Me.TxtServidorSMTP.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "E-mail de Origem"
        '
        'TxtEmailOrigem
        '
        Me.TxtEmailOrigem.Location = New System.Drawing.Point(97, 47)
        Me.TxtEmailOrigem.Name = "TxtEmailOrigem"
        Me.TxtEmailOrigem.Size = New System.Drawing.Size(459, 20)
        Me.TxtEmailOrigem.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(56, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Porta"
        '
        'TxtPorta
        '
        Me.TxtPorta.Location = New System.Drawing.Point(97, 125)
        Me.TxtPorta.Name = "TxtPorta"
        Me.TxtPorta.Size = New System.Drawing.Size(43, 20)
        Me.TxtPorta.TabIndex = 4
        '
        'ChkSSL
        '
        Me.ChkSSL.AutoSize = True
        Me.ChkSSL.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkSSL.Location = New System.Drawing.Point(94, 151)
        Me.ChkSSL.Name = "ChkSSL"
        Me.ChkSSL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkSSL.Size = New System.Drawing.Size(46, 17)
        Me.ChkSSL.TabIndex = 5
        Me.ChkSSL.Text = "SSL"
        Me.ChkSSL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSSL.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ChkSSL.UseVisualStyleBackColor = True
        '
        'BTGravar
        '
        Me.BTGravar.ImageIndex = 1
        Me.BTGravar.ImageList = Me.ImageList1
        Me.BTGravar.Location = New System.Drawing.Point(8, 194)
        Me.BTGravar.Name = "BTGravar"
        Me.BTGravar.Size = New System.Drawing.Size(71, 59)
        Me.BTGravar.TabIndex = 6
        Me.BTGravar.Text = "&Gravar"
        Me.BTGravar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTGravar.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "sair.ico")
        Me.ImageList1.Images.SetKeyName(1, "Gravar.ico")
        '
        'Button2
        '
        Me.Button2.ImageKey = "sair.ico"
        Me.Button2.ImageList = Me.ImageList1
        Me.Button2.Location = New System.Drawing.Point(480, 193)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(76, 60)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "&Sair"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(48, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Usuário"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(52, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Senha"
        '
        'TxtUsuário
        '
        Me.TxtUsuário.Location = New System.Drawing.Point(97, 73)
        Me.TxtUsuário.Name = "TxtUsuário"
        Me.TxtUsuário.Size = New System.Drawing.Size(198, 20)
        Me.TxtUsuário.TabIndex = 2
        '
        'TxtSenha
        '
        Me.TxtSenha.Location = New System.Drawing.Point(97, 99)
        Me.TxtSenha.Name = "TxtSenha"
        Me.TxtSenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtSenha.Size = New System.Drawing.Size(198, 20)
        Me.TxtSenha.TabIndex = 3
        '
        'EmailConfiguração
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(563, 258)
        Me.Controls.Add(Me.TxtSenha)
        Me.Controls.Add(Me.TxtUsuário)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.BTGravar)
        Me.Controls.Add(Me.ChkSSL)
        Me.Controls.Add(Me.TxtPorta)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtEmailOrigem)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtServidorSMTP)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "EmailConfiguração"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EmailConfiguração"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtServidorSMTP As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtEmailOrigem As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtPorta As System.Windows.Forms.TextBox
    Friend WithEvents ChkSSL As System.Windows.Forms.CheckBox
    Friend WithEvents BTGravar As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtUsuário As System.Windows.Forms.TextBox
    Friend WithEvents TxtSenha As System.Windows.Forms.TextBox
End Class
