<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNfeDistribuição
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNfeDistribuição))
        DataGridView1 = New DataGridView()
        Button1 = New Button()
        Button2 = New Button()
        Date1 = New DateTimePicker()
        Date2 = New DateTimePicker()
        Label1 = New Label()
        Button3 = New Button()
        TxtNSUMáximo = New TextBox()
        TxtÚltimoNSU = New TextBox()
        Label2 = New Label()
        Label3 = New Label()
        CType(DataGridView1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' DataGridView1
        ' 
        DataGridView1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        DataGridView1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView1.Location = New Point(12, 33)
        DataGridView1.Name = "DataGridView1"
        DataGridView1.ReadOnly = True
        DataGridView1.RowHeadersVisible = False
        DataGridView1.Size = New Size(1117, 357)
        DataGridView1.TabIndex = 0
        ' 
        ' Button1
        ' 
        Button1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Button1.Image = CType(resources.GetObject("Button1.Image"), Image)
        Button1.ImageAlign = ContentAlignment.TopCenter
        Button1.Location = New Point(1054, 396)
        Button1.Name = "Button1"
        Button1.Size = New Size(75, 54)
        Button1.TabIndex = 1
        Button1.Text = "Sair"
        Button1.TextAlign = ContentAlignment.BottomCenter
        Button1.UseVisualStyleBackColor = True
        ' 
        ' Button2
        ' 
        Button2.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Button2.Image = CType(resources.GetObject("Button2.Image"), Image)
        Button2.ImageAlign = ContentAlignment.TopCenter
        Button2.Location = New Point(12, 396)
        Button2.Name = "Button2"
        Button2.Size = New Size(75, 54)
        Button2.TabIndex = 2
        Button2.Text = "Verificar "
        Button2.TextAlign = ContentAlignment.BottomCenter
        Button2.UseVisualStyleBackColor = True
        ' 
        ' Date1
        ' 
        Date1.Format = DateTimePickerFormat.[Short]
        Date1.Location = New Point(50, 7)
        Date1.Name = "Date1"
        Date1.Size = New Size(105, 20)
        Date1.TabIndex = 3
        ' 
        ' Date2
        ' 
        Date2.Format = DateTimePickerFormat.[Short]
        Date2.Location = New Point(161, 7)
        Date2.Name = "Date2"
        Date2.Size = New Size(100, 20)
        Date2.TabIndex = 4
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(12, 14)
        Label1.Name = "Label1"
        Label1.Size = New Size(32, 13)
        Label1.TabIndex = 5
        Label1.Text = "Filtrar"
        ' 
        ' Button3
        ' 
        Button3.Image = CType(resources.GetObject("Button3.Image"), Image)
        Button3.Location = New Point(267, 7)
        Button3.Name = "Button3"
        Button3.Size = New Size(75, 20)
        Button3.TabIndex = 6
        Button3.UseVisualStyleBackColor = True
        ' 
        ' TxtNSUMáximo
        ' 
        TxtNSUMáximo.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        TxtNSUMáximo.Enabled = False
        TxtNSUMáximo.Location = New Point(1003, 7)
        TxtNSUMáximo.Name = "TxtNSUMáximo"
        TxtNSUMáximo.Size = New Size(126, 20)
        TxtNSUMáximo.TabIndex = 7
        ' 
        ' TxtÚltimoNSU
        ' 
        TxtÚltimoNSU.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        TxtÚltimoNSU.Enabled = False
        TxtÚltimoNSU.Location = New Point(813, 6)
        TxtÚltimoNSU.Name = "TxtÚltimoNSU"
        TxtÚltimoNSU.Size = New Size(100, 20)
        TxtÚltimoNSU.TabIndex = 8
        ' 
        ' Label2
        ' 
        Label2.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Label2.AutoSize = True
        Label2.Location = New Point(745, 13)
        Label2.Name = "Label2"
        Label2.Size = New Size(62, 13)
        Label2.TabIndex = 9
        Label2.Text = "Último NSU"
        ' 
        ' Label3
        ' 
        Label3.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Label3.AutoSize = True
        Label3.Location = New Point(919, 13)
        Label3.Name = "Label3"
        Label3.Size = New Size(69, 13)
        Label3.TabIndex = 10
        Label3.Text = "NSU Máximo"
        ' 
        ' NfeDistribuição
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1141, 462)
        Controls.Add(Label3)
        Controls.Add(Label2)
        Controls.Add(TxtÚltimoNSU)
        Controls.Add(TxtNSUMáximo)
        Controls.Add(Button3)
        Controls.Add(Label1)
        Controls.Add(Date2)
        Controls.Add(Date1)
        Controls.Add(Button2)
        Controls.Add(Button1)
        Controls.Add(DataGridView1)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Name = "NfeDistribuição"
        StartPosition = FormStartPosition.CenterScreen
        Text = "NfeDistribuição"
        WindowState = FormWindowState.Maximized
        CType(DataGridView1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Date1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Date2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TxtNSUMáximo As TextBox
    Friend WithEvents TxtÚltimoNSU As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
End Class
