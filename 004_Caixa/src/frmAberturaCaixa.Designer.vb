<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAberturaCaixa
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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAberturaCaixa))
        Me.TextData = New System.Windows.Forms.TextBox()
        Me.TextSaldo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdConfirmaAberturaCaixa = New System.Windows.Forms.Button()
        Me.cmdCancelarAberturaCaixa = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextData
        '
        Me.TextData.Enabled = False
        Me.TextData.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextData.Location = New System.Drawing.Point(121, 14)
        Me.TextData.Name = "TextData"
        Me.TextData.Size = New System.Drawing.Size(141, 30)
        Me.TextData.TabIndex = 0
        Me.TextData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextSaldo
        '
        Me.TextSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextSaldo.Location = New System.Drawing.Point(121, 56)
        Me.TextSaldo.Name = "TextSaldo"
        Me.TextSaldo.Size = New System.Drawing.Size(141, 30)
        Me.TextSaldo.TabIndex = 0
        Me.TextSaldo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label1.Location = New System.Drawing.Point(29, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Data:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label2.Location = New System.Drawing.Point(29, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 24)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Saldo R$:"
        '
        'cmdConfirmaAberturaCaixa
        '
        Me.cmdConfirmaAberturaCaixa.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdConfirmaAberturaCaixa.Image = My.Resources.Resources.Accept_icdon
        Me.cmdConfirmaAberturaCaixa.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdConfirmaAberturaCaixa.Location = New System.Drawing.Point(33, 107)
        Me.cmdConfirmaAberturaCaixa.Name = "cmdConfirmaAberturaCaixa"
        Me.cmdConfirmaAberturaCaixa.Size = New System.Drawing.Size(87, 51)
        Me.cmdConfirmaAberturaCaixa.TabIndex = 2
        Me.cmdConfirmaAberturaCaixa.Text = "Confirma"
        Me.cmdConfirmaAberturaCaixa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdConfirmaAberturaCaixa.UseVisualStyleBackColor = True
        '
        'cmdCancelarAberturaCaixa
        '
        Me.cmdCancelarAberturaCaixa.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelarAberturaCaixa.Image = My.Resources.Resources.Excluir__2_
        Me.cmdCancelarAberturaCaixa.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCancelarAberturaCaixa.Location = New System.Drawing.Point(175, 107)
        Me.cmdCancelarAberturaCaixa.Name = "cmdCancelarAberturaCaixa"
        Me.cmdCancelarAberturaCaixa.Size = New System.Drawing.Size(87, 51)
        Me.cmdCancelarAberturaCaixa.TabIndex = 2
        Me.cmdCancelarAberturaCaixa.Text = "Cancelar"
        Me.cmdCancelarAberturaCaixa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancelarAberturaCaixa.UseVisualStyleBackColor = True
        '
        'frmAberturaCaixa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(291, 172)
        Me.Controls.Add(Me.cmdCancelarAberturaCaixa)
        Me.Controls.Add(Me.cmdConfirmaAberturaCaixa)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextSaldo)
        Me.Controls.Add(Me.TextData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(307, 211)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(307, 211)
        Me.Name = "frmAberturaCaixa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Abertura do Caixa"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextData As System.Windows.Forms.TextBox
    Friend WithEvents TextSaldo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdConfirmaAberturaCaixa As System.Windows.Forms.Button
    Friend WithEvents cmdCancelarAberturaCaixa As System.Windows.Forms.Button
End Class
