<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTelaValorDinheiro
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTelaValorDinheiro))
        Me.txtValorDinheiro = New System.Windows.Forms.TextBox()
        Me.lbl = New System.Windows.Forms.Label()
        Me.cmdConfirmarPagDinheiro = New System.Windows.Forms.Button()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblValorTotalTroco = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtValorDinheiro
        '
        Me.txtValorDinheiro.Font = New System.Drawing.Font("Microsoft Sans Serif", 23.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorDinheiro.Location = New System.Drawing.Point(74, 12)
        Me.txtValorDinheiro.MaxLength = 12
        Me.txtValorDinheiro.Name = "txtValorDinheiro"
        Me.txtValorDinheiro.Size = New System.Drawing.Size(166, 42)
        Me.txtValorDinheiro.TabIndex = 0
        Me.txtValorDinheiro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl
        '
        Me.lbl.AutoSize = True
        Me.lbl.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl.Location = New System.Drawing.Point(18, 12)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(44, 19)
        Me.lbl.TabIndex = 3
        Me.lbl.Text = "Valor:"
        '
        'cmdConfirmarPagDinheiro
        '
        Me.cmdConfirmarPagDinheiro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdConfirmarPagDinheiro.Image = My.Resources.Resources.Accept_icdon
        Me.cmdConfirmarPagDinheiro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdConfirmarPagDinheiro.Location = New System.Drawing.Point(284, 12)
        Me.cmdConfirmarPagDinheiro.Name = "cmdConfirmarPagDinheiro"
        Me.cmdConfirmarPagDinheiro.Size = New System.Drawing.Size(88, 42)
        Me.cmdConfirmarPagDinheiro.TabIndex = 6
        Me.cmdConfirmarPagDinheiro.Text = "Confirmar"
        Me.cmdConfirmarPagDinheiro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdConfirmarPagDinheiro.UseVisualStyleBackColor = True
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblTotal.Location = New System.Drawing.Point(18, 57)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(48, 19)
        Me.lblTotal.TabIndex = 7
        Me.lblTotal.Text = "Troco:"
        '
        'lblValorTotalTroco
        '
        Me.lblValorTotalTroco.Font = New System.Drawing.Font("Microsoft Sans Serif", 22.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorTotalTroco.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValorTotalTroco.Location = New System.Drawing.Point(68, 64)
        Me.lblValorTotalTroco.Name = "lblValorTotalTroco"
        Me.lblValorTotalTroco.Size = New System.Drawing.Size(172, 36)
        Me.lblValorTotalTroco.TabIndex = 8
        Me.lblValorTotalTroco.Text = "0,00"
        Me.lblValorTotalTroco.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmTelaValorDinheiro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(384, 106)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.lblValorTotalTroco)
        Me.Controls.Add(Me.cmdConfirmarPagDinheiro)
        Me.Controls.Add(Me.lbl)
        Me.Controls.Add(Me.txtValorDinheiro)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTelaValorDinheiro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pagamento em Dinheiro"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtValorDinheiro As System.Windows.Forms.TextBox
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents cmdConfirmarPagDinheiro As System.Windows.Forms.Button
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblValorTotalTroco As System.Windows.Forms.Label
End Class
