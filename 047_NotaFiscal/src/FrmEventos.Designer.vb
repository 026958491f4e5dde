<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEventos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEventos))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNumEvento = New System.Windows.Forms.TextBox
        Me.ComboTipoEvento = New System.Windows.Forms.ComboBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSeq = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.DataEvento = New System.Windows.Forms.DateTimePicker
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtOcorre = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtCódigo = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtDescrição = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Tipo de Evento"
        '
        'txtNumEvento
        '
        Me.txtNumEvento.Enabled = False
        Me.txtNumEvento.Location = New System.Drawing.Point(15, 67)
        Me.txtNumEvento.Name = "txtNumEvento"
        Me.txtNumEvento.Size = New System.Drawing.Size(93, 20)
        Me.txtNumEvento.TabIndex = 2
        '
        'ComboTipoEvento
        '
        Me.ComboTipoEvento.FormattingEnabled = True
        Me.ComboTipoEvento.Items.AddRange(New Object() {"CCE", "CAN"})
        Me.ComboTipoEvento.Location = New System.Drawing.Point(15, 25)
        Me.ComboTipoEvento.Name = "ComboTipoEvento"
        Me.ComboTipoEvento.Size = New System.Drawing.Size(93, 21)
        Me.ComboTipoEvento.TabIndex = 3
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(326, 177)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 53)
        Me.Button2.TabIndex = 4
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Número do Evento"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(111, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Sequência"
        '
        'txtSeq
        '
        Me.txtSeq.Location = New System.Drawing.Point(114, 67)
        Me.txtSeq.Name = "txtSeq"
        Me.txtSeq.Size = New System.Drawing.Size(55, 20)
        Me.txtSeq.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(172, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Data"
        '
        'DataEvento
        '
        Me.DataEvento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataEvento.Location = New System.Drawing.Point(175, 67)
        Me.DataEvento.Name = "DataEvento"
        Me.DataEvento.Size = New System.Drawing.Size(103, 20)
        Me.DataEvento.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(281, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Ocorrência"
        Me.Label5.Visible = False
        '
        'txtOcorre
        '
        Me.txtOcorre.Location = New System.Drawing.Point(284, 67)
        Me.txtOcorre.Name = "txtOcorre"
        Me.txtOcorre.Size = New System.Drawing.Size(55, 20)
        Me.txtOcorre.TabIndex = 11
        Me.txtOcorre.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(343, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Código"
        Me.Label6.Visible = False
        '
        'txtCódigo
        '
        Me.txtCódigo.Location = New System.Drawing.Point(346, 67)
        Me.txtCódigo.Name = "txtCódigo"
        Me.txtCódigo.Size = New System.Drawing.Size(55, 20)
        Me.txtCódigo.TabIndex = 13
        Me.txtCódigo.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 94)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Descrição do Evento"
        '
        'txtDescrição
        '
        Me.txtDescrição.Location = New System.Drawing.Point(15, 110)
        Me.txtDescrição.Multiline = True
        Me.txtDescrição.Name = "txtDescrição"
        Me.txtDescrição.Size = New System.Drawing.Size(386, 61)
        Me.txtDescrição.TabIndex = 15
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(12, 177)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 53)
        Me.Button1.TabIndex = 0
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FrmEventos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(418, 241)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtDescrição)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtCódigo)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtOcorre)
        Me.Controls.Add(Me.DataEvento)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSeq)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.ComboTipoEvento)
        Me.Controls.Add(Me.txtNumEvento)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmEventos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Eventos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNumEvento As System.Windows.Forms.TextBox
    Friend WithEvents ComboTipoEvento As System.Windows.Forms.ComboBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSeq As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DataEvento As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtOcorre As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCódigo As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDescrição As System.Windows.Forms.TextBox
End Class
