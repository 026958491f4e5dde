<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class relatorioClientes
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdoCodigo = New System.Windows.Forms.RadioButton()
        Me.rdoDescricao = New System.Windows.Forms.RadioButton()
        Me.rdoCidade = New System.Windows.Forms.RadioButton()
        Me.rdoEstado = New System.Windows.Forms.RadioButton()
        Me.ckbComEmail = New System.Windows.Forms.CheckBox()
        Me.ckbSemEmail = New System.Windows.Forms.CheckBox()
        Me.CheckFisica = New System.Windows.Forms.CheckBox()
        Me.CheckJuridica = New System.Windows.Forms.CheckBox()
        Me.ckbCodigo = New System.Windows.Forms.CheckBox()
        Me.txtCod1 = New System.Windows.Forms.TextBox()
        Me.txtCod2 = New System.Windows.Forms.TextBox()
        Me.ckbCEP = New System.Windows.Forms.CheckBox()
        Me.txtCEP1 = New System.Windows.Forms.TextBox()
        Me.txtCEP2 = New System.Windows.Forms.TextBox()
        Me.ckbCompraram = New System.Windows.Forms.CheckBox()
        Me.txtCompraram1 = New System.Windows.Forms.TextBox()
        Me.txtCompraram2 = New System.Windows.Forms.TextBox()
        Me.ckbNaoCompraram = New System.Windows.Forms.CheckBox()
        Me.txtNaoCompraram1 = New System.Windows.Forms.TextBox()
        Me.txtNaoCompraram2 = New System.Windows.Forms.TextBox()
        Me.ckbClassificacao = New System.Windows.Forms.CheckBox()
        Me.cboxClassificacao = New System.Windows.Forms.ComboBox()
        Me.ckbSeguimento = New System.Windows.Forms.CheckBox()
        Me.cboxSeguimento = New System.Windows.Forms.ComboBox()
        Me.ckbSituacao = New System.Windows.Forms.CheckBox()
        Me.cboxSituacao = New System.Windows.Forms.ComboBox()
        Me.ckbRegiao = New System.Windows.Forms.CheckBox()
        Me.cboxRegiao = New System.Windows.Forms.ComboBox()
        Me.ckbCidade = New System.Windows.Forms.CheckBox()
        Me.cboxCidade = New System.Windows.Forms.ComboBox()
        Me.ckbEstado = New System.Windows.Forms.CheckBox()
        Me.cboxEstado = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtObsContendo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNomeContendo = New System.Windows.Forms.TextBox()
        Me.btRelatorio = New System.Windows.Forms.Button()
        Me.btEtiquetas = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(430, 45)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "Ordenar por"
        '
        'rdoCodigo
        '
        Me.rdoCodigo.Location = New System.Drawing.Point(12, 18)
        Me.rdoCodigo.Name = "rdoCodigo"
        Me.rdoCodigo.Size = New System.Drawing.Size(95, 20)
        Me.rdoCodigo.TabIndex = 1
        Me.rdoCodigo.Text = "Código"
        Me.rdoCodigo.Checked = True
        '
        'rdoDescricao
        '
        Me.rdoDescricao.Location = New System.Drawing.Point(112, 18)
        Me.rdoDescricao.Name = "rdoDescricao"
        Me.rdoDescricao.Size = New System.Drawing.Size(95, 20)
        Me.rdoDescricao.TabIndex = 2
        Me.rdoDescricao.Text = "Razão Social"
        '
        'rdoCidade
        '
        Me.rdoCidade.Location = New System.Drawing.Point(212, 18)
        Me.rdoCidade.Name = "rdoCidade"
        Me.rdoCidade.Size = New System.Drawing.Size(95, 20)
        Me.rdoCidade.TabIndex = 3
        Me.rdoCidade.Text = "Cidade"
        '
        'rdoEstado
        '
        Me.rdoEstado.Location = New System.Drawing.Point(312, 18)
        Me.rdoEstado.Name = "rdoEstado"
        Me.rdoEstado.Size = New System.Drawing.Size(95, 20)
        Me.rdoEstado.TabIndex = 4
        Me.rdoEstado.Text = "Estado"
        '
        'ckbComEmail
        '
        Me.ckbComEmail.Location = New System.Drawing.Point(12, 62)
        Me.ckbComEmail.Name = "ckbComEmail"
        Me.ckbComEmail.Size = New System.Drawing.Size(120, 20)
        Me.ckbComEmail.TabIndex = 5
        Me.ckbComEmail.Text = "Com e-mail"
        '
        'ckbSemEmail
        '
        Me.ckbSemEmail.Location = New System.Drawing.Point(140, 62)
        Me.ckbSemEmail.Name = "ckbSemEmail"
        Me.ckbSemEmail.Size = New System.Drawing.Size(120, 20)
        Me.ckbSemEmail.TabIndex = 6
        Me.ckbSemEmail.Text = "Sem e-mail"
        '
        'CheckFisica
        '
        Me.CheckFisica.Location = New System.Drawing.Point(268, 62)
        Me.CheckFisica.Name = "CheckFisica"
        Me.CheckFisica.Size = New System.Drawing.Size(80, 20)
        Me.CheckFisica.TabIndex = 7
        Me.CheckFisica.Text = "Física"
        '
        'CheckJuridica
        '
        Me.CheckJuridica.Location = New System.Drawing.Point(350, 62)
        Me.CheckJuridica.Name = "CheckJuridica"
        Me.CheckJuridica.Size = New System.Drawing.Size(90, 20)
        Me.CheckJuridica.TabIndex = 8
        Me.CheckJuridica.Text = "Jurídica"
        '
        'ckbCodigo
        '
        Me.ckbCodigo.Location = New System.Drawing.Point(12, 90)
        Me.ckbCodigo.Name = "ckbCodigo"
        Me.ckbCodigo.Size = New System.Drawing.Size(150, 20)
        Me.ckbCodigo.TabIndex = 9
        Me.ckbCodigo.Text = "Código"
        '
        'txtCod1
        '
        Me.txtCod1.Location = New System.Drawing.Point(170, 90)
        Me.txtCod1.Name = "txtCod1"
        Me.txtCod1.Size = New System.Drawing.Size(100, 20)
        Me.txtCod1.TabIndex = 10
        '
        'txtCod2
        '
        Me.txtCod2.Location = New System.Drawing.Point(280, 90)
        Me.txtCod2.Name = "txtCod2"
        Me.txtCod2.Size = New System.Drawing.Size(100, 20)
        Me.txtCod2.TabIndex = 11
        '
        'ckbCEP
        '
        Me.ckbCEP.Location = New System.Drawing.Point(12, 116)
        Me.ckbCEP.Name = "ckbCEP"
        Me.ckbCEP.Size = New System.Drawing.Size(150, 20)
        Me.ckbCEP.TabIndex = 12
        Me.ckbCEP.Text = "CEP"
        '
        'txtCEP1
        '
        Me.txtCEP1.Location = New System.Drawing.Point(170, 116)
        Me.txtCEP1.Name = "txtCEP1"
        Me.txtCEP1.Size = New System.Drawing.Size(100, 20)
        Me.txtCEP1.TabIndex = 13
        '
        'txtCEP2
        '
        Me.txtCEP2.Location = New System.Drawing.Point(280, 116)
        Me.txtCEP2.Name = "txtCEP2"
        Me.txtCEP2.Size = New System.Drawing.Size(100, 20)
        Me.txtCEP2.TabIndex = 14
        '
        'ckbCompraram
        '
        Me.ckbCompraram.Location = New System.Drawing.Point(12, 142)
        Me.ckbCompraram.Name = "ckbCompraram"
        Me.ckbCompraram.Size = New System.Drawing.Size(150, 20)
        Me.ckbCompraram.TabIndex = 15
        Me.ckbCompraram.Text = "Compraram entre"
        '
        'txtCompraram1
        '
        Me.txtCompraram1.Location = New System.Drawing.Point(170, 142)
        Me.txtCompraram1.Name = "txtCompraram1"
        Me.txtCompraram1.Size = New System.Drawing.Size(100, 20)
        Me.txtCompraram1.TabIndex = 16
        '
        'txtCompraram2
        '
        Me.txtCompraram2.Location = New System.Drawing.Point(280, 142)
        Me.txtCompraram2.Name = "txtCompraram2"
        Me.txtCompraram2.Size = New System.Drawing.Size(100, 20)
        Me.txtCompraram2.TabIndex = 17
        '
        'ckbNaoCompraram
        '
        Me.ckbNaoCompraram.Location = New System.Drawing.Point(12, 168)
        Me.ckbNaoCompraram.Name = "ckbNaoCompraram"
        Me.ckbNaoCompraram.Size = New System.Drawing.Size(150, 20)
        Me.ckbNaoCompraram.TabIndex = 18
        Me.ckbNaoCompraram.Text = "Não compraram entre"
        '
        'txtNaoCompraram1
        '
        Me.txtNaoCompraram1.Location = New System.Drawing.Point(170, 168)
        Me.txtNaoCompraram1.Name = "txtNaoCompraram1"
        Me.txtNaoCompraram1.Size = New System.Drawing.Size(100, 20)
        Me.txtNaoCompraram1.TabIndex = 19
        '
        'txtNaoCompraram2
        '
        Me.txtNaoCompraram2.Location = New System.Drawing.Point(280, 168)
        Me.txtNaoCompraram2.Name = "txtNaoCompraram2"
        Me.txtNaoCompraram2.Size = New System.Drawing.Size(100, 20)
        Me.txtNaoCompraram2.TabIndex = 20
        '
        'ckbClassificacao
        '
        Me.ckbClassificacao.Location = New System.Drawing.Point(12, 194)
        Me.ckbClassificacao.Name = "ckbClassificacao"
        Me.ckbClassificacao.Size = New System.Drawing.Size(150, 20)
        Me.ckbClassificacao.TabIndex = 21
        Me.ckbClassificacao.Text = "Classificação"
        '
        'cboxClassificacao
        '
        Me.cboxClassificacao.Location = New System.Drawing.Point(170, 194)
        Me.cboxClassificacao.Name = "cboxClassificacao"
        Me.cboxClassificacao.Size = New System.Drawing.Size(210, 20)
        Me.cboxClassificacao.TabIndex = 22
        Me.cboxClassificacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'ckbSeguimento
        '
        Me.ckbSeguimento.Location = New System.Drawing.Point(12, 220)
        Me.ckbSeguimento.Name = "ckbSeguimento"
        Me.ckbSeguimento.Size = New System.Drawing.Size(150, 20)
        Me.ckbSeguimento.TabIndex = 23
        Me.ckbSeguimento.Text = "Seguimento"
        '
        'cboxSeguimento
        '
        Me.cboxSeguimento.Location = New System.Drawing.Point(170, 220)
        Me.cboxSeguimento.Name = "cboxSeguimento"
        Me.cboxSeguimento.Size = New System.Drawing.Size(210, 20)
        Me.cboxSeguimento.TabIndex = 24
        Me.cboxSeguimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'ckbSituacao
        '
        Me.ckbSituacao.Location = New System.Drawing.Point(12, 246)
        Me.ckbSituacao.Name = "ckbSituacao"
        Me.ckbSituacao.Size = New System.Drawing.Size(150, 20)
        Me.ckbSituacao.TabIndex = 25
        Me.ckbSituacao.Text = "Situação"
        '
        'cboxSituacao
        '
        Me.cboxSituacao.Location = New System.Drawing.Point(170, 246)
        Me.cboxSituacao.Name = "cboxSituacao"
        Me.cboxSituacao.Size = New System.Drawing.Size(210, 20)
        Me.cboxSituacao.TabIndex = 26
        Me.cboxSituacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'ckbRegiao
        '
        Me.ckbRegiao.Location = New System.Drawing.Point(12, 272)
        Me.ckbRegiao.Name = "ckbRegiao"
        Me.ckbRegiao.Size = New System.Drawing.Size(150, 20)
        Me.ckbRegiao.TabIndex = 27
        Me.ckbRegiao.Text = "Região"
        '
        'cboxRegiao
        '
        Me.cboxRegiao.Location = New System.Drawing.Point(170, 272)
        Me.cboxRegiao.Name = "cboxRegiao"
        Me.cboxRegiao.Size = New System.Drawing.Size(210, 20)
        Me.cboxRegiao.TabIndex = 28
        Me.cboxRegiao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'ckbCidade
        '
        Me.ckbCidade.Location = New System.Drawing.Point(12, 298)
        Me.ckbCidade.Name = "ckbCidade"
        Me.ckbCidade.Size = New System.Drawing.Size(150, 20)
        Me.ckbCidade.TabIndex = 29
        Me.ckbCidade.Text = "Cidade"
        '
        'cboxCidade
        '
        Me.cboxCidade.Location = New System.Drawing.Point(170, 298)
        Me.cboxCidade.Name = "cboxCidade"
        Me.cboxCidade.Size = New System.Drawing.Size(210, 20)
        Me.cboxCidade.TabIndex = 30
        Me.cboxCidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'ckbEstado
        '
        Me.ckbEstado.Location = New System.Drawing.Point(12, 324)
        Me.ckbEstado.Name = "ckbEstado"
        Me.ckbEstado.Size = New System.Drawing.Size(150, 20)
        Me.ckbEstado.TabIndex = 31
        Me.ckbEstado.Text = "Estado"
        '
        'cboxEstado
        '
        Me.cboxEstado.Location = New System.Drawing.Point(170, 324)
        Me.cboxEstado.Name = "cboxEstado"
        Me.cboxEstado.Size = New System.Drawing.Size(210, 20)
        Me.cboxEstado.TabIndex = 32
        Me.cboxEstado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 353)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 20)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Observações contendo:"
        '
        'TxtObsContendo
        '
        Me.TxtObsContendo.Location = New System.Drawing.Point(170, 350)
        Me.TxtObsContendo.Name = "TxtObsContendo"
        Me.TxtObsContendo.Size = New System.Drawing.Size(210, 20)
        Me.TxtObsContendo.TabIndex = 34
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 379)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 20)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "Nome contendo:"
        '
        'txtNomeContendo
        '
        Me.txtNomeContendo.Location = New System.Drawing.Point(170, 376)
        Me.txtNomeContendo.Name = "txtNomeContendo"
        Me.txtNomeContendo.Size = New System.Drawing.Size(210, 20)
        Me.txtNomeContendo.TabIndex = 36
        '
        'btRelatorio
        '
        Me.btRelatorio.Location = New System.Drawing.Point(170, 410)
        Me.btRelatorio.Name = "btRelatorio"
        Me.btRelatorio.Size = New System.Drawing.Size(100, 28)
        Me.btRelatorio.TabIndex = 37
        Me.btRelatorio.Text = "Relatório"
        '
        'btEtiquetas
        '
        Me.btEtiquetas.Location = New System.Drawing.Point(280, 410)
        Me.btEtiquetas.Name = "btEtiquetas"
        Me.btEtiquetas.Size = New System.Drawing.Size(100, 28)
        Me.btEtiquetas.TabIndex = 38
        Me.btEtiquetas.Text = "Etiquetas"
        Me.GroupBox1.Controls.Add(Me.rdoCodigo)
        Me.GroupBox1.Controls.Add(Me.rdoDescricao)
        Me.GroupBox1.Controls.Add(Me.rdoCidade)
        Me.GroupBox1.Controls.Add(Me.rdoEstado)
        '
        'relatorioClientes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(454, 452)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ckbComEmail)
        Me.Controls.Add(Me.ckbSemEmail)
        Me.Controls.Add(Me.CheckFisica)
        Me.Controls.Add(Me.CheckJuridica)
        Me.Controls.Add(Me.ckbCodigo)
        Me.Controls.Add(Me.txtCod1)
        Me.Controls.Add(Me.txtCod2)
        Me.Controls.Add(Me.ckbCEP)
        Me.Controls.Add(Me.txtCEP1)
        Me.Controls.Add(Me.txtCEP2)
        Me.Controls.Add(Me.ckbCompraram)
        Me.Controls.Add(Me.txtCompraram1)
        Me.Controls.Add(Me.txtCompraram2)
        Me.Controls.Add(Me.ckbNaoCompraram)
        Me.Controls.Add(Me.txtNaoCompraram1)
        Me.Controls.Add(Me.txtNaoCompraram2)
        Me.Controls.Add(Me.ckbClassificacao)
        Me.Controls.Add(Me.cboxClassificacao)
        Me.Controls.Add(Me.ckbSeguimento)
        Me.Controls.Add(Me.cboxSeguimento)
        Me.Controls.Add(Me.ckbSituacao)
        Me.Controls.Add(Me.cboxSituacao)
        Me.Controls.Add(Me.ckbRegiao)
        Me.Controls.Add(Me.cboxRegiao)
        Me.Controls.Add(Me.ckbCidade)
        Me.Controls.Add(Me.cboxCidade)
        Me.Controls.Add(Me.ckbEstado)
        Me.Controls.Add(Me.cboxEstado)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtObsContendo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtNomeContendo)
        Me.Controls.Add(Me.btRelatorio)
        Me.Controls.Add(Me.btEtiquetas)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "relatorioClientes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Relatório de Clientes"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDescricao As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCidade As System.Windows.Forms.RadioButton
    Friend WithEvents rdoEstado As System.Windows.Forms.RadioButton
    Friend WithEvents ckbComEmail As System.Windows.Forms.CheckBox
    Friend WithEvents ckbSemEmail As System.Windows.Forms.CheckBox
    Friend WithEvents CheckFisica As System.Windows.Forms.CheckBox
    Friend WithEvents CheckJuridica As System.Windows.Forms.CheckBox
    Friend WithEvents ckbCodigo As System.Windows.Forms.CheckBox
    Friend WithEvents txtCod1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCod2 As System.Windows.Forms.TextBox
    Friend WithEvents ckbCEP As System.Windows.Forms.CheckBox
    Friend WithEvents txtCEP1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCEP2 As System.Windows.Forms.TextBox
    Friend WithEvents ckbCompraram As System.Windows.Forms.CheckBox
    Friend WithEvents txtCompraram1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCompraram2 As System.Windows.Forms.TextBox
    Friend WithEvents ckbNaoCompraram As System.Windows.Forms.CheckBox
    Friend WithEvents txtNaoCompraram1 As System.Windows.Forms.TextBox
    Friend WithEvents txtNaoCompraram2 As System.Windows.Forms.TextBox
    Friend WithEvents ckbClassificacao As System.Windows.Forms.CheckBox
    Friend WithEvents cboxClassificacao As System.Windows.Forms.ComboBox
    Friend WithEvents ckbSeguimento As System.Windows.Forms.CheckBox
    Friend WithEvents cboxSeguimento As System.Windows.Forms.ComboBox
    Friend WithEvents ckbSituacao As System.Windows.Forms.CheckBox
    Friend WithEvents cboxSituacao As System.Windows.Forms.ComboBox
    Friend WithEvents ckbRegiao As System.Windows.Forms.CheckBox
    Friend WithEvents cboxRegiao As System.Windows.Forms.ComboBox
    Friend WithEvents ckbCidade As System.Windows.Forms.CheckBox
    Friend WithEvents cboxCidade As System.Windows.Forms.ComboBox
    Friend WithEvents ckbEstado As System.Windows.Forms.CheckBox
    Friend WithEvents cboxEstado As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtObsContendo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNomeContendo As System.Windows.Forms.TextBox
    Friend WithEvents btRelatorio As System.Windows.Forms.Button
    Friend WithEvents btEtiquetas As System.Windows.Forms.Button
End Class
