Partial Class CadClientes
    Inherits System.Windows.Forms.Form

    Friend WithEvents BtCompras As System.Windows.Forms.Button
    Friend WithEvents DataGridViewCompras As System.Windows.Forms.DataGridView
    Friend WithEvents BtFinanceiro As System.Windows.Forms.Button
    Friend WithEvents DataGridViewFinanceiro As System.Windows.Forms.DataGridView
    Friend WithEvents LblSaldo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbFinanceiro As System.Windows.Forms.ComboBox
    Friend WithEvents txtNascimento As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TabEndereços As System.Windows.Forms.TabPage
    Public WithEvents DataGridViewEndereços As System.Windows.Forms.DataGridView
    Friend WithEvents btEnderecos As System.Windows.Forms.Button
    Friend WithEvents txtNomeTransportadora As System.Windows.Forms.TextBox
    Friend WithEvents TxtCódigoTransporte As System.Windows.Forms.TextBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker8 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker9 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker10 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker11 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker12 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker13 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker14 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ExcluirTelefone As System.Windows.Forms.Button
    Friend WithEvents TabNotaFiscal As System.Windows.Forms.TabPage
    Friend WithEvents DataGridViewNotaFiscal As System.Windows.Forms.DataGridView
    Friend WithEvents Sair As System.Windows.Forms.ToolBarButton
    Friend WithEvents Contatos As System.Windows.Forms.ToolBarButton
    Friend WithEvents Ajuda As System.Windows.Forms.ToolBarButton
    Friend WithEvents Email As System.Windows.Forms.ToolBarButton
    Friend WithEvents Pesquisar As System.Windows.Forms.ToolBarButton
    Friend WithEvents Excluir As System.Windows.Forms.ToolBarButton
    Friend WithEvents Salvar As System.Windows.Forms.ToolBarButton
    Friend WithEvents Limpar As System.Windows.Forms.ToolBarButton
    Friend WithEvents Novo As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents comboEmpresas As System.Windows.Forms.ComboBox
    Friend WithEvents BtnÚltimo As System.Windows.Forms.Button
    Friend WithEvents BtnPróximo As System.Windows.Forms.Button
    Friend WithEvents BtnAnterior As System.Windows.Forms.Button
    Friend WithEvents BtnPrimeiro As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ConsumidorFinal As CheckBox
End Class
