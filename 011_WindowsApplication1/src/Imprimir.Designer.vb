Imports System.Drawing.Printing
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Imprimir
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Imprimir))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtcodinicial = New System.Windows.Forms.TextBox()
        Me.txtcodfinal = New System.Windows.Forms.TextBox()
        Me.btimprimir = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btsair = New System.Windows.Forms.Button()
        Me.PrintPreviewDialog = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog = New System.Windows.Forms.PrintDialog()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(47, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pedido "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(80, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Pedido Final"
        Me.Label2.Visible = False
        '
        'txtcodinicial
        '
        Me.txtcodinicial.Location = New System.Drawing.Point(50, 25)
        Me.txtcodinicial.Name = "txtcodinicial"
        Me.txtcodinicial.Size = New System.Drawing.Size(127, 20)
        Me.txtcodinicial.TabIndex = 2
        Me.txtcodinicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtcodfinal
        '
        Me.txtcodfinal.Location = New System.Drawing.Point(77, 65)
        Me.txtcodfinal.Name = "txtcodfinal"
        Me.txtcodfinal.Size = New System.Drawing.Size(100, 20)
        Me.txtcodfinal.TabIndex = 3
        Me.txtcodfinal.Visible = False
        '
        'btimprimir
        '
        Me.btimprimir.ImageKey = "Impressora.ico"
        Me.btimprimir.ImageList = Me.ImageList1
        Me.btimprimir.Location = New System.Drawing.Point(8, 51)
        Me.btimprimir.Name = "btimprimir"
        Me.btimprimir.Size = New System.Drawing.Size(63, 46)
        Me.btimprimir.TabIndex = 7
        Me.btimprimir.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Impressora.ico")
        Me.ImageList1.Images.SetKeyName(1, "sair.ico")
        '
        'btsair
        '
        Me.btsair.ImageKey = "sair.ico"
        Me.btsair.ImageList = Me.ImageList1
        Me.btsair.Location = New System.Drawing.Point(151, 51)
        Me.btsair.Name = "btsair"
        Me.btsair.Size = New System.Drawing.Size(63, 46)
        Me.btsair.TabIndex = 8
        Me.btsair.UseVisualStyleBackColor = True
        '
        'PrintPreviewDialog
        '
        Me.PrintPreviewDialog.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog.Document = Me.PrintDocument
        Me.PrintPreviewDialog.Enabled = True
        Me.PrintPreviewDialog.Icon = CType(resources.GetObject("PrintPreviewDialog.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog.Visible = False
        '
        'PrintDocument
        '
        Me.PrintDocument.DocumentName = "Documento"
        '
        'PrintDialog
        '
        Me.PrintDialog.Document = Me.PrintDocument
        Me.PrintDialog.UseEXDialog = True
        '
        'Imprimir
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(224, 109)
        Me.ControlBox = False
        Me.Controls.Add(Me.btsair)
        Me.Controls.Add(Me.btimprimir)
        Me.Controls.Add(Me.txtcodfinal)
        Me.Controls.Add(Me.txtcodinicial)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.ForeColor = System.Drawing.Color.Blue
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Imprimir"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "imprimir"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtcodinicial As System.Windows.Forms.TextBox
    Friend WithEvents txtcodfinal As System.Windows.Forms.TextBox
    Friend WithEvents btimprimir As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btsair As System.Windows.Forms.Button
    Friend WithEvents PrintPreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
End Class
