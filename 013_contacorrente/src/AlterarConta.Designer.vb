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
        Me.txtdcagencia = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtconta = New System.Windows.Forms.TextBox()
        Me.txtdcconta = New System.Windows.Forms.TextBox()
        Me.txtnomeagencia = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtremessa = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtcodempresa = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtLote = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtapelido = New System.Windows.Forms.TextBox()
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
        Me.txtcodagencia.Location = New System.Drawing.Point(72, 82)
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
        Me.txtbanco.Name = "txtbanco"
        Me.txtbanco.Size = New System.Drawing.Size(49, 20)
        Me.txtbanco.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Agência"
        '
        'txtdcagencia
        '
        Me.txtdcagencia.Location = New System.Drawing.Point(144, 82)
        Me.txtdcagencia.Name = "txtdcagencia"
        Me.txtdcagencia.Size = New System.Drawing.Size(24, 20)
        Me.txtdcagencia.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 133)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Conta"
        '
        'txtconta
        '
        Me.txtconta.Location = New System.Drawing.Point(72, 126)
        Me.txtconta.Name = "txtconta"
        Me.txtconta.Size = New System.Drawing.Size(66, 20)
        Me.txtconta.TabIndex = 6
        '
        'txtdcconta
        '
        Me.txtdcconta.Location = New System.Drawing.Point(144, 126)
        Me.txtdcconta.Name = "txtdcconta"
        Me.txtdcconta.Size = New System.Drawing.Size(24, 20)
        Me.txtdcconta.TabIndex = 7
        '
        'txtnomeagencia
        '
        Me.txtnomeagencia.Location = New System.Drawing.Point(72, 104)
        Me.txtnomeagencia.Name = "txtnomeagencia"
        Me.txtnomeagencia.Size = New System.Drawing.Size(245, 20)
        Me.txtnomeagencia.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 111)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Nome"
        '
        'txtremessa
        '
        Me.txtremessa.Location = New System.Drawing.Point(72, 147)
        Me.txtremessa.Name = "txtremessa"
        Me.txtremessa.Size = New System.Drawing.Size(96, 20)
        Me.txtremessa.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 154)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 13)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Remessa"
        '
        'txtcodempresa
        '
        Me.txtcodempresa.Location = New System.Drawing.Point(102, 170)
        Me.txtcodempresa.Name = "txtcodempresa"
        Me.txtcodempresa.Size = New System.Drawing.Size(215, 20)
        Me.txtcodempresa.TabIndex = 12
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 177)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Código Empresa"
        '
        'txtLote
        '
        Me.txtLote.Location = New System.Drawing.Point(221, 147)
        Me.txtLote.Name = "txtLote"
        Me.txtLote.Size = New System.Drawing.Size(96, 20)
        Me.txtLote.TabIndex = 11
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(174, 154)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(28, 13)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Lote"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 67)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(42, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Apelido"
        '
        'txtapelido
        '
        Me.txtapelido.Location = New System.Drawing.Point(72, 60)
        Me.txtapelido.MaxLength = 20
        Me.txtapelido.Name = "txtapelido"
        Me.txtapelido.Size = New System.Drawing.Size(245, 20)
        Me.txtapelido.TabIndex = 2
        '
        'AlterarConta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 307)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtapelido)
        Me.Controls.Add(Me.txtLote)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtcodempresa)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtremessa)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtnomeagencia)
        Me.Controls.Add(Me.txtdcconta)
        Me.Controls.Add(Me.txtconta)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtdcagencia)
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
        Me.Text = "Cadastro/Alteração de Atividades"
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
    Friend WithEvents txtdcagencia As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtconta As System.Windows.Forms.TextBox
    Friend WithEvents txtdcconta As System.Windows.Forms.TextBox
    Friend WithEvents txtnomeagencia As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtremessa As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtcodempresa As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtLote As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtapelido As System.Windows.Forms.TextBox
End Class
