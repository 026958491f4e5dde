<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTelaValorOutros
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTelaValorOutros))
        Me.lbl = New System.Windows.Forms.Label()
        Me.txtValorOutros = New System.Windows.Forms.TextBox()
        Me.cmdConfirmarPagOutros = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl
        '
        Me.lbl.AutoSize = True
        Me.lbl.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl.Location = New System.Drawing.Point(18, 9)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(50, 20)
        Me.lbl.TabIndex = 8
        Me.lbl.Text = "Valor:"
        '
        'txtValorOutros
        '
        Me.txtValorOutros.Font = New System.Drawing.Font("Microsoft Sans Serif", 23.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorOutros.Location = New System.Drawing.Point(15, 32)
        Me.txtValorOutros.MaxLength = 12
        Me.txtValorOutros.Name = "txtValorOutros"
        Me.txtValorOutros.Size = New System.Drawing.Size(172, 42)
        Me.txtValorOutros.TabIndex = 7
        Me.txtValorOutros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdConfirmarPagOutros
        '
        Me.cmdConfirmarPagOutros.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdConfirmarPagOutros.Image = My.Resources.Resources.Accept_icdon
        Me.cmdConfirmarPagOutros.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdConfirmarPagOutros.Location = New System.Drawing.Point(193, 32)
        Me.cmdConfirmarPagOutros.Name = "cmdConfirmarPagOutros"
        Me.cmdConfirmarPagOutros.Size = New System.Drawing.Size(88, 42)
        Me.cmdConfirmarPagOutros.TabIndex = 9
        Me.cmdConfirmarPagOutros.Text = "Confirmar"
        Me.cmdConfirmarPagOutros.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdConfirmarPagOutros.UseVisualStyleBackColor = True
        '
        'frmTelaValorOutros
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(298, 84)
        Me.Controls.Add(Me.cmdConfirmarPagOutros)
        Me.Controls.Add(Me.lbl)
        Me.Controls.Add(Me.txtValorOutros)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTelaValorOutros"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Outras Formas de Pagamento"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdConfirmarPagOutros As System.Windows.Forms.Button
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents txtValorOutros As System.Windows.Forms.TextBox

End Class
