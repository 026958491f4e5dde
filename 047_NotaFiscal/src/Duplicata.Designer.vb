<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Duplicata
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtDuplicata = New System.Windows.Forms.TextBox()
        Me.Txtdocumento = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtData = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtValor = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.Text = "Duplicata"
        '
        'TxtDuplicata
        '
        Me.TxtDuplicata.Location = New System.Drawing.Point(100, 12)
        Me.TxtDuplicata.Name = "TxtDuplicata"
        Me.TxtDuplicata.Size = New System.Drawing.Size(180, 20)
        Me.TxtDuplicata.ReadOnly = True
        '
        'Txtdocumento
        '
        Me.Txtdocumento.Location = New System.Drawing.Point(100, 12)
        Me.Txtdocumento.Name = "Txtdocumento"
        Me.Txtdocumento.Size = New System.Drawing.Size(0, 20)
        Me.Txtdocumento.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.Text = "Vencimento"
        '
        'TxtData
        '
        Me.TxtData.Location = New System.Drawing.Point(100, 38)
        Me.TxtData.Name = "TxtData"
        Me.TxtData.Size = New System.Drawing.Size(180, 20)
        Me.TxtData.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.Text = "Valor"
        '
        'TxtValor
        '
        Me.TxtValor.Location = New System.Drawing.Point(100, 64)
        Me.TxtValor.Name = "TxtValor"
        Me.TxtValor.Size = New System.Drawing.Size(180, 20)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(100, 100)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 30)
        Me.Button1.Text = "Gravar"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(195, 100)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 30)
        Me.Button2.Text = "Cancelar"
        '
        'Duplicata
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 150)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtDuplicata)
        Me.Controls.Add(Me.Txtdocumento)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtData)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtValor)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Name = "Duplicata"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Duplicata"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtDuplicata As System.Windows.Forms.TextBox
    Friend WithEvents Txtdocumento As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtData As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtValor As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
