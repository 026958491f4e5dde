<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguracoes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfiguracoes))
        Me.tbControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.rTextCertDigital = New System.Windows.Forms.RichTextBox()
        Me.cmdProcuraCert = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbHomologacao = New System.Windows.Forms.RadioButton()
        Me.rbProducao = New System.Windows.Forms.RadioButton()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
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
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.cboxStatusConfig = New System.Windows.Forms.ComboBox()
        Me.cboxTipoTribConfig = New System.Windows.Forms.ComboBox()
        Me.cboxAliquotaConfig = New System.Windows.Forms.ComboBox()
        Me.cboxDescricaoServConfig = New System.Windows.Forms.ComboBox()
        Me.cboxCodigoConfig = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdConfirma = New System.Windows.Forms.Button()
        Me.cmdSair = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.tbControl.SuspendLayout
        Me.TabPage1.SuspendLayout
        Me.TabPage2.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.TabPage3.SuspendLayout
        Me.TabPage4.SuspendLayout
        Me.SuspendLayout
        '
        'tbControl
        '
        Me.tbControl.Controls.Add(Me.TabPage1)
        Me.tbControl.Controls.Add(Me.TabPage2)
        Me.tbControl.Controls.Add(Me.TabPage3)
        Me.tbControl.Controls.Add(Me.TabPage4)
        Me.tbControl.Location = New System.Drawing.Point(10, 12)
        Me.tbControl.Name = "tbControl"
        Me.tbControl.SelectedIndex = 0
        Me.tbControl.Size = New System.Drawing.Size(398, 254)
        Me.tbControl.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.rTextCertDigital)
        Me.TabPage1.Controls.Add(Me.cmdProcuraCert)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(390, 228)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Certificado "
        Me.TabPage1.UseVisualStyleBackColor = true
        '
        'rTextCertDigital
        '
        Me.rTextCertDigital.Location = New System.Drawing.Point(6, 44)
        Me.rTextCertDigital.Name = "rTextCertDigital"
        Me.rTextCertDigital.Size = New System.Drawing.Size(378, 215)
        Me.rTextCertDigital.TabIndex = 2
        Me.rTextCertDigital.Text = ""
        '
        'cmdProcuraCert
        '
        Me.cmdProcuraCert.Location = New System.Drawing.Point(112, 15)
        Me.cmdProcuraCert.Name = "cmdProcuraCert"
        Me.cmdProcuraCert.Size = New System.Drawing.Size(165, 23)
        Me.cmdProcuraCert.TabIndex = 1
        Me.cmdProcuraCert.Text = "Procurar"
        Me.cmdProcuraCert.UseVisualStyleBackColor = true
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(390, 228)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "WebService"
        Me.TabPage2.UseVisualStyleBackColor = true
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbHomologacao)
        Me.GroupBox1.Controls.Add(Me.rbProducao)
        Me.GroupBox1.Location = New System.Drawing.Point(39, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(309, 56)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "WebService EnvioLote"
        '
        'rbHomologacao
        '
        Me.rbHomologacao.AutoSize = true
        Me.rbHomologacao.Location = New System.Drawing.Point(27, 22)
        Me.rbHomologacao.Name = "rbHomologacao"
        Me.rbHomologacao.Size = New System.Drawing.Size(91, 17)
        Me.rbHomologacao.TabIndex = 0
        Me.rbHomologacao.TabStop = true
        Me.rbHomologacao.Text = "Homologação"
        Me.rbHomologacao.UseVisualStyleBackColor = true
        '
        'rbProducao
        '
        Me.rbProducao.AutoSize = true
        Me.rbProducao.Location = New System.Drawing.Point(204, 22)
        Me.rbProducao.Name = "rbProducao"
        Me.rbProducao.Size = New System.Drawing.Size(71, 17)
        Me.rbProducao.TabIndex = 1
        Me.rbProducao.TabStop = true
        Me.rbProducao.Text = "Produção"
        Me.rbProducao.UseVisualStyleBackColor = true
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.CheckSSL)
        Me.TabPage3.Controls.Add(Me.CheckAutenticar)
        Me.TabPage3.Controls.Add(Me.TxtPorta)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.TxtSenha)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.TxtUsuário)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.txtSMTP)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.TxtEmail)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(390, 228)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "E-mail"
        Me.TabPage3.UseVisualStyleBackColor = true
        '
        'CheckSSL
        '
        Me.CheckSSL.AutoSize = true
        Me.CheckSSL.Location = New System.Drawing.Point(9, 152)
        Me.CheckSSL.Name = "CheckSSL"
        Me.CheckSSL.Size = New System.Drawing.Size(46, 17)
        Me.CheckSSL.TabIndex = 27
        Me.CheckSSL.Text = "SSL"
        Me.CheckSSL.UseVisualStyleBackColor = true
        '
        'CheckAutenticar
        '
        Me.CheckAutenticar.AutoSize = true
        Me.CheckAutenticar.Location = New System.Drawing.Point(9, 129)
        Me.CheckAutenticar.Name = "CheckAutenticar"
        Me.CheckAutenticar.Size = New System.Drawing.Size(74, 17)
        Me.CheckAutenticar.TabIndex = 26
        Me.CheckAutenticar.Text = "Autenticar"
        Me.CheckAutenticar.UseVisualStyleBackColor = true
        '
        'TxtPorta
        '
        Me.TxtPorta.Location = New System.Drawing.Point(192, 66)
        Me.TxtPorta.Name = "TxtPorta"
        Me.TxtPorta.Size = New System.Drawing.Size(177, 20)
        Me.TxtPorta.TabIndex = 25
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(189, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Porta"
        '
        'TxtSenha
        '
        Me.TxtSenha.Location = New System.Drawing.Point(192, 103)
        Me.TxtSenha.Name = "TxtSenha"
        Me.TxtSenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtSenha.Size = New System.Drawing.Size(177, 20)
        Me.TxtSenha.TabIndex = 23
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(189, 87)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Senha"
        '
        'TxtUsuário
        '
        Me.TxtUsuário.Location = New System.Drawing.Point(9, 103)
        Me.TxtUsuário.Name = "TxtUsuário"
        Me.TxtUsuário.Size = New System.Drawing.Size(177, 20)
        Me.TxtUsuário.TabIndex = 21
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(6, 87)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Usuário"
        '
        'txtSMTP
        '
        Me.txtSMTP.Location = New System.Drawing.Point(9, 66)
        Me.txtSMTP.Name = "txtSMTP"
        Me.txtSMTP.Size = New System.Drawing.Size(177, 20)
        Me.txtSMTP.TabIndex = 19
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(6, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "SMTP"
        '
        'TxtEmail
        '
        Me.TxtEmail.Location = New System.Drawing.Point(9, 30)
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.Size = New System.Drawing.Size(177, 20)
        Me.TxtEmail.TabIndex = 17
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(6, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "E-mail Envio"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.cboxStatusConfig)
        Me.TabPage4.Controls.Add(Me.cboxTipoTribConfig)
        Me.TabPage4.Controls.Add(Me.cboxAliquotaConfig)
        Me.TabPage4.Controls.Add(Me.cboxDescricaoServConfig)
        Me.TabPage4.Controls.Add(Me.cboxCodigoConfig)
        Me.TabPage4.Controls.Add(Me.Label10)
        Me.TabPage4.Controls.Add(Me.Label9)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.Label7)
        Me.TabPage4.Controls.Add(Me.Label1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(390, 228)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Serviços NFS-e"
        Me.TabPage4.UseVisualStyleBackColor = true
        '
        'cboxStatusConfig
        '
        Me.cboxStatusConfig.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxStatusConfig.FormattingEnabled = true
        Me.cboxStatusConfig.Items.AddRange(New Object() {"N - Normal", "C - Cancelado"})
        Me.cboxStatusConfig.Location = New System.Drawing.Point(20, 180)
        Me.cboxStatusConfig.Name = "cboxStatusConfig"
        Me.cboxStatusConfig.Size = New System.Drawing.Size(143, 21)
        Me.cboxStatusConfig.TabIndex = 14
        '
        'cboxTipoTribConfig
        '
        Me.cboxTipoTribConfig.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxTipoTribConfig.FormattingEnabled = true
        Me.cboxTipoTribConfig.Items.AddRange(New Object() {"T – Tributado em São Paulo", "F – Tributado Fora de São Paulo", "A – Tributado em São Paulo, porém Isento", "B – Tributado Fora de São Paulo, porém Isento", "M – Tributado em São Paulo, porém Imune", "N – Tributado Fora de São Paulo, porém Imune", "X – Tributado em São Paulo, porém Exigibilidade Suspensa", "V – Tributado Fora de São Paulo, porém Exigibilidade Suspensa", "P – Exportação de Serviços"})
        Me.cboxTipoTribConfig.Location = New System.Drawing.Point(20, 141)
        Me.cboxTipoTribConfig.Name = "cboxTipoTribConfig"
        Me.cboxTipoTribConfig.Size = New System.Drawing.Size(189, 21)
        Me.cboxTipoTribConfig.TabIndex = 13
        '
        'cboxAliquotaConfig
        '
        Me.cboxAliquotaConfig.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxAliquotaConfig.FormattingEnabled = true
        Me.cboxAliquotaConfig.Location = New System.Drawing.Point(20, 102)
        Me.cboxAliquotaConfig.Name = "cboxAliquotaConfig"
        Me.cboxAliquotaConfig.Size = New System.Drawing.Size(63, 21)
        Me.cboxAliquotaConfig.TabIndex = 12
        '
        'cboxDescricaoServConfig
        '
        Me.cboxDescricaoServConfig.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxDescricaoServConfig.FormattingEnabled = true
        Me.cboxDescricaoServConfig.Location = New System.Drawing.Point(20, 63)
        Me.cboxDescricaoServConfig.Name = "cboxDescricaoServConfig"
        Me.cboxDescricaoServConfig.Size = New System.Drawing.Size(351, 21)
        Me.cboxDescricaoServConfig.TabIndex = 11
        '
        'cboxCodigoConfig
        '
        Me.cboxCodigoConfig.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxCodigoConfig.FormattingEnabled = true
        Me.cboxCodigoConfig.Location = New System.Drawing.Point(20, 23)
        Me.cboxCodigoConfig.Name = "cboxCodigoConfig"
        Me.cboxCodigoConfig.Size = New System.Drawing.Size(63, 21)
        Me.cboxCodigoConfig.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = true
        Me.Label10.Location = New System.Drawing.Point(17, 164)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(76, 13)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Status da nota"
        '
        'Label9
        '
        Me.Label9.AutoSize = true
        Me.Label9.Location = New System.Drawing.Point(17, 125)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 13)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Tipo de tributação"
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(17, 86)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Aliquota %"
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(17, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Descrição do serviço"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(17, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código"
        '
        'cmdConfirma
        '
        Me.cmdConfirma.FlatAppearance.BorderSize = 0
        Me.cmdConfirma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdConfirma.Image = CType(resources.GetObject("cmdConfirma.Image"),System.Drawing.Image)
        Me.cmdConfirma.Location = New System.Drawing.Point(268, 282)
        Me.cmdConfirma.Name = "cmdConfirma"
        Me.cmdConfirma.Size = New System.Drawing.Size(51, 41)
        Me.cmdConfirma.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cmdConfirma, "Gravar")
        Me.cmdConfirma.UseVisualStyleBackColor = true
        '
        'cmdSair
        '
        Me.cmdSair.FlatAppearance.BorderSize = 0
        Me.cmdSair.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSair.Image = CType(resources.GetObject("cmdSair.Image"),System.Drawing.Image)
        Me.cmdSair.Location = New System.Drawing.Point(350, 282)
        Me.cmdSair.Name = "cmdSair"
        Me.cmdSair.Size = New System.Drawing.Size(54, 41)
        Me.cmdSair.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cmdSair, "Sair")
        Me.cmdSair.UseVisualStyleBackColor = true
        '
        'Button1
        '
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"),System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(211, 286)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(41, 32)
        Me.Button1.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Button1, "Limpar campos")
        Me.Button1.UseVisualStyleBackColor = true
        '
        'frmConfiguracoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(418, 335)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdSair)
        Me.Controls.Add(Me.cmdConfirma)
        Me.Controls.Add(Me.tbControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.Name = "frmConfiguracoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações"
        Me.tbControl.ResumeLayout(false)
        Me.TabPage1.ResumeLayout(false)
        Me.TabPage2.ResumeLayout(false)
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.TabPage3.ResumeLayout(false)
        Me.TabPage3.PerformLayout
        Me.TabPage4.ResumeLayout(false)
        Me.TabPage4.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents tbControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents rTextCertDigital As System.Windows.Forms.RichTextBox
    Friend WithEvents cmdProcuraCert As System.Windows.Forms.Button
    Friend WithEvents cmdConfirma As System.Windows.Forms.Button
    Friend WithEvents cmdSair As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents rbProducao As System.Windows.Forms.RadioButton
    Friend WithEvents rbHomologacao As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents CheckSSL As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAutenticar As System.Windows.Forms.CheckBox
    Friend WithEvents TxtPorta As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtSenha As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtUsuário As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSMTP As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboxStatusConfig As System.Windows.Forms.ComboBox
    Friend WithEvents cboxTipoTribConfig As System.Windows.Forms.ComboBox
    Friend WithEvents cboxAliquotaConfig As System.Windows.Forms.ComboBox
    Friend WithEvents cboxDescricaoServConfig As System.Windows.Forms.ComboBox
    Friend WithEvents cboxCodigoConfig As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
