<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DesdobrarItem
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DesdobrarItem))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BtRatear = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.CodPro = New System.Windows.Forms.TextBox()
        Me.descrição = New System.Windows.Forms.TextBox()
        Me.Qtde = New System.Windows.Forms.TextBox()
        Me.CodPro2 = New System.Windows.Forms.TextBox()
        Me.Descrição2 = New System.Windows.Forms.TextBox()
        Me.Qtde2 = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.Confirma__1_
        Me.Button1.Location = New System.Drawing.Point(12, 419)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 48)
        Me.Button1.TabIndex = 5
        Me.Button1.UseVisualStyleBackColor = True
        '
        'BtRatear
        '
        Me.BtRatear.Image = CType(resources.GetObject("BtRatear.Image"), System.Drawing.Image)
        Me.BtRatear.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtRatear.Location = New System.Drawing.Point(93, 419)
        Me.BtRatear.Name = "BtRatear"
        Me.BtRatear.Size = New System.Drawing.Size(75, 48)
        Me.BtRatear.TabIndex = 6
        Me.BtRatear.Text = "Rateio"
        Me.BtRatear.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtRatear.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(569, 419)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 48)
        Me.Button4.TabIndex = 8
        Me.Button4.UseVisualStyleBackColor = True
        '
        'CodPro
        '
        Me.CodPro.Location = New System.Drawing.Point(12, 12)
        Me.CodPro.Name = "CodPro"
        Me.CodPro.Size = New System.Drawing.Size(100, 20)
        Me.CodPro.TabIndex = 9
        '
        'descrição
        '
        Me.descrição.Location = New System.Drawing.Point(118, 12)
        Me.descrição.Name = "descrição"
        Me.descrição.Size = New System.Drawing.Size(414, 20)
        Me.descrição.TabIndex = 10
        '
        'Qtde
        '
        Me.Qtde.Location = New System.Drawing.Point(538, 12)
        Me.Qtde.Name = "Qtde"
        Me.Qtde.Size = New System.Drawing.Size(78, 20)
        Me.Qtde.TabIndex = 11
        Me.Qtde.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CodPro2
        '
        Me.CodPro2.Location = New System.Drawing.Point(12, 51)
        Me.CodPro2.Name = "CodPro2"
        Me.CodPro2.Size = New System.Drawing.Size(100, 20)
        Me.CodPro2.TabIndex = 0
        '
        'Descrição2
        '
        Me.Descrição2.Location = New System.Drawing.Point(118, 51)
        Me.Descrição2.Name = "Descrição2"
        Me.Descrição2.Size = New System.Drawing.Size(414, 20)
        Me.Descrição2.TabIndex = 1
        '
        'Qtde2
        '
        Me.Qtde2.Location = New System.Drawing.Point(538, 51)
        Me.Qtde2.Name = "Qtde2"
        Me.Qtde2.Size = New System.Drawing.Size(78, 20)
        Me.Qtde2.TabIndex = 2
        Me.Qtde2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 77)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(632, 336)
        Me.DataGridView1.TabIndex = 4
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.Confirma__1_
        Me.Button5.Location = New System.Drawing.Point(622, 51)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(22, 23)
        Me.Button5.TabIndex = 3
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button3.Location = New System.Drawing.Point(174, 419)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 48)
        Me.Button3.TabIndex = 7
        Me.Button3.Text = "Limpar"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(331, 416)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "DEL=Excluir Item"
        '
        'DesdobrarItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(656, 479)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Qtde2)
        Me.Controls.Add(Me.Descrição2)
        Me.Controls.Add(Me.CodPro2)
        Me.Controls.Add(Me.Qtde)
        Me.Controls.Add(Me.descrição)
        Me.Controls.Add(Me.CodPro)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.BtRatear)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DesdobrarItem"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DesdobrarItem"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents BtRatear As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents CodPro As System.Windows.Forms.TextBox
    Friend WithEvents descrição As System.Windows.Forms.TextBox
    Friend WithEvents Qtde As System.Windows.Forms.TextBox
    Friend WithEvents CodPro2 As System.Windows.Forms.TextBox
    Friend WithEvents Descrição2 As System.Windows.Forms.TextBox
    Friend WithEvents Qtde2 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
