<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CadastrodeNatureza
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
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtcodigo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtdescricao = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtentrsaida = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txticmssobreipi = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtcalcularipi = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtcalcularicms = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtbasecalculoicms = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtbasecalculoipi = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtmensagem = New System.Windows.Forms.TextBox
        Me.btSalvar = New System.Windows.Forms.Button
        Me.btAtualizar = New System.Windows.Forms.Button
        Me.btSair = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Código:"
        '
        'txtcodigo
        '
        Me.txtcodigo.Location = New System.Drawing.Point(130, 15)
        Me.txtcodigo.MaxLength = 10
        Me.txtcodigo.Size = New System.Drawing.Size(80, 20)
        Me.txtcodigo.Name = "txtcodigo"
        Me.txtcodigo.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Descrição:"
        '
        'txtdescricao
        '
        Me.txtdescricao.Location = New System.Drawing.Point(130, 42)
        Me.txtdescricao.MaxLength = 60
        Me.txtdescricao.Size = New System.Drawing.Size(330, 20)
        Me.txtdescricao.Name = "txtdescricao"
        Me.txtdescricao.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Entrada/Saída (E/S):"
        '
        'txtentrsaida
        '
        Me.txtentrsaida.Location = New System.Drawing.Point(130, 69)
        Me.txtentrsaida.MaxLength = 1
        Me.txtentrsaida.Size = New System.Drawing.Size(80, 20)
        Me.txtentrsaida.Name = "txtentrsaida"
        Me.txtentrsaida.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 99)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "ICMS sobre IPI (S/N):"
        '
        'txticmssobreipi
        '
        Me.txticmssobreipi.Location = New System.Drawing.Point(130, 96)
        Me.txticmssobreipi.MaxLength = 1
        Me.txticmssobreipi.Size = New System.Drawing.Size(80, 20)
        Me.txticmssobreipi.Name = "txticmssobreipi"
        Me.txticmssobreipi.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Calcular IPI (S/N):"
        '
        'txtcalcularipi
        '
        Me.txtcalcularipi.Location = New System.Drawing.Point(130, 123)
        Me.txtcalcularipi.MaxLength = 1
        Me.txtcalcularipi.Size = New System.Drawing.Size(80, 20)
        Me.txtcalcularipi.Name = "txtcalcularipi"
        Me.txtcalcularipi.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 153)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Calcular ICMS (S/N):"
        '
        'txtcalcularicms
        '
        Me.txtcalcularicms.Location = New System.Drawing.Point(130, 150)
        Me.txtcalcularicms.MaxLength = 1
        Me.txtcalcularicms.Size = New System.Drawing.Size(80, 20)
        Me.txtcalcularicms.Name = "txtcalcularicms"
        Me.txtcalcularicms.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 180)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Base Cálculo ICMS:"
        '
        'txtbasecalculoicms
        '
        Me.txtbasecalculoicms.Location = New System.Drawing.Point(130, 177)
        Me.txtbasecalculoicms.MaxLength = 10
        Me.txtbasecalculoicms.Size = New System.Drawing.Size(80, 20)
        Me.txtbasecalculoicms.Name = "txtbasecalculoicms"
        Me.txtbasecalculoicms.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 207)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Base Cálculo IPI:"
        '
        'txtbasecalculoipi
        '
        Me.txtbasecalculoipi.Location = New System.Drawing.Point(130, 204)
        Me.txtbasecalculoipi.MaxLength = 10
        Me.txtbasecalculoipi.Size = New System.Drawing.Size(80, 20)
        Me.txtbasecalculoipi.Name = "txtbasecalculoipi"
        Me.txtbasecalculoipi.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 234)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Mensagem:"
        '
        'txtmensagem
        '
        Me.txtmensagem.Location = New System.Drawing.Point(130, 231)
        Me.txtmensagem.Multiline = True
        Me.txtmensagem.Size = New System.Drawing.Size(330, 60)
        Me.txtmensagem.Name = "txtmensagem"
        Me.txtmensagem.TabIndex = 8
        '
        'btSalvar
        '
        Me.btSalvar.Location = New System.Drawing.Point(130, 310)
        Me.btSalvar.Size = New System.Drawing.Size(80, 30)
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Text = "Salvar"
        Me.btSalvar.TabIndex = 9
        Me.btSalvar.UseVisualStyleBackColor = True
        '
        'btAtualizar
        '
        Me.btAtualizar.Location = New System.Drawing.Point(220, 310)
        Me.btAtualizar.Size = New System.Drawing.Size(80, 30)
        Me.btAtualizar.Name = "btAtualizar"
        Me.btAtualizar.Text = "Atualizar"
        Me.btAtualizar.TabIndex = 10
        Me.btAtualizar.UseVisualStyleBackColor = True
        '
        'btSair
        '
        Me.btSair.Location = New System.Drawing.Point(310, 310)
        Me.btSair.Size = New System.Drawing.Size(80, 30)
        Me.btSair.Name = "btSair"
        Me.btSair.Text = "Sair"
        Me.btSair.TabIndex = 11
        Me.btSair.UseVisualStyleBackColor = True
        '
        'CadastrodeNatureza
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 352)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtcodigo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtdescricao)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtentrsaida)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txticmssobreipi)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtcalcularipi)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtcalcularicms)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtbasecalculoicms)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtbasecalculoipi)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtmensagem)
        Me.Controls.Add(Me.btSalvar)
        Me.Controls.Add(Me.btAtualizar)
        Me.Controls.Add(Me.btSair)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CadastrodeNatureza"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Natureza"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtcodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtdescricao As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtentrsaida As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txticmssobreipi As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtcalcularipi As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtcalcularicms As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtbasecalculoicms As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtbasecalculoipi As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtmensagem As System.Windows.Forms.TextBox
    Friend WithEvents btSalvar As System.Windows.Forms.Button
    Friend WithEvents btAtualizar As System.Windows.Forms.Button
    Friend WithEvents btSair As System.Windows.Forms.Button
End Class
