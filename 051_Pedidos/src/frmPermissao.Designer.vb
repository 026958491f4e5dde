<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPermissao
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPermissao))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdConfirmaPermissao = New System.Windows.Forms.Button()
        Me.cmdSairPermissao = New System.Windows.Forms.Button()
        Me.masktxtSenha = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(92, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pedido Já Recebido!"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(24, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(312, 18)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Informe a Senha Para Liberar Essa Operação."
        '
        'cmdConfirmaPermissao
        '
        Me.cmdConfirmaPermissao.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdConfirmaPermissao.Image = My.Resources.Resources.Confirma__1_
        Me.cmdConfirmaPermissao.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdConfirmaPermissao.Location = New System.Drawing.Point(27, 58)
        Me.cmdConfirmaPermissao.Name = "cmdConfirmaPermissao"
        Me.cmdConfirmaPermissao.Size = New System.Drawing.Size(72, 51)
        Me.cmdConfirmaPermissao.TabIndex = 1
        Me.cmdConfirmaPermissao.Text = "&Confirma"
        Me.cmdConfirmaPermissao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdConfirmaPermissao.UseVisualStyleBackColor = True
        '
        'cmdSairPermissao
        '
        Me.cmdSairPermissao.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSairPermissao.Image = My.Resources.Resources.Sair__1_
        Me.cmdSairPermissao.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdSairPermissao.Location = New System.Drawing.Point(262, 58)
        Me.cmdSairPermissao.Name = "cmdSairPermissao"
        Me.cmdSairPermissao.Size = New System.Drawing.Size(72, 51)
        Me.cmdSairPermissao.TabIndex = 1
        Me.cmdSairPermissao.Text = "&Sair"
        Me.cmdSairPermissao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSairPermissao.UseVisualStyleBackColor = True
        '
        'masktxtSenha
        '
        Me.masktxtSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.masktxtSenha.Location = New System.Drawing.Point(107, 76)
        Me.masktxtSenha.Name = "masktxtSenha"
        Me.masktxtSenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.masktxtSenha.Size = New System.Drawing.Size(147, 23)
        Me.masktxtSenha.TabIndex = 2
        Me.masktxtSenha.Text = "*****"
        Me.masktxtSenha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(157, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = ":Senha: "
        '
        'frmPermissao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(361, 114)
        Me.Controls.Add(Me.masktxtSenha)
        Me.Controls.Add(Me.cmdSairPermissao)
        Me.Controls.Add(Me.cmdConfirmaPermissao)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPermissao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Permissão"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdConfirmaPermissao As System.Windows.Forms.Button
    Friend WithEvents cmdSairPermissao As System.Windows.Forms.Button
    Friend WithEvents masktxtSenha As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
