Partial Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents Itens As System.Windows.Forms.ToolStripButton
    Friend WithEvents Atualizar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Estornar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Relatórios As System.Windows.Forms.ToolStripButton
    Friend WithEvents Localizar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents XML As System.Windows.Forms.ToolStripButton
    Friend WithEvents Excel As System.Windows.Forms.ToolStripButton
    Friend WithEvents Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents Gravar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NotaFiscal As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CodFor As System.Windows.Forms.TextBox
    Friend WithEvents NomeFor As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LocalizarFor As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents totais As System.Windows.Forms.TabPage
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TotalNota As System.Windows.Forms.TextBox
    Friend WithEvents ValorIpi As System.Windows.Forms.TextBox
    Friend WithEvents BaseIpi As System.Windows.Forms.TextBox
    Friend WithEvents Desconto As System.Windows.Forms.TextBox
    Friend WithEvents Seguro As System.Windows.Forms.TextBox
    Friend WithEvents Frete As System.Windows.Forms.TextBox
    Friend WithEvents ValorProdutos As System.Windows.Forms.TextBox
    Friend WithEvents TxtVOutro As System.Windows.Forms.TextBox

End Class
