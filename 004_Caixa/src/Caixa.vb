' Declares the shared state of the Caixa Windows form: paired business-layer objects and model
' records or lists, file and folder path strings, working values for discounts, taxes and item
' totals, and the controls declared WithEvents so the form's Handles clauses can attach to them.
' The control fields have no initializer, so each stays Nothing until assigned. The constructor
' makes a single call to InitializeComponent, so control setup happens there before any other code
' in the form runs.
Imports MessagingToolkit.QRCode.Codec
Imports MessagingToolkit.QRCode.Codec.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Caixa.NFe.AppTeste
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Caixa
    Inherits System.Windows.Forms.Form


    Dim bllXmlNota As BllNFe.MontarNota
    Dim CaminhoXML As String

    Dim ImprimeSAT As Boolean
    Dim ListaDeErros As String
    Dim Utilidades As New Utils

    ''' <summary>
    ''' Typed Double, unlike the Decimal money fields below, so comparing it with those values needs
    ''' a conversion between the two types.
    ''' </summary>
    Private ws_MaiorPedido As Double

    ''' <summary>
    ''' OPedidos and OPedido further down are separate instances, and ListaDePedidos and
    ''' ListaDePedidos2 each start as empty lists.
    ''' </summary>
    Public OPedidos As New BLL.Pedidos
    Public ListaDePedidos As New List(Of Model.Pedidos)
    Public ListaDePedidos2 As New List(Of Model.Pedidos)

    Public OPedido As New BLL.Pedidos
    Public ListaPedido As New List(Of Model.Pedidos)
    Public OCliente As New BLL.Clientes
    Public Cliente As New Model.Clientes
    Public OEndereço As New BLL.Endereços
    Public Endereço As New Model.Endereços
    Public oProduto As New BLL.Produtos
    Public Produto As New Model.Produtos
    Public oRegras As New BLL.Regras
    Public Regras As New List(Of Model.Regras)

    Public oFormaDePagto As New BLL.FormaPagto
    Public FormaDePagto As New Model.FormaPagto

    Public oCaixaNFCe As New BLL.Caixa
    ''' <summary>
    ''' Has no New, so it is Nothing until a list is assigned, unlike Caixax, which starts as an
    ''' empty list.
    ''' </summary>
    Public CaixaNFCe As List(Of Model.Caixa)

    Public oUsuarios As New BLL.usuario
    Public Usuarios As New Model.usuarios

    ''' <summary>
    ''' oempresas/Empresas and oempresa/Empresa are two independent object pairs; data loaded into
    ''' one pair is not seen through the other.
    ''' </summary>
    Public oempresas As New BLL.Empresa
    Public Empresas As New Model.Empresa

    Public oempresa As New BLL.Empresa
    Public Empresa As New Model.Empresa

    ''' <summary>
    ''' Together with oCaixaNFCe this gives three separate BLL.Caixa instances, each holding its own
    ''' state.
    ''' </summary>
    Public oCaixa As New BLL.Caixa
    Public oCaixax As New BLL.Caixa
    Public Caixax As New List(Of Model.Caixa)
    ''' <summary>
    ''' A single Dim line declares every name in it as String, and each of these paths starts as
    ''' Nothing.
    ''' </summary>
    Public PathEntNfe, PathLog, PathLogs, PathSaiNfe, PathCFe As String
    Public pathAcbrMonitor, ArquivoIniACBR, VL_FileNameACBR As String

    Public ws_linha As String
    ''' <summary>
    ''' Every Decimal field in this block starts at zero, so totals and rates built from them start
    ''' from zero unless they are assigned first.
    ''' </summary>
    Public ws_DescontoTotal As Decimal
    Public ws_Item As Decimal
    Public ws_SomatorioDescontos As Decimal
    Public ws_DescontoRateado As Decimal
    Public ws_Regras As Boolean
    Public ws_TotItem As Decimal
    Public ws_PercRateioDesconto As Decimal
    Public ws_imposto As Decimal
    Public ws_percIcms As Decimal
    Public ImpressoraPadrão As String
    Public DescontoPedido As Decimal
    Public CodRetirada As String
    Public CodNota As String
    Public ItensDesconto As Integer
    Public Analitico As Boolean
    Public ws_cfop As String
    Public ws_cst As String
    ''' <summary>
    ''' Starts as an empty list; adding to it without clearing it first keeps entries from earlier
    ''' use.
    ''' </summary>
    Public ws_lctoDesconto As New List(Of String)
    Public ws_descontoTroca As Decimal
    ''' <summary>
    ''' Has no New, so it must be assigned a list before Add or a loop over it is used.
    ''' </summary>
    Private ListaItensParaRemover As List(Of String)
    Public ArquivoLog As String
    Public LInhaLog As String

    Public ws_DescontoUnitário As Decimal


    ''' <summary>
    ''' Starts at zero and is declared next to the counter only by name; Timer1 below is a separate
    ''' control field.
    ''' </summary>
    Private Contagem_Timer As Integer = 0

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdSATCFe As System.Windows.Forms.Button
    Friend WithEvents BtnReceber As System.Windows.Forms.Button
    Friend WithEvents BtnAtualizar As System.Windows.Forms.Button
    Friend WithEvents btnLançamentos As System.Windows.Forms.Button
    Friend WithEvents btnSair As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelValorTotal As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents dgvProdutos As System.Windows.Forms.DataGridView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Labelrecebimento As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents BtnTodos As System.Windows.Forms.Button
    Friend WithEvents BtnDoDia As System.Windows.Forms.Button
    Friend WithEvents BtnBaixados As System.Windows.Forms.Button
    Friend WithEvents cbxSelecionaEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSegundaVia As System.Windows.Forms.Button
    Friend WithEvents cmdAbreCaixa As System.Windows.Forms.Button
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmdCFe As System.Windows.Forms.Button
    Friend WithEvents cmdConfigCaixa As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cmdRelatorios As Button
    ''' <summary>
    ''' Like every control field here, it is Nothing until InitializeComponent assigns it, so no
    ''' event from it can arrive before the constructor has run.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents totrows As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents DataDoCaixa As DateTimePicker
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents LabelStatus As Label
    Friend WithEvents Label14 As Label

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
