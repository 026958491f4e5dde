<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTelaValorCheque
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTelaValorCheque))
        Me.lbl = New System.Windows.Forms.Label()
        Me.txtValorCheque = New System.Windows.Forms.TextBox()
        Me.cmdParcelasChe = New System.Windows.Forms.Button()
        Me.cmdConfirmarPagCHE = New System.Windows.Forms.Button()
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
        Me.lbl.TabIndex = 7
        Me.lbl.Text = "Valor:"
        '
        'txtValorCheque
        '
        Me.txtValorCheque.Font = New System.Drawing.Font("Microsoft Sans Serif", 23.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorCheque.Location = New System.Drawing.Point(15, 32)
        Me.txtValorCheque.MaxLength = 12
        Me.txtValorCheque.Name = "txtValorCheque"
        Me.txtValorCheque.Size = New System.Drawing.Size(172, 42)
        Me.txtValorCheque.TabIndex = 0
        Me.txtValorCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdParcelasChe
        '
        Me.cmdParcelasChe.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdParcelasChe.Image = Global.Caixa.My.Resources.Resources.Faq_icon2
        Me.cmdParcelasChe.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdParcelasChe.Location = New System.Drawing.Point(287, 32)
        Me.cmdParcelasChe.Name = "cmdParcelasChe"
        Me.cmdParcelasChe.Size = New System.Drawing.Size(88, 42)
        Me.cmdParcelasChe.TabIndex = 8
        Me.cmdParcelasChe.Text = "Parcelar ?"
        Me.cmdParcelasChe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdParcelasChe.UseVisualStyleBackColor = True
        '
        'cmdConfirmarPagCHE
        '
        Me.cmdConfirmarPagCHE.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdConfirmarPagCHE.Image = Global.Caixa.My.Resources.Resources.Accept_icdon
        Me.cmdConfirmarPagCHE.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdConfirmarPagCHE.Location = New System.Drawing.Point(193, 32)
        Me.cmdConfirmarPagCHE.Name = "cmdConfirmarPagCHE"
        Me.cmdConfirmarPagCHE.Size = New System.Drawing.Size(88, 42)
        Me.cmdConfirmarPagCHE.TabIndex = 6
        Me.cmdConfirmarPagCHE.Text = "Confirmar"
        Me.cmdConfirmarPagCHE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdConfirmarPagCHE.UseVisualStyleBackColor = True
        '
        'frmTelaValorCheque
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(384, 91)
        Me.Controls.Add(Me.lbl)
        Me.Controls.Add(Me.txtValorCheque)
        Me.Controls.Add(Me.cmdParcelasChe)
        Me.Controls.Add(Me.cmdConfirmarPagCHE)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTelaValorCheque"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pagamento em Cheque"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents txtValorCheque As System.Windows.Forms.TextBox
    Friend WithEvents cmdParcelasChe As System.Windows.Forms.Button
    Friend WithEvents cmdConfirmarPagCHE As System.Windows.Forms.Button
End Class
