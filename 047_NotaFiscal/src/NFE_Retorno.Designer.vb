<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NFE_Retorno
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NFE_Retorno))
    Me.Label1 = New System.Windows.Forms.Label()
    Me.TxtNfeRetorno1 = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.DataRetorno1 = New System.Windows.Forms.DateTimePicker()
    Me.TxtValorRetorno1 = New System.Windows.Forms.TextBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.TxtValorRetorno2 = New System.Windows.Forms.TextBox()
    Me.DataRetorno2 = New System.Windows.Forms.DateTimePicker()
    Me.TxtNfeRetorno2 = New System.Windows.Forms.TextBox()
    Me.TxtValorRetorno3 = New System.Windows.Forms.TextBox()
    Me.DataRetorno3 = New System.Windows.Forms.DateTimePicker()
    Me.TxtNfeRetorno3 = New System.Windows.Forms.TextBox()
    Me.TxtValorRetorno4 = New System.Windows.Forms.TextBox()
    Me.DataRetorno4 = New System.Windows.Forms.DateTimePicker()
    Me.TxtNfeRetorno4 = New System.Windows.Forms.TextBox()
    Me.Button2 = New System.Windows.Forms.Button()
    Me.Button1 = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(0, 0)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(44, 13)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Número"
    '
    'TxtNfeRetorno1
    '
    Me.TxtNfeRetorno1.Location = New System.Drawing.Point(3, 16)
    Me.TxtNfeRetorno1.Name = "TxtNfeRetorno1"
    Me.TxtNfeRetorno1.Size = New System.Drawing.Size(100, 20)
    Me.TxtNfeRetorno1.TabIndex = 1
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(109, 0)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(30, 13)
    Me.Label2.TabIndex = 2
    Me.Label2.Text = "Data"
    '
    'DataRetorno1
    '
    Me.DataRetorno1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.DataRetorno1.Location = New System.Drawing.Point(109, 16)
    Me.DataRetorno1.Name = "DataRetorno1"
    Me.DataRetorno1.Size = New System.Drawing.Size(100, 20)
    Me.DataRetorno1.TabIndex = 3
    '
    'TxtValorRetorno1
    '
    Me.TxtValorRetorno1.Location = New System.Drawing.Point(215, 16)
    Me.TxtValorRetorno1.Name = "TxtValorRetorno1"
    Me.TxtValorRetorno1.Size = New System.Drawing.Size(100, 20)
    Me.TxtValorRetorno1.TabIndex = 5
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(212, 0)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(48, 13)
    Me.Label3.TabIndex = 4
    Me.Label3.Text = "Valor R$"
    '
    'TxtValorRetorno2
    '
    Me.TxtValorRetorno2.Location = New System.Drawing.Point(215, 42)
    Me.TxtValorRetorno2.Name = "TxtValorRetorno2"
    Me.TxtValorRetorno2.Size = New System.Drawing.Size(100, 20)
    Me.TxtValorRetorno2.TabIndex = 8
    '
    'DataRetorno2
    '
    Me.DataRetorno2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.DataRetorno2.Location = New System.Drawing.Point(109, 42)
    Me.DataRetorno2.Name = "DataRetorno2"
    Me.DataRetorno2.Size = New System.Drawing.Size(100, 20)
    Me.DataRetorno2.TabIndex = 7
    '
    'TxtNfeRetorno2
    '
    Me.TxtNfeRetorno2.Location = New System.Drawing.Point(3, 42)
    Me.TxtNfeRetorno2.Name = "TxtNfeRetorno2"
    Me.TxtNfeRetorno2.Size = New System.Drawing.Size(100, 20)
    Me.TxtNfeRetorno2.TabIndex = 6
    '
    'TxtValorRetorno3
    '
    Me.TxtValorRetorno3.Location = New System.Drawing.Point(215, 68)
    Me.TxtValorRetorno3.Name = "TxtValorRetorno3"
    Me.TxtValorRetorno3.Size = New System.Drawing.Size(100, 20)
    Me.TxtValorRetorno3.TabIndex = 11
    '
    'DataRetorno3
    '
    Me.DataRetorno3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.DataRetorno3.Location = New System.Drawing.Point(109, 68)
    Me.DataRetorno3.Name = "DataRetorno3"
    Me.DataRetorno3.Size = New System.Drawing.Size(100, 20)
    Me.DataRetorno3.TabIndex = 10
    '
    'TxtNfeRetorno3
    '
    Me.TxtNfeRetorno3.Location = New System.Drawing.Point(3, 68)
    Me.TxtNfeRetorno3.Name = "TxtNfeRetorno3"
    Me.TxtNfeRetorno3.Size = New System.Drawing.Size(100, 20)
    Me.TxtNfeRetorno3.TabIndex = 9
    '
    'TxtValorRetorno4
    '
    Me.TxtValorRetorno4.Location = New System.Drawing.Point(215, 94)
    Me.TxtValorRetorno4.Name = "TxtValorRetorno4"
    Me.TxtValorRetorno4.Size = New System.Drawing.Size(100, 20)
    Me.TxtValorRetorno4.TabIndex = 14
    '
    'DataRetorno4
    '
    Me.DataRetorno4.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.DataRetorno4.Location = New System.Drawing.Point(109, 94)
    Me.DataRetorno4.Name = "DataRetorno4"
    Me.DataRetorno4.Size = New System.Drawing.Size(100, 20)
    Me.DataRetorno4.TabIndex = 13
    '
    'TxtNfeRetorno4
    '
    Me.TxtNfeRetorno4.Location = New System.Drawing.Point(3, 94)
    Me.TxtNfeRetorno4.Name = "TxtNfeRetorno4"
    Me.TxtNfeRetorno4.Size = New System.Drawing.Size(100, 20)
    Me.TxtNfeRetorno4.TabIndex = 12
    '
    'Button2
    '
    Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
    Me.Button2.Location = New System.Drawing.Point(237, 139)
    Me.Button2.Name = "Button2"
    Me.Button2.Size = New System.Drawing.Size(75, 55)
    Me.Button2.TabIndex = 16
    Me.Button2.Text = " "
    Me.Button2.UseVisualStyleBackColor = True
    '
    'Button1
    '
    Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
    Me.Button1.Location = New System.Drawing.Point(3, 139)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(75, 55)
    Me.Button1.TabIndex = 15
    Me.Button1.Text = " "
    Me.Button1.UseVisualStyleBackColor = True
    '
    'NFE_Retorno
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(324, 202)
    Me.ControlBox = False
    Me.Controls.Add(Me.Button2)
    Me.Controls.Add(Me.Button1)
    Me.Controls.Add(Me.TxtValorRetorno4)
    Me.Controls.Add(Me.DataRetorno4)
    Me.Controls.Add(Me.TxtNfeRetorno4)
    Me.Controls.Add(Me.TxtValorRetorno3)
    Me.Controls.Add(Me.DataRetorno3)
    Me.Controls.Add(Me.TxtNfeRetorno3)
    Me.Controls.Add(Me.TxtValorRetorno2)
    Me.Controls.Add(Me.DataRetorno2)
    Me.Controls.Add(Me.TxtNfeRetorno2)
    Me.Controls.Add(Me.TxtValorRetorno1)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.DataRetorno1)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.TxtNfeRetorno1)
    Me.Controls.Add(Me.Label1)
    Me.Name = "NFE_Retorno"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Notas de Retorno "
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents TxtNfeRetorno1 As System.Windows.Forms.TextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents DataRetorno1 As System.Windows.Forms.DateTimePicker
  Friend WithEvents TxtValorRetorno1 As System.Windows.Forms.TextBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents TxtValorRetorno2 As System.Windows.Forms.TextBox
  Friend WithEvents DataRetorno2 As System.Windows.Forms.DateTimePicker
  Friend WithEvents TxtNfeRetorno2 As System.Windows.Forms.TextBox
  Friend WithEvents TxtValorRetorno3 As System.Windows.Forms.TextBox
  Friend WithEvents DataRetorno3 As System.Windows.Forms.DateTimePicker
  Friend WithEvents TxtNfeRetorno3 As System.Windows.Forms.TextBox
  Friend WithEvents TxtValorRetorno4 As System.Windows.Forms.TextBox
  Friend WithEvents DataRetorno4 As System.Windows.Forms.DateTimePicker
  Friend WithEvents TxtNfeRetorno4 As System.Windows.Forms.TextBox
  Friend WithEvents Button1 As System.Windows.Forms.Button
  Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
