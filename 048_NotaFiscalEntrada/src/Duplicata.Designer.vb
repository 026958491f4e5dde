<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Duplicata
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Txtdocumento = New System.Windows.Forms.TextBox()
        Me.TxtData = New System.Windows.Forms.DateTimePicker()
        Me.TxtValor = New System.Windows.Forms.TextBox()
        Me.TxtDuplicata = New System.Windows.Forms.TextBox()
        Me.Gravar = New System.Windows.Forms.Button()
        Me.Sair = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 16)
        Me.Label1.Text = "Duplicata:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 16)
        Me.Label2.Text = "Vencimento:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 16)
        Me.Label3.Text = "Valor:"
        '
        'Txtdocumento
        '
        Me.Txtdocumento.Location = New System.Drawing.Point(108, 12)
        Me.Txtdocumento.Name = "Txtdocumento"
        Me.Txtdocumento.Size = New System.Drawing.Size(140, 20)
        Me.Txtdocumento.TabIndex = 0
        '
        'TxtData
        '
        Me.TxtData.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.TxtData.Location = New System.Drawing.Point(108, 42)
        Me.TxtData.Name = "TxtData"
        Me.TxtData.Size = New System.Drawing.Size(140, 20)
        Me.TxtData.TabIndex = 1
        '
        'TxtValor
        '
        Me.TxtValor.Location = New System.Drawing.Point(108, 72)
        Me.TxtValor.Name = "TxtValor"
        Me.TxtValor.Size = New System.Drawing.Size(140, 20)
        Me.TxtValor.TabIndex = 2
        Me.TxtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtDuplicata
        '
        Me.TxtDuplicata.Location = New System.Drawing.Point(254, 12)
        Me.TxtDuplicata.Name = "TxtDuplicata"
        Me.TxtDuplicata.Size = New System.Drawing.Size(20, 20)
        Me.TxtDuplicata.Visible = False
        '
        'Gravar
        '
        Me.Gravar.Location = New System.Drawing.Point(108, 105)
        Me.Gravar.Name = "Gravar"
        Me.Gravar.Size = New System.Drawing.Size(68, 25)
        Me.Gravar.TabIndex = 3
        Me.Gravar.Text = "Gravar"
        '
        'Sair
        '
        Me.Sair.Location = New System.Drawing.Point(180, 105)
        Me.Sair.Name = "Sair"
        Me.Sair.Size = New System.Drawing.Size(68, 25)
        Me.Sair.TabIndex = 4
        Me.Sair.Text = "Sair"
        '
        'Duplicata
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 142)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Txtdocumento)
        Me.Controls.Add(Me.TxtData)
        Me.Controls.Add(Me.TxtValor)
        Me.Controls.Add(Me.TxtDuplicata)
        Me.Controls.Add(Me.Gravar)
        Me.Controls.Add(Me.Sair)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Duplicata"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Duplicata"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Txtdocumento As System.Windows.Forms.TextBox
    Friend WithEvents TxtData As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtValor As System.Windows.Forms.TextBox
    Friend WithEvents TxtDuplicata As System.Windows.Forms.TextBox
    Friend WithEvents Gravar As System.Windows.Forms.Button
    Friend WithEvents Sair As System.Windows.Forms.Button
End Class
