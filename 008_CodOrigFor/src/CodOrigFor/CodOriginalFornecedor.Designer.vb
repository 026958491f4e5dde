Namespace CodOrigFor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CodOriginalFornecedor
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
        Me.txtcodproduto = New System.Windows.Forms.TextBox()
        Me.txtproduto = New System.Windows.Forms.TextBox()
        Me.txtcodforn = New System.Windows.Forms.TextBox()
        Me.txtfornecedor = New System.Windows.Forms.TextBox()
        Me.btProduto = New System.Windows.Forms.Button()
        Me.btFornecedor = New System.Windows.Forms.Button()
        Me.btImprimir = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Produto:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Fornecedor:"
        '
        'txtcodproduto
        '
        Me.txtcodproduto.Location = New System.Drawing.Point(85, 12)
        Me.txtcodproduto.Name = "txtcodproduto"
        Me.txtcodproduto.Size = New System.Drawing.Size(80, 20)
        Me.txtcodproduto.TabIndex = 0
        '
        'txtproduto
        '
        Me.txtproduto.Location = New System.Drawing.Point(171, 12)
        Me.txtproduto.Name = "txtproduto"
        Me.txtproduto.ReadOnly = True
        Me.txtproduto.Size = New System.Drawing.Size(300, 20)
        Me.txtproduto.TabIndex = 1
        '
        'txtcodforn
        '
        Me.txtcodforn.Location = New System.Drawing.Point(85, 42)
        Me.txtcodforn.Name = "txtcodforn"
        Me.txtcodforn.Size = New System.Drawing.Size(80, 20)
        Me.txtcodforn.TabIndex = 3
        '
        'txtfornecedor
        '
        Me.txtfornecedor.Location = New System.Drawing.Point(171, 42)
        Me.txtfornecedor.Name = "txtfornecedor"
        Me.txtfornecedor.ReadOnly = True
        Me.txtfornecedor.Size = New System.Drawing.Size(300, 20)
        Me.txtfornecedor.TabIndex = 4
        '
        'btProduto
        '
        Me.btProduto.Location = New System.Drawing.Point(477, 10)
        Me.btProduto.Name = "btProduto"
        Me.btProduto.Size = New System.Drawing.Size(30, 23)
        Me.btProduto.TabIndex = 2
        Me.btProduto.Text = "..."
        '
        'btFornecedor
        '
        Me.btFornecedor.Location = New System.Drawing.Point(477, 40)
        Me.btFornecedor.Name = "btFornecedor"
        Me.btFornecedor.Size = New System.Drawing.Size(30, 23)
        Me.btFornecedor.TabIndex = 5
        Me.btFornecedor.Text = "..."
        '
        'btImprimir
        '
        Me.btImprimir.Location = New System.Drawing.Point(422, 75)
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.Size = New System.Drawing.Size(85, 30)
        Me.btImprimir.TabIndex = 6
        Me.btImprimir.Text = "Imprimir"
        '
        'CodOriginalFornecedor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(519, 117)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtcodproduto)
        Me.Controls.Add(Me.txtproduto)
        Me.Controls.Add(Me.txtcodforn)
        Me.Controls.Add(Me.txtfornecedor)
        Me.Controls.Add(Me.btProduto)
        Me.Controls.Add(Me.btFornecedor)
        Me.Controls.Add(Me.btImprimir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "CodOriginalFornecedor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Código Original do Fornecedor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtcodproduto As System.Windows.Forms.TextBox
    Friend WithEvents txtproduto As System.Windows.Forms.TextBox
    Friend WithEvents txtcodforn As System.Windows.Forms.TextBox
    Friend WithEvents txtfornecedor As System.Windows.Forms.TextBox
    Friend WithEvents btProduto As System.Windows.Forms.Button
    Friend WithEvents btFornecedor As System.Windows.Forms.Button
    Friend WithEvents btImprimir As System.Windows.Forms.Button
End Class
End Namespace
