<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConfiguraçãoINI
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmConfiguraçãoINI))
        Me.AbaImpostos = New System.Windows.Forms.TabControl()
        Me.Diversos = New System.Windows.Forms.TabPage()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboImpressoras = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEnderecoLogo = New System.Windows.Forms.TextBox()
        Me.email = New System.Windows.Forms.TabPage()
        Me.txtTimeOut = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtEmailCopia = New System.Windows.Forms.TextBox()
        Me.Cópia = New System.Windows.Forms.Label()
        Me.CheckSSL = New System.Windows.Forms.CheckBox()
        Me.CheckAutenticar = New System.Windows.Forms.CheckBox()
        Me.TxtPorta = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtSenha = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtUsuário = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSMTP = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtEmail = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.AbaImpostos.SuspendLayout()
        Me.Diversos.SuspendLayout()
        Me.email.SuspendLayout()
        Me.SuspendLayout()
        '
        'AbaImpostos
        '
        Me.AbaImpostos.Controls.Add(Me.Diversos)
        Me.AbaImpostos.Controls.Add(Me.email)
        Me.AbaImpostos.Location = New System.Drawing.Point(12, 12)
        Me.AbaImpostos.Name = "AbaImpostos"
        Me.AbaImpostos.SelectedIndex = 0
        Me.AbaImpostos.Size = New System.Drawing.Size(380, 268)
        Me.AbaImpostos.TabIndex = 3
        '
        'Diversos
        '
        Me.Diversos.Controls.Add(Me.Label7)
        Me.Diversos.Controls.Add(Me.ComboImpressoras)
        Me.Diversos.Controls.Add(Me.Label1)
        Me.Diversos.Controls.Add(Me.txtEnderecoLogo)
        Me.Diversos.Location = New System.Drawing.Point(4, 22)
        Me.Diversos.Name = "Diversos"
        Me.Diversos.Padding = New System.Windows.Forms.Padding(3)
        Me.Diversos.Size = New System.Drawing.Size(372, 227)
        Me.Diversos.TabIndex = 1
        Me.Diversos.Text = "Geral"
        Me.Diversos.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(188, 139)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Impressora Padrão"
        '
        'ComboImpressoras
        '
        Me.ComboImpressoras.FormattingEnabled = True
        Me.ComboImpressoras.Location = New System.Drawing.Point(191, 155)
        Me.ComboImpressoras.Name = "ComboImpressoras"
        Me.ComboImpressoras.Size = New System.Drawing.Size(175, 21)
        Me.ComboImpressoras.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 139)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Logotipo"
        '
        'txtEnderecoLogo
        '
        Me.txtEnderecoLogo.Location = New System.Drawing.Point(11, 155)
        Me.txtEnderecoLogo.Name = "txtEnderecoLogo"
        Me.txtEnderecoLogo.Size = New System.Drawing.Size(174, 20)
        Me.txtEnderecoLogo.TabIndex = 7
        '
        'email
        '
        Me.email.Controls.Add(Me.Button3)
        Me.email.Controls.Add(Me.txtTimeOut)
        Me.email.Controls.Add(Me.Label8)
        Me.email.Controls.Add(Me.txtEmailCopia)
        Me.email.Controls.Add(Me.Cópia)
        Me.email.Controls.Add(Me.CheckSSL)
        Me.email.Controls.Add(Me.CheckAutenticar)
        Me.email.Controls.Add(Me.TxtPorta)
        Me.email.Controls.Add(Me.Label6)
        Me.email.Controls.Add(Me.TxtSenha)
        Me.email.Controls.Add(Me.Label5)
        Me.email.Controls.Add(Me.TxtUsuário)
        Me.email.Controls.Add(Me.Label4)
        Me.email.Controls.Add(Me.txtSMTP)
        Me.email.Controls.Add(Me.Label3)
        Me.email.Controls.Add(Me.TxtEmail)
        Me.email.Controls.Add(Me.Label2)
        Me.email.Location = New System.Drawing.Point(4, 22)
        Me.email.Name = "email"
        Me.email.Padding = New System.Windows.Forms.Padding(3)
        Me.email.Size = New System.Drawing.Size(372, 242)
        Me.email.TabIndex = 2
        Me.email.Text = "e-mail"
        Me.email.UseVisualStyleBackColor = True
        '
        'txtTimeOut
        '
        Me.txtTimeOut.Location = New System.Drawing.Point(189, 179)
        Me.txtTimeOut.Name = "txtTimeOut"
        Me.txtTimeOut.Size = New System.Drawing.Size(177, 20)
        Me.txtTimeOut.TabIndex = 19
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(186, 163)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Time Out"
        '
        'txtEmailCopia
        '
        Me.txtEmailCopia.Location = New System.Drawing.Point(189, 138)
        Me.txtEmailCopia.Name = "txtEmailCopia"
        Me.txtEmailCopia.Size = New System.Drawing.Size(177, 20)
        Me.txtEmailCopia.TabIndex = 17
        '
        'Cópia
        '
        Me.Cópia.AutoSize = True
        Me.Cópia.Location = New System.Drawing.Point(186, 122)
        Me.Cópia.Name = "Cópia"
        Me.Cópia.Size = New System.Drawing.Size(34, 13)
        Me.Cópia.TabIndex = 16
        Me.Cópia.Text = "Cópia"
        '
        'CheckSSL
        '
        Me.CheckSSL.AutoSize = True
        Me.CheckSSL.Location = New System.Drawing.Point(6, 148)
        Me.CheckSSL.Name = "CheckSSL"
        Me.CheckSSL.Size = New System.Drawing.Size(46, 17)
        Me.CheckSSL.TabIndex = 15
        Me.CheckSSL.Text = "SSL"
        Me.CheckSSL.UseVisualStyleBackColor = True
        '
        'CheckAutenticar
        '
        Me.CheckAutenticar.AutoSize = True
        Me.CheckAutenticar.Location = New System.Drawing.Point(6, 125)
        Me.CheckAutenticar.Name = "CheckAutenticar"
        Me.CheckAutenticar.Size = New System.Drawing.Size(74, 17)
        Me.CheckAutenticar.TabIndex = 14
        Me.CheckAutenticar.Text = "Autenticar"
        Me.CheckAutenticar.UseVisualStyleBackColor = True
        '
        'TxtPorta
        '
        Me.TxtPorta.Location = New System.Drawing.Point(189, 62)
        Me.TxtPorta.Name = "TxtPorta"
        Me.TxtPorta.Size = New System.Drawing.Size(177, 20)
        Me.TxtPorta.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(186, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Porta"
        '
        'TxtSenha
        '
        Me.TxtSenha.Location = New System.Drawing.Point(189, 99)
        Me.TxtSenha.Name = "TxtSenha"
        Me.TxtSenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtSenha.Size = New System.Drawing.Size(177, 20)
        Me.TxtSenha.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(186, 83)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Senha"
        '
        'TxtUsuário
        '
        Me.TxtUsuário.Location = New System.Drawing.Point(6, 99)
        Me.TxtUsuário.Name = "TxtUsuário"
        Me.TxtUsuário.Size = New System.Drawing.Size(177, 20)
        Me.TxtUsuário.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Usuário"
        '
        'txtSMTP
        '
        Me.txtSMTP.Location = New System.Drawing.Point(6, 62)
        Me.txtSMTP.Name = "txtSMTP"
        Me.txtSMTP.Size = New System.Drawing.Size(177, 20)
        Me.txtSMTP.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "SMTP"
        '
        'TxtEmail
        '
        Me.TxtEmail.Location = New System.Drawing.Point(6, 26)
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.Size = New System.Drawing.Size(177, 20)
        Me.TxtEmail.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "e-mail Envio"
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(313, 286)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 57)
        Me.Button2.TabIndex = 2
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(12, 286)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 57)
        Me.Button1.TabIndex = 1
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(6, 179)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 57)
        Me.Button3.TabIndex = 20
        Me.Button3.Text = "Testar"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = True
        '
        'FrmConfiguraçãoINI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 355)
        Me.ControlBox = False
        Me.Controls.Add(Me.AbaImpostos)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Name = "FrmConfiguraçãoINI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuração"
        Me.AbaImpostos.ResumeLayout(False)
        Me.Diversos.ResumeLayout(False)
        Me.Diversos.PerformLayout()
        Me.email.ResumeLayout(False)
        Me.email.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents AbaImpostos As System.Windows.Forms.TabControl
    Friend WithEvents Diversos As System.Windows.Forms.TabPage
    Friend WithEvents txtEnderecoLogo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents email As System.Windows.Forms.TabPage
    Friend WithEvents TxtSenha As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtUsuário As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSMTP As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckSSL As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAutenticar As System.Windows.Forms.CheckBox
    Friend WithEvents TxtPorta As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboImpressoras As System.Windows.Forms.ComboBox
    Friend WithEvents txtEmailCopia As System.Windows.Forms.TextBox
    Friend WithEvents Cópia As System.Windows.Forms.Label
    Friend WithEvents txtTimeOut As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
