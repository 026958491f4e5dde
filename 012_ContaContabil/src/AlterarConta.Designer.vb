<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlterarConta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AlterarConta))
        Me.btSalvar = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtnomebanco = New System.Windows.Forms.TextBox()
        Me.btSair = New System.Windows.Forms.Button()
        Me.txtcodagencia = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtbanco = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtconta = New System.Windows.Forms.TextBox()
        Me.txtsaldo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtdata = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtcódigo = New System.Windows.Forms.TextBox()
        Me.CheckAtivo = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btSalvar
        '
        Me.btSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSalvar.ImageIndex = 0
        Me.btSalvar.ImageList = Me.ImageList1
        Me.btSalvar.Location = New System.Drawing.Point(191, 242)
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Size = New System.Drawing.Size(60, 53)
        Me.btSalvar.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.btSalvar, "Salvar")
        Me.btSalvar.UseVisualStyleBackColor = True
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
        'txtnomebanco
        '
        Me.txtnomebanco.Location = New System.Drawing.Point(72, 37)
        Me.txtnomebanco.MaxLength = 20
        Me.txtnomebanco.Name = "txtnomebanco"
        Me.txtnomebanco.Size = New System.Drawing.Size(245, 20)
        Me.txtnomebanco.TabIndex = 1
        '
        'btSair
        '
        Me.btSair.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSair.ImageIndex = 4
        Me.btSair.ImageList = Me.ImageList1
        Me.btSair.Location = New System.Drawing.Point(252, 242)
        Me.btSair.Name = "btSair"
        Me.btSair.Size = New System.Drawing.Size(60, 53)
        Me.btSair.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.btSair, "Sair")
        Me.btSair.UseVisualStyleBackColor = True
        '
        'txtcodagencia
        '
        Me.txtcodagencia.Location = New System.Drawing.Point(72, 59)
        Me.txtcodagencia.Name = "txtcodagencia"
        Me.txtcodagencia.Size = New System.Drawing.Size(66, 20)
        Me.txtcodagencia.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Nome"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Banco"
        '
        'txtbanco
        '
        Me.txtbanco.Location = New System.Drawing.Point(72, 15)
        Me.txtbanco.MaxLength = 3
        Me.txtbanco.Name = "txtbanco"
        Me.txtbanco.Size = New System.Drawing.Size(49, 20)
        Me.txtbanco.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Agência"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Conta"
        '
        'txtconta
        '
        Me.txtconta.Location = New System.Drawing.Point(72, 81)
        Me.txtconta.Name = "txtconta"
        Me.txtconta.Size = New System.Drawing.Size(66, 20)
        Me.txtconta.TabIndex = 6
        '
        'txtsaldo
        '
        Me.txtsaldo.Location = New System.Drawing.Point(72, 103)
        Me.txtsaldo.Name = "txtsaldo"
        Me.txtsaldo.Size = New System.Drawing.Size(96, 20)
        Me.txtsaldo.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 110)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Saldo"
        '
        'txtdata
        '
        Me.txtdata.Location = New System.Drawing.Point(72, 125)
        Me.txtdata.Name = "txtdata"
        Me.txtdata.Size = New System.Drawing.Size(96, 20)
        Me.txtdata.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 132)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Data"
        '
        'txtcódigo
        '
        Me.txtcódigo.Enabled = False
        Me.txtcódigo.Location = New System.Drawing.Point(268, 15)
        Me.txtcódigo.Name = "txtcódigo"
        Me.txtcódigo.Size = New System.Drawing.Size(49, 20)
        Me.txtcódigo.TabIndex = 18
        '
        'CheckAtivo
        '
        Me.CheckAtivo.AutoSize = True
        Me.CheckAtivo.Location = New System.Drawing.Point(72, 151)
        Me.CheckAtivo.Name = "CheckAtivo"
        Me.CheckAtivo.Size = New System.Drawing.Size(81, 17)
        Me.CheckAtivo.TabIndex = 20
        Me.CheckAtivo.Text = "Conta Ativa"
        Me.CheckAtivo.UseVisualStyleBackColor = True
        '
        'AlterarConta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 307)
        Me.ControlBox = False
        Me.Controls.Add(Me.CheckAtivo)
        Me.Controls.Add(Me.txtcódigo)
        Me.Controls.Add(Me.txtdata)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtsaldo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtconta)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtbanco)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtcodagencia)
        Me.Controls.Add(Me.txtnomebanco)
        Me.Controls.Add(Me.btSair)
        Me.Controls.Add(Me.btSalvar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "AlterarConta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro/Alteração de Conta Contábil"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btSalvar As System.Windows.Forms.Button
    Friend WithEvents txtnomebanco As System.Windows.Forms.TextBox
    Friend WithEvents btSair As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtcodagencia As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtbanco As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtconta As System.Windows.Forms.TextBox
    Friend WithEvents txtsaldo As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtdata As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtcódigo As System.Windows.Forms.TextBox
    Friend WithEvents CheckAtivo As System.Windows.Forms.CheckBox
End Class
