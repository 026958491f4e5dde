<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Orcamento
    Inherits System.Windows.Forms.Form

    Public Função As String
    Private oSyneza As Orçamento.BLL.Syneza
    Private syneza As Orçamento.Model.Syneza
    Private Ferramentas As Ferramentas
    Private SelecionarImpressora As SelecionaImpressora
    Private Empresas As Orçamento.Model.Empresa
    Private OEmpresas As Orçamento.BLL.Empresa
    Private Clientes As Orçamento.Model.Clientes
    Private OClientes As Orçamento.BLL.Clientes
    Private Produtos As Orçamento.Model.Produtos
    Private OProdutos As Orçamento.BLL.Produtos
    Private Usuarios As Orçamento.Model.usuarios
    Private oUsuarios As Orçamento.BLL.usuario
    Private OListadeKits As Orçamento.BLL.Kit
    Private ListaDeKits As List(Of Orçamento.Model.Kit)
    Private OListaOrçaItens As Orçamento.BLL.Orça_Itens
    Private ListaOrçaItens As List(Of Orçamento.Model.Orça_itens)
    Private Enderecos As Orçamento.Model.Endereços
    Private OEnderecos As Orçamento.BLL.Endereços
    Private Situação As Orçamento.Model.Situação
    Private OSituação As Orçamento.BLL.situação
    Private PreçosPorCliente As Orçamento.Model.PreçosPorCliente
    Private OPreçosPorCliente As Orçamento.BLL.PreçosPorCliente
    Private Oestados As Orçamento.BLL.Estados
    Private estado As Orçamento.Model.Estados
    Private Lançamento As Integer
    Private Pedido As String
    Private SomaPedido As Decimal
    Private CódigoFrete As String
    Private ws_dificms As Decimal
    Private vBCUFDest As Decimal
    Private vICMSUFDest As Decimal
    Private vICMSUFRemet As Decimal
    Private ws_baseIcms As Decimal
    Private ws_DifIcmsAliq As Decimal
    Private DiferençaICMS As Decimal
    Private ws_total As Decimal
    Private ws_valortotal As Decimal
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Taborcamento As System.Windows.Forms.TabControl
    Friend WithEvents Tabitem As System.Windows.Forms.TabPage
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents btngrava As System.Windows.Forms.Button
    Friend WithEvents lblquantidade As System.Windows.Forms.Label
    Friend WithEvents lbldescricao As System.Windows.Forms.Label
    Friend WithEvents txtproduto As System.Windows.Forms.TextBox
    Friend WithEvents lbldtentegra As System.Windows.Forms.Label
    Friend WithEvents lblvalor As System.Windows.Forms.Label
    Friend WithEvents txtcodigocliente As System.Windows.Forms.TextBox
    Friend WithEvents txtestoque As System.Windows.Forms.TextBox
    Friend WithEvents txtdescricao As System.Windows.Forms.TextBox
    Friend WithEvents txtquantidade As System.Windows.Forms.TextBox
    Friend WithEvents lblqtdestoque As System.Windows.Forms.Label
    Friend WithEvents txtdesconto As System.Windows.Forms.TextBox
    Friend WithEvents lbliproduto As System.Windows.Forms.Label
    Friend WithEvents txtdescontovr As System.Windows.Forms.TextBox
    Friend WithEvents lblcodcliente As System.Windows.Forms.Label
    Friend WithEvents lbldesconto As System.Windows.Forms.Label
    Friend WithEvents lbldescontovr As System.Windows.Forms.Label
    Friend WithEvents Datagriditem As System.Windows.Forms.DataGridView
    Friend WithEvents BarradeMenus As System.Windows.Forms.ToolStrip
    Friend WithEvents GravarOrçamento As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProcurarOrçamento As System.Windows.Forms.ToolStripButton
    Friend WithEvents Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtcodigo As System.Windows.Forms.TextBox
    Friend WithEvents btProcuraClientes As System.Windows.Forms.Button
    Friend WithEvents txtcliente As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbtransportadora As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmbresponsavel As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtdata As System.Windows.Forms.TextBox
    Friend WithEvents txtnumero As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents cancelar_orcamento As System.Windows.Forms.ToolStripButton
    Friend WithEvents bnt_novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbPag As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbtipo As System.Windows.Forms.ComboBox
    Friend WithEvents ComboEmpresas As System.Windows.Forms.ComboBox
    Friend WithEvents txtdataentrega As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TxtObs As System.Windows.Forms.TextBox
    Friend WithEvents btnLimpaCampos As System.Windows.Forms.Button
    Friend WithEvents txtUnitario As System.Windows.Forms.TextBox
    Friend WithEvents btnPesquisaProdutos As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnConfig As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents TxtTabela As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents enviarEmail As System.Windows.Forms.ToolStripButton
    Friend WithEvents TxtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbltotal As System.Windows.Forms.TextBox
    Friend WithEvents GerarPedido As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ChkSelecionarTodos As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents AbrirKit As ToolStripMenuItem
    Friend WithEvents ExcluirItemToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CalcularFrete As ToolStripButton
    Friend WithEvents AtualizarPreços As ToolStripButton
    Friend WithEvents Label6 As Label
    Friend WithEvents dtpVencimento As DateTimePicker
    Friend WithEvents Label4 As Label
    Friend WithEvents txtVolume As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtFrete As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txtIcmsST As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txtTotalProduto As TextBox
    Friend WithEvents Impostos As ToolStripButton
End Class
