<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCondições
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCondições))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtDescrição = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.TxtPrazo1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtPrazo2 = New System.Windows.Forms.TextBox()
        Me.TxtPrazo3 = New System.Windows.Forms.TextBox()
        Me.TxtPrazo4 = New System.Windows.Forms.TextBox()
        Me.TxtPrazo5 = New System.Windows.Forms.TextBox()
        Me.TxtPrazo6 = New System.Windows.Forms.TextBox()
        Me.TxtPrazo7 = New System.Windows.Forms.TextBox()
        Me.TxtPrazo8 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtPrazo12 = New System.Windows.Forms.TextBox()
        Me.TxtPrazo11 = New System.Windows.Forms.TextBox()
        Me.TxtPrazo10 = New System.Windows.Forms.TextBox()
        Me.TxtPrazo9 = New System.Windows.Forms.TextBox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Descrição"
        '
        'TxtDescrição
        '
        Me.TxtDescrição.Location = New System.Drawing.Point(12, 25)
        Me.TxtDescrição.Name = "TxtDescrição"
        Me.TxtDescrição.Size = New System.Drawing.Size(226, 20)
        Me.TxtDescrição.TabIndex = 0
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(11, 125)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(345, 184)
        Me.DataGridView1.TabIndex = 13
        '
        'TxtPrazo1
        '
        Me.TxtPrazo1.Location = New System.Drawing.Point(12, 72)
        Me.TxtPrazo1.Name = "TxtPrazo1"
        Me.TxtPrazo1.Size = New System.Drawing.Size(36, 20)
        Me.TxtPrazo1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Prazos"
        '
        'TxtPrazo2
        '
        Me.TxtPrazo2.Location = New System.Drawing.Point(50, 72)
        Me.TxtPrazo2.Name = "TxtPrazo2"
        Me.TxtPrazo2.Size = New System.Drawing.Size(36, 20)
        Me.TxtPrazo2.TabIndex = 2
        '
        'TxtPrazo3
        '
        Me.TxtPrazo3.Location = New System.Drawing.Point(88, 72)
        Me.TxtPrazo3.Name = "TxtPrazo3"
        Me.TxtPrazo3.Size = New System.Drawing.Size(36, 20)
        Me.TxtPrazo3.TabIndex = 3
        '
        'TxtPrazo4
        '
        Me.TxtPrazo4.Location = New System.Drawing.Point(126, 72)
        Me.TxtPrazo4.Name = "TxtPrazo4"
        Me.TxtPrazo4.Size = New System.Drawing.Size(36, 20)
        Me.TxtPrazo4.TabIndex = 4
        '
        'TxtPrazo5
        '
        Me.TxtPrazo5.Location = New System.Drawing.Point(164, 72)
        Me.TxtPrazo5.Name = "TxtPrazo5"
        Me.TxtPrazo5.Size = New System.Drawing.Size(36, 20)
        Me.TxtPrazo5.TabIndex = 5
        '
        'TxtPrazo6
        '
        Me.TxtPrazo6.Location = New System.Drawing.Point(202, 72)
        Me.TxtPrazo6.Name = "TxtPrazo6"
        Me.TxtPrazo6.Size = New System.Drawing.Size(36, 20)
        Me.TxtPrazo6.TabIndex = 6
        '
        'TxtPrazo7
        '
        Me.TxtPrazo7.Location = New System.Drawing.Point(12, 98)
        Me.TxtPrazo7.Name = "TxtPrazo7"
        Me.TxtPrazo7.Size = New System.Drawing.Size(36, 20)
        Me.TxtPrazo7.TabIndex = 7
        '
        'TxtPrazo8
        '
        Me.TxtPrazo8.Location = New System.Drawing.Point(50, 98)
        Me.TxtPrazo8.Name = "TxtPrazo8"
        Me.TxtPrazo8.Size = New System.Drawing.Size(36, 20)
        Me.TxtPrazo8.TabIndex = 8
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(92, 315)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 41)
        Me.Button3.TabIndex = 15
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(281, 315)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 41)
        Me.Button2.TabIndex = 16
        Me.Button2.Text = " "
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(11, 315)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 41)
        Me.Button1.TabIndex = 14
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxtPrazo12
        '
        Me.TxtPrazo12.Location = New System.Drawing.Point(202, 99)
        Me.TxtPrazo12.Name = "TxtPrazo12"
        Me.TxtPrazo12.Size = New System.Drawing.Size(36, 20)
        Me.TxtPrazo12.TabIndex = 12
        '
        'TxtPrazo11
        '
        Me.TxtPrazo11.Location = New System.Drawing.Point(164, 99)
        Me.TxtPrazo11.Name = "TxtPrazo11"
        Me.TxtPrazo11.Size = New System.Drawing.Size(36, 20)
        Me.TxtPrazo11.TabIndex = 11
        '
        'TxtPrazo10
        '
        Me.TxtPrazo10.Location = New System.Drawing.Point(126, 99)
        Me.TxtPrazo10.Name = "TxtPrazo10"
        Me.TxtPrazo10.Size = New System.Drawing.Size(36, 20)
        Me.TxtPrazo10.TabIndex = 10
        '
        'TxtPrazo9
        '
        Me.TxtPrazo9.Location = New System.Drawing.Point(88, 99)
        Me.TxtPrazo9.Name = "TxtPrazo9"
        Me.TxtPrazo9.Size = New System.Drawing.Size(36, 20)
        Me.TxtPrazo9.TabIndex = 9
        '
        'Condições
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(368, 368)
        Me.ControlBox = False
        Me.Controls.Add(Me.TxtPrazo12)
        Me.Controls.Add(Me.TxtPrazo11)
        Me.Controls.Add(Me.TxtPrazo10)
        Me.Controls.Add(Me.TxtPrazo9)
        Me.Controls.Add(Me.TxtPrazo8)
        Me.Controls.Add(Me.TxtPrazo7)
        Me.Controls.Add(Me.TxtPrazo6)
        Me.Controls.Add(Me.TxtPrazo5)
        Me.Controls.Add(Me.TxtPrazo4)
        Me.Controls.Add(Me.TxtPrazo3)
        Me.Controls.Add(Me.TxtPrazo2)
        Me.Controls.Add(Me.TxtPrazo1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.TxtDescrição)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Condições"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Condições de Pagamento"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TxtDescrição As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TxtPrazo1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtPrazo2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrazo3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrazo4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrazo5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrazo6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrazo7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrazo8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrazo12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrazo11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrazo10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrazo9 As System.Windows.Forms.TextBox
End Class
