<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTelaValorCartao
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTelaValorCartao))
        Me.txtValorCCredito = New System.Windows.Forms.TextBox()
        Me.lbl = New System.Windows.Forms.Label()
        Me.cmdConfirmarPagCTC = New System.Windows.Forms.Button()
        Me.cmdParcelasCartão = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtValorCCredito
        '
        Me.txtValorCCredito.Font = New System.Drawing.Font("Microsoft Sans Serif", 23.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorCCredito.Location = New System.Drawing.Point(15, 32)
        Me.txtValorCCredito.MaxLength = 12
        Me.txtValorCCredito.Name = "txtValorCCredito"
        Me.txtValorCCredito.Size = New System.Drawing.Size(172, 42)
        Me.txtValorCCredito.TabIndex = 0
        Me.txtValorCCredito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.lbl.TabIndex = 2
        Me.lbl.Text = "Valor:"
        '
        'cmdConfirmarPagCTC
        '
        Me.cmdConfirmarPagCTC.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdConfirmarPagCTC.Image = My.Resources.Resources.Accept_icdon
        Me.cmdConfirmarPagCTC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdConfirmarPagCTC.Location = New System.Drawing.Point(193, 32)
        Me.cmdConfirmarPagCTC.Name = "cmdConfirmarPagCTC"
        Me.cmdConfirmarPagCTC.Size = New System.Drawing.Size(88, 42)
        Me.cmdConfirmarPagCTC.TabIndex = 1
        Me.cmdConfirmarPagCTC.Text = "Confirmar"
        Me.cmdConfirmarPagCTC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdConfirmarPagCTC.UseVisualStyleBackColor = True
        '
        'cmdParcelasCartão
        '
        Me.cmdParcelasCartão.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdParcelasCartão.Image = My.Resources.Resources.Faq_icon2
        Me.cmdParcelasCartão.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdParcelasCartão.Location = New System.Drawing.Point(287, 32)
        Me.cmdParcelasCartão.Name = "cmdParcelasCartão"
        Me.cmdParcelasCartão.Size = New System.Drawing.Size(88, 42)
        Me.cmdParcelasCartão.TabIndex = 4
        Me.cmdParcelasCartão.Text = "Parcelar ?"
        Me.cmdParcelasCartão.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdParcelasCartão.UseVisualStyleBackColor = True
        '
        'frmTelaValorCartao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(384, 91)
        Me.Controls.Add(Me.lbl)
        Me.Controls.Add(Me.txtValorCCredito)
        Me.Controls.Add(Me.cmdParcelasCartão)
        Me.Controls.Add(Me.cmdConfirmarPagCTC)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTelaValorCartao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pagamento em Cartão de Crédito"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtValorCCredito As System.Windows.Forms.TextBox
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents cmdConfirmarPagCTC As System.Windows.Forms.Button
    Friend WithEvents cmdParcelasCartão As System.Windows.Forms.Button
End Class
