<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CadAtividade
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.txtCadAtividade = New System.Windows.Forms.TextBox()
        Me.btAtualizar = New System.Windows.Forms.Button()
        Me.btSalvar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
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
        'txtCadAtividade
        '
        Me.txtCadAtividade.Location = New System.Drawing.Point(67, 12)
        Me.txtCadAtividade.MaxLength = 50
        Me.txtCadAtividade.Name = "txtCadAtividade"
        Me.txtCadAtividade.Size = New System.Drawing.Size(245, 20)
        Me.txtCadAtividade.TabIndex = 11
        '
        'btAtualizar
        '
        Me.btAtualizar.Location = New System.Drawing.Point(227, 38)
        Me.btAtualizar.Name = "btAtualizar"
        Me.btAtualizar.Size = New System.Drawing.Size(85, 30)
        Me.btAtualizar.TabIndex = 13
        Me.btAtualizar.Text = "Atualizar"
        '
        'btSalvar
        '
        Me.btSalvar.Location = New System.Drawing.Point(227, 38)
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Size = New System.Drawing.Size(85, 30)
        Me.btSalvar.TabIndex = 12
        Me.btSalvar.Text = "Salvar"
        '
        'CadAtividade
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 80)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.txtCadAtividade)
        Me.Controls.Add(Me.btAtualizar)
        Me.Controls.Add(Me.btSalvar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "CadAtividade"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro/Alteração de Atividades"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents txtCadAtividade As System.Windows.Forms.TextBox
    Friend WithEvents btAtualizar As System.Windows.Forms.Button
    Friend WithEvents btSalvar As System.Windows.Forms.Button
End Class
