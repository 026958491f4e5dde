''' <summary>
''' Window whose text box reports, line by line, the branches that a batch change reached
''' (CatalogoProdutos.AtualizarFilial_Lote).
''' </summary>
Public Class FrmImportarCSV
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtMensagem As System.Windows.Forms.TextBox

    Public Sub New()
        Me.txtMensagem = New System.Windows.Forms.TextBox()
        Me.txtMensagem.Multiline = True
        Me.txtMensagem.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMensagem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMensagem.Name = "txtMensagem"
        Me.ClientSize = New System.Drawing.Size(600, 300)
        Me.Controls.Add(Me.txtMensagem)
        Me.Name = "FrmImportarCSV"
        Me.Text = "Atualização das Filiais"
    End Sub
End Class
