Partial Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form

    Friend WithEvents ValorIcmsSubst As System.Windows.Forms.TextBox
    Friend WithEvents BaseIcmsSubst As System.Windows.Forms.TextBox
    Friend WithEvents ValorIcms As System.Windows.Forms.TextBox
    Friend WithEvents BaseIcms As System.Windows.Forms.TextBox
    Friend WithEvents Duplicatas As System.Windows.Forms.TabPage
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Calcular As System.Windows.Forms.Button
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Condição As System.Windows.Forms.ComboBox
    Friend WithEvents Emissão As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataEntrada As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents tipo As System.Windows.Forms.TextBox
    Friend WithEvents CfopDescrição As System.Windows.Forms.TextBox
    Friend WithEvents Cfop As System.Windows.Forms.ComboBox
    Friend WithEvents comboEmpresas As System.Windows.Forms.ComboBox
    Friend WithEvents Desdobrar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ItensEntrada As System.Windows.Forms.ToolStripButton
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents CriarProdutosXML As System.Windows.Forms.ToolStripButton
    Friend WithEvents CodOrigFor As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtPedidoCompra As System.Windows.Forms.TextBox
    Friend WithEvents GerarPedido As System.Windows.Forms.ToolStripButton
    Friend WithEvents VerificarXmlFornecedor As System.Windows.Forms.ToolStripButton
    Friend WithEvents configurar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents ComboTipoDespesa As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ComboCCusto As System.Windows.Forms.ComboBox

End Class
