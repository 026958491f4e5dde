<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Agendamento
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TxtReferência = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCódigoFor = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNomeFor = New System.Windows.Forms.TextBox()
        Me.txtDataVcto = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtValorMensal = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtParcelas = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbTipoDoc = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCCusto = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboConta = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtObs = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btExplorarClientes = New System.Windows.Forms.Button()
        Me.BtGravar = New System.Windows.Forms.Button()
        Me.BtSair = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Referência"
        '
        'TxtReferência
        '
        Me.TxtReferência.Location = New System.Drawing.Point(12, 25)
        Me.TxtReferência.Name = "TxtReferência"
        Me.TxtReferência.Size = New System.Drawing.Size(100, 20)
        Me.TxtReferência.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(130, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Cliente"
        '
        'txtCódigoFor
        '
        Me.txtCódigoFor.Location = New System.Drawing.Point(130, 25)
        Me.txtCódigoFor.Name = "txtCódigoFor"
        Me.txtCódigoFor.Size = New System.Drawing.Size(60, 20)
        Me.txtCódigoFor.TabIndex = 1
        '
        'txtNomeFor
        '
        Me.txtNomeFor.Location = New System.Drawing.Point(220, 25)
        Me.txtNomeFor.Name = "txtNomeFor"
        Me.txtNomeFor.Size = New System.Drawing.Size(300, 20)
        Me.txtNomeFor.TabIndex = 2
        Me.txtNomeFor.ReadOnly = True
        Me.txtNomeFor.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Vencimento"
        '
        'txtDataVcto
        '
        Me.txtDataVcto.Location = New System.Drawing.Point(12, 70)
        Me.txtDataVcto.Name = "txtDataVcto"
        Me.txtDataVcto.Size = New System.Drawing.Size(100, 20)
        Me.txtDataVcto.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(130, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Valor Mensal"
        '
        'TxtValorMensal
        '
        Me.TxtValorMensal.Location = New System.Drawing.Point(130, 70)
        Me.TxtValorMensal.Name = "TxtValorMensal"
        Me.TxtValorMensal.Size = New System.Drawing.Size(100, 20)
        Me.TxtValorMensal.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(250, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Parcelas"
        '
        'TxtParcelas
        '
        Me.TxtParcelas.Location = New System.Drawing.Point(250, 70)
        Me.TxtParcelas.Name = "TxtParcelas"
        Me.TxtParcelas.Size = New System.Drawing.Size(60, 20)
        Me.TxtParcelas.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(330, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Documento"
        '
        'cbTipoDoc
        '
        Me.cbTipoDoc.Location = New System.Drawing.Point(330, 70)
        Me.cbTipoDoc.Name = "cbTipoDoc"
        Me.cbTipoDoc.Size = New System.Drawing.Size(190, 20)
        Me.cbTipoDoc.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 99)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Centro de Custo"
        '
        'txtCCusto
        '
        Me.txtCCusto.Location = New System.Drawing.Point(12, 115)
        Me.txtCCusto.Name = "txtCCusto"
        Me.txtCCusto.Size = New System.Drawing.Size(250, 20)
        Me.txtCCusto.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(270, 99)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Conta Contábil"
        '
        'ComboConta
        '
        Me.ComboConta.Location = New System.Drawing.Point(270, 115)
        Me.ComboConta.Name = "ComboConta"
        Me.ComboConta.Size = New System.Drawing.Size(250, 20)
        Me.ComboConta.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 144)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Observação"
        '
        'txtObs
        '
        Me.txtObs.Location = New System.Drawing.Point(12, 160)
        Me.txtObs.Name = "txtObs"
        Me.txtObs.Size = New System.Drawing.Size(508, 20)
        Me.txtObs.TabIndex = 9
        '
        'btExplorarClientes
        '
        Me.btExplorarClientes.Location = New System.Drawing.Point(192, 24)
        Me.btExplorarClientes.Name = "btExplorarClientes"
        Me.btExplorarClientes.Size = New System.Drawing.Size(26, 23)
        Me.btExplorarClientes.TabIndex = 20
        Me.btExplorarClientes.Text = "..."
        Me.btExplorarClientes.UseVisualStyleBackColor = True
        '
        'BtGravar
        '
        Me.BtGravar.Location = New System.Drawing.Point(364, 195)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(75, 23)
        Me.BtGravar.TabIndex = 21
        Me.BtGravar.Text = "Gravar"
        Me.BtGravar.UseVisualStyleBackColor = True
        '
        'BtSair
        '
        Me.BtSair.Location = New System.Drawing.Point(445, 195)
        Me.BtSair.Name = "BtSair"
        Me.BtSair.Size = New System.Drawing.Size(75, 23)
        Me.BtSair.TabIndex = 22
        Me.BtSair.Text = "Sair"
        Me.BtSair.UseVisualStyleBackColor = True
        '
        'Agendamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 230)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtReferência)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCódigoFor)
        Me.Controls.Add(Me.txtNomeFor)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDataVcto)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtValorMensal)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtParcelas)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cbTipoDoc)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtCCusto)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ComboConta)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtObs)
        Me.Controls.Add(Me.btExplorarClientes)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.BtSair)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "Agendamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Agendamento de Recebimento"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TxtReferência As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtCódigoFor As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtNomeFor As TextBox
    Friend WithEvents txtDataVcto As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TxtValorMensal As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TxtParcelas As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cbTipoDoc As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtCCusto As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents ComboConta As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtObs As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents btExplorarClientes As Button
    Friend WithEvents BtGravar As Button
    Friend WithEvents BtSair As Button
End Class
