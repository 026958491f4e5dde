<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTransferirEstoque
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTransferirEstoque))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ComboFilial = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtcodpro = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtquantidade = New System.Windows.Forms.TextBox()
        Me.txtdescrição = New System.Windows.Forms.TextBox()
        Me.btnOffLine = New System.Windows.Forms.Button()
        Me.btnOnLine = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.Confirma
        Me.Button1.Location = New System.Drawing.Point(12, 161)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 58)
        Me.Button1.TabIndex = 0
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ComboFilial
        '
        Me.ComboFilial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFilial.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboFilial.FormattingEnabled = True
        Me.ComboFilial.Location = New System.Drawing.Point(12, 25)
        Me.ComboFilial.Name = "ComboFilial"
        Me.ComboFilial.Size = New System.Drawing.Size(377, 21)
        Me.ComboFilial.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Transferir para:"
        '
        'txtcodpro
        '
        Me.txtcodpro.Location = New System.Drawing.Point(12, 73)
        Me.txtcodpro.Name = "txtcodpro"
        Me.txtcodpro.Size = New System.Drawing.Size(78, 20)
        Me.txtcodpro.TabIndex = 3
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(93, 161)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 58)
        Me.Button2.TabIndex = 4
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.Sair__1_
        Me.Button3.Location = New System.Drawing.Point(430, 161)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 58)
        Me.Button3.TabIndex = 5
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Produto:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Quantidade:"
        '
        'txtquantidade
        '
        Me.txtquantidade.Location = New System.Drawing.Point(12, 112)
        Me.txtquantidade.Name = "txtquantidade"
        Me.txtquantidade.Size = New System.Drawing.Size(78, 20)
        Me.txtquantidade.TabIndex = 7
        '
        'txtdescrição
        '
        Me.txtdescrição.Location = New System.Drawing.Point(96, 73)
        Me.txtdescrição.Name = "txtdescrição"
        Me.txtdescrição.Size = New System.Drawing.Size(409, 20)
        Me.txtdescrição.TabIndex = 9
        '
        'btnOffLine
        '
        Me.btnOffLine.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOffLine.Image = CType(resources.GetObject("btnOffLine.Image"), System.Drawing.Image)
        Me.btnOffLine.Location = New System.Drawing.Point(422, 9)
        Me.btnOffLine.Name = "btnOffLine"
        Me.btnOffLine.Size = New System.Drawing.Size(83, 58)
        Me.btnOffLine.TabIndex = 10
        Me.btnOffLine.Text = "Loja OFF LIne"
        Me.btnOffLine.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOffLine.UseVisualStyleBackColor = True
        Me.btnOffLine.Visible = False
        '
        'btnOnLine
        '
        Me.btnOnLine.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOnLine.Image = CType(resources.GetObject("btnOnLine.Image"), System.Drawing.Image)
        Me.btnOnLine.Location = New System.Drawing.Point(422, 9)
        Me.btnOnLine.Name = "btnOnLine"
        Me.btnOnLine.Size = New System.Drawing.Size(81, 58)
        Me.btnOnLine.TabIndex = 11
        Me.btnOnLine.Text = "Loja On LIne"
        Me.btnOnLine.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOnLine.UseVisualStyleBackColor = True
        Me.btnOnLine.Visible = False
        '
        'FrmTransferirEstoque
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(526, 231)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOnLine)
        Me.Controls.Add(Me.btnOffLine)
        Me.Controls.Add(Me.txtdescrição)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtquantidade)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtcodpro)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboFilial)
        Me.Controls.Add(Me.Button1)
        Me.Name = "FrmTransferirEstoque"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Transferência de estoque"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboFilial As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtcodpro As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtquantidade As System.Windows.Forms.TextBox
    Friend WithEvents txtdescrição As System.Windows.Forms.TextBox
    Friend WithEvents btnOffLine As System.Windows.Forms.Button
    Friend WithEvents btnOnLine As System.Windows.Forms.Button
End Class
