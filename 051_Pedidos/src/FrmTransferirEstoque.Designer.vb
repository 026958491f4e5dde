<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTransferirEstoque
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTransferirEstoque))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ComboFilial = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btnOnLine = New System.Windows.Forms.Button()
        Me.btnOffLine = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.Confirma__1_
        Me.Button1.Location = New System.Drawing.Point(15, 75)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 58)
        Me.Button1.TabIndex = 0
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ComboFilial
        '
        Me.ComboFilial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFilial.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboFilial.FormattingEnabled = True
        Me.ComboFilial.Location = New System.Drawing.Point(12, 25)
        Me.ComboFilial.Name = "ComboFilial"
        Me.ComboFilial.Size = New System.Drawing.Size(377, 28)
        Me.ComboFilial.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Transferir para:"
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.Sair__1_
        Me.Button3.Location = New System.Drawing.Point(428, 75)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(86, 58)
        Me.Button3.TabIndex = 5
        Me.Button3.UseVisualStyleBackColor = True
        '
        'btnOnLine
        '
        Me.btnOnLine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOnLine.Image = CType(resources.GetObject("btnOnLine.Image"), System.Drawing.Image)
        Me.btnOnLine.Location = New System.Drawing.Point(428, 9)
        Me.btnOnLine.Name = "btnOnLine"
        Me.btnOnLine.Size = New System.Drawing.Size(86, 58)
        Me.btnOnLine.TabIndex = 11
        Me.btnOnLine.Text = "Loja On LIne"
        Me.btnOnLine.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOnLine.UseVisualStyleBackColor = True
        Me.btnOnLine.Visible = False
        '
        'btnOffLine
        '
        Me.btnOffLine.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOffLine.Image = CType(resources.GetObject("btnOffLine.Image"), System.Drawing.Image)
        Me.btnOffLine.Location = New System.Drawing.Point(428, 9)
        Me.btnOffLine.Name = "btnOffLine"
        Me.btnOffLine.Size = New System.Drawing.Size(75, 58)
        Me.btnOffLine.TabIndex = 10
        Me.btnOffLine.Text = "Loja OFF LIne"
        Me.btnOffLine.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOffLine.UseVisualStyleBackColor = True
        Me.btnOffLine.Visible = False
        '
        'FrmTransferirEstoque
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(526, 144)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOnLine)
        Me.Controls.Add(Me.btnOffLine)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboFilial)
        Me.Controls.Add(Me.Button1)
        Me.Name = "FrmTransferirEstoque"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Transferência de estoque"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As Button
    Friend WithEvents ComboFilial As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents btnOffLine As Button
    Friend WithEvents btnOnLine As Button
End Class
