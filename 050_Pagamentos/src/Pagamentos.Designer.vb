<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Pagamentos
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
        Me.txtFornecedor = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNumDoc = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbTipoDoc = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DateEmissão = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DateVencimento = New System.Windows.Forms.DateTimePicker()
        Me.CheckPagamento = New System.Windows.Forms.CheckBox()
        Me.DatePagamento = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboFormaDepagamento = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtContabil = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtOBS = New System.Windows.Forms.TextBox()
        Me.Salvar = New System.Windows.Forms.Button()
        Me.Tributos = New System.Windows.Forms.Button()
        Me.Ficha = New System.Windows.Forms.Button()
        Me.Imprimir = New System.Windows.Forms.Button()
        Me.Sair = New System.Windows.Forms.Button()
        Me.Configuração = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Fornecedor"
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(100, 12)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(70, 20)
        Me.txtCodigo.TabIndex = 0
        '
        'txtFornecedor
        '
        Me.txtFornecedor.Enabled = False
        Me.txtFornecedor.Location = New System.Drawing.Point(176, 12)
        Me.txtFornecedor.Name = "txtFornecedor"
        Me.txtFornecedor.Size = New System.Drawing.Size(380, 20)
        Me.txtFornecedor.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Documento"
        '
        'txtNumDoc
        '
        Me.txtNumDoc.Location = New System.Drawing.Point(100, 42)
        Me.txtNumDoc.Name = "txtNumDoc"
        Me.txtNumDoc.Size = New System.Drawing.Size(150, 20)
        Me.txtNumDoc.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(262, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Tipo Doc."
        '
        'cbTipoDoc
        '
        Me.cbTipoDoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoDoc.Location = New System.Drawing.Point(336, 42)
        Me.cbTipoDoc.Name = "cbTipoDoc"
        Me.cbTipoDoc.Size = New System.Drawing.Size(220, 21)
        Me.cbTipoDoc.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Emissão"
        '
        'DateEmissão
        '
        Me.DateEmissão.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateEmissão.Location = New System.Drawing.Point(100, 72)
        Me.DateEmissão.Name = "DateEmissão"
        Me.DateEmissão.Size = New System.Drawing.Size(110, 20)
        Me.DateEmissão.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(262, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Vencimento"
        '
        'DateVencimento
        '
        Me.DateVencimento.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateVencimento.Location = New System.Drawing.Point(336, 72)
        Me.DateVencimento.Name = "DateVencimento"
        Me.DateVencimento.Size = New System.Drawing.Size(110, 20)
        Me.DateVencimento.TabIndex = 4
        '
        'CheckPagamento
        '
        Me.CheckPagamento.AutoSize = True
        Me.CheckPagamento.Location = New System.Drawing.Point(12, 104)
        Me.CheckPagamento.Name = "CheckPagamento"
        Me.CheckPagamento.TabIndex = 5
        Me.CheckPagamento.Text = "Pago em"
        '
        'DatePagamento
        '
        Me.DatePagamento.Enabled = False
        Me.DatePagamento.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DatePagamento.Location = New System.Drawing.Point(100, 102)
        Me.DatePagamento.Name = "DatePagamento"
        Me.DatePagamento.Size = New System.Drawing.Size(110, 20)
        Me.DatePagamento.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(262, 105)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Valor"
        '
        'txtValor
        '
        Me.txtValor.Location = New System.Drawing.Point(336, 102)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(110, 20)
        Me.txtValor.TabIndex = 7
        Me.txtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 135)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Forma Pagto."
        '
        'ComboFormaDepagamento
        '
        Me.ComboFormaDepagamento.Items.AddRange(New Object() {"BOLETO", "CHEQUE", "DINHEIRO", "DOC/TED", "DARF", "DARF SIMPLES", "DPVAT", "FGTS", "GARE", "GNRE", "GPS", "IPVA"})
        Me.ComboFormaDepagamento.Location = New System.Drawing.Point(100, 132)
        Me.ComboFormaDepagamento.Name = "ComboFormaDepagamento"
        Me.ComboFormaDepagamento.Size = New System.Drawing.Size(150, 21)
        Me.ComboFormaDepagamento.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(262, 135)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Contábil"
        '
        'txtContabil
        '
        Me.txtContabil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtContabil.Location = New System.Drawing.Point(336, 132)
        Me.txtContabil.Name = "txtContabil"
        Me.txtContabil.Size = New System.Drawing.Size(220, 21)
        Me.txtContabil.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 165)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Obs."
        '
        'txtOBS
        '
        Me.txtOBS.Location = New System.Drawing.Point(100, 162)
        Me.txtOBS.Name = "txtOBS"
        Me.txtOBS.Size = New System.Drawing.Size(456, 20)
        Me.txtOBS.TabIndex = 10
        '
        'Salvar
        '
        Me.Salvar.Location = New System.Drawing.Point(12, 200)
        Me.Salvar.Name = "Salvar"
        Me.Salvar.Size = New System.Drawing.Size(85, 28)
        Me.Salvar.TabIndex = 11
        Me.Salvar.Text = "Salvar"
        '
        'Tributos
        '
        Me.Tributos.Location = New System.Drawing.Point(103, 200)
        Me.Tributos.Name = "Tributos"
        Me.Tributos.Size = New System.Drawing.Size(85, 28)
        Me.Tributos.TabIndex = 12
        Me.Tributos.Text = "Tributos"
        '
        'Ficha
        '
        Me.Ficha.Location = New System.Drawing.Point(194, 200)
        Me.Ficha.Name = "Ficha"
        Me.Ficha.Size = New System.Drawing.Size(85, 28)
        Me.Ficha.TabIndex = 13
        Me.Ficha.Text = "Ficha"
        '
        'Imprimir
        '
        Me.Imprimir.Location = New System.Drawing.Point(285, 200)
        Me.Imprimir.Name = "Imprimir"
        Me.Imprimir.Size = New System.Drawing.Size(85, 28)
        Me.Imprimir.TabIndex = 14
        Me.Imprimir.Text = "Imprimir"
        '
        'Sair
        '
        Me.Sair.Location = New System.Drawing.Point(376, 200)
        Me.Sair.Name = "Sair"
        Me.Sair.Size = New System.Drawing.Size(85, 28)
        Me.Sair.TabIndex = 15
        Me.Sair.Text = "Sair"
        '
        'Configuração
        '
        Me.Configuração.Location = New System.Drawing.Point(467, 200)
        Me.Configuração.Name = "Configuração"
        Me.Configuração.Size = New System.Drawing.Size(91, 28)
        Me.Configuração.TabIndex = 16
        Me.Configuração.Text = "Configuração"
        '
        'Pagamentos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(570, 240)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.txtFornecedor)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtNumDoc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbTipoDoc)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DateEmissão)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DateVencimento)
        Me.Controls.Add(Me.CheckPagamento)
        Me.Controls.Add(Me.DatePagamento)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtValor)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ComboFormaDepagamento)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtContabil)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtOBS)
        Me.Controls.Add(Me.Salvar)
        Me.Controls.Add(Me.Tributos)
        Me.Controls.Add(Me.Ficha)
        Me.Controls.Add(Me.Imprimir)
        Me.Controls.Add(Me.Sair)
        Me.Controls.Add(Me.Configuração)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Pagamentos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pagamentos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents txtFornecedor As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNumDoc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbTipoDoc As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DateEmissão As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DateVencimento As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckPagamento As System.Windows.Forms.CheckBox
    Friend WithEvents DatePagamento As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboFormaDepagamento As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtContabil As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtOBS As System.Windows.Forms.TextBox
    Friend WithEvents Salvar As System.Windows.Forms.Button
    Friend WithEvents Tributos As System.Windows.Forms.Button
    Friend WithEvents Ficha As System.Windows.Forms.Button
    Friend WithEvents Imprimir As System.Windows.Forms.Button
    Friend WithEvents Sair As System.Windows.Forms.Button
    Friend WithEvents Configuração As System.Windows.Forms.Button
End Class
