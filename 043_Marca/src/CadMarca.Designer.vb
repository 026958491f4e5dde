<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CadMarca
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CadMarca))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.txtCadMarca = New System.Windows.Forms.TextBox()
        Me.btSair = New System.Windows.Forms.Button()
        Me.btSalvar = New System.Windows.Forms.Button()
        Me.btAtualizar = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Descrição:"
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(67, 38)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(66, 20)
        Me.txtCodigo.TabIndex = 15
        Me.txtCodigo.Visible = False
        '
        'txtCadMarca
        '
        Me.txtCadMarca.Location = New System.Drawing.Point(67, 12)
        Me.txtCadMarca.MaxLength = 200
        Me.txtCadMarca.Name = "txtCadMarca"
        Me.txtCadMarca.Size = New System.Drawing.Size(245, 20)
        Me.txtCadMarca.TabIndex = 11
        '
        'btSair
        '
        Me.btSair.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSair.ImageIndex = 4
        Me.btSair.ImageList = Me.ImageList1
        Me.btSair.Location = New System.Drawing.Point(252, 38)
        Me.btSair.Name = "btSair"
        Me.btSair.Size = New System.Drawing.Size(60, 53)
        Me.btSair.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.btSair, "Sair")
        Me.btSair.UseVisualStyleBackColor = True
        '
        'btSalvar
        '
        Me.btSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSalvar.ImageIndex = 0
        Me.btSalvar.ImageList = Me.ImageList1
        Me.btSalvar.Location = New System.Drawing.Point(193, 38)
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Size = New System.Drawing.Size(60, 53)
        Me.btSalvar.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btSalvar, "Salvar")
        Me.btSalvar.UseVisualStyleBackColor = True
        '
        'btAtualizar
        '
        Me.btAtualizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btAtualizar.ImageIndex = 0
        Me.btAtualizar.ImageList = Me.ImageList1
        Me.btAtualizar.Location = New System.Drawing.Point(193, 38)
        Me.btAtualizar.Name = "btAtualizar"
        Me.btAtualizar.Size = New System.Drawing.Size(60, 53)
        Me.btAtualizar.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.btAtualizar, "Atualizar")
        Me.btAtualizar.UseVisualStyleBackColor = True
        '
        'CadMarca
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 101)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.txtCadMarca)
        Me.Controls.Add(Me.btSair)
        Me.Controls.Add(Me.btAtualizar)
        Me.Controls.Add(Me.btSalvar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "CadMarca"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro/Alteração de Marcas"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents txtCadMarca As System.Windows.Forms.TextBox
    Friend WithEvents btSair As System.Windows.Forms.Button
    Friend WithEvents btSalvar As System.Windows.Forms.Button
    Friend WithEvents btAtualizar As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
