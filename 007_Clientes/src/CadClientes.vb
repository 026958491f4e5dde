' Declares the state of a Windows Forms window: public fields that other code can read and set, a
' few private values, and its controls, each marked WithEvents so that event handlers can be bound
' to them with Handles clauses.
Imports System.ServiceModel
Imports System.Data.OleDb


Partial Public Class CadClientes
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Held as a Double, so whole numbers stay exact only up to 9,007,199,254,740,992. Converting
    ''' it to an Integer such as CódigoDoCliente throws OverflowException above 2,147,483,647. CInt
    ''' also rounds halves to the even neighbour, so 2.5 becomes 2.
    ''' </summary>
    Public código As Double
    Public RelatorioTitulo As String
    ''' <summary>
    ''' Starts at 0 until something assigns it, so any code that treats pages as starting at 1 must
    ''' set it first.
    ''' </summary>
    Public paginaAtual As Integer
    Public NomeDafilial As String
    Public Atualizados As String

    'Property de Telefones

    'property de Endereços

    Public EmpresaFantasia As String

    Private CódigoDoCliente As Integer
    ''' <summary>
    ''' Kept as text rather than a Date, so whatever writes or reads it decides the format.
    ''' </summary>
    Private DataHoje As String
    ''' <summary>
    ''' Integer fields start at 0 and String fields start as Nothing, so these public values have no
    ''' content until assigned.
    ''' </summary>
    Public ws_erro As Integer
    Public ws_opçãoFone As String

    Public ws_opçãoEndereço As String

    ''' <summary>
    ''' Defaults to False.
    ''' </summary>
    Public ws_foco As Boolean
    Public ws_opção2 As String
    ''' <summary>
    ''' This declaration leaves the connection as Nothing, so it must be assigned and opened before
    ''' any command uses it.
    ''' </summary>
    Public conexao2 As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Typed as Object, so it accepts any value; its members resolve at run time only when Option
    ''' Strict is off.
    ''' </summary>
    Private Property row As Object

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TxtParâmetro2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtParâmetro1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MenuContextoPedidos As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AbrirPedido As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AbrirProduto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuContextoNotas As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AbrirNFe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmbCompras As System.Windows.Forms.ComboBox
    Friend WithEvents LblSaldoCompras As System.Windows.Forms.Label
    Friend WithEvents cmbNotasFiscais As System.Windows.Forms.ComboBox
    Friend WithEvents LblSaldoNotas As System.Windows.Forms.Label
    Friend WithEvents TabNFSe As System.Windows.Forms.TabPage
    Friend WithEvents DataGridViewNFSe As System.Windows.Forms.DataGridView
    Friend WithEvents TextHorarioRecebMercadoria As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' ToolBarButton has no Click event of its own; presses on it and on the navigation buttons
    ''' below arrive through the owning ToolBar's ButtonClick event.
    ''' </summary>
    Friend WithEvents Relatório As System.Windows.Forms.ToolBarButton
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' The dialog applies the chosen printer only to the PrintDocument set in its Document
    ''' property; the printed content comes from that document's PrintPage event.
    ''' </summary>
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents CheckBloquearFrete As System.Windows.Forms.CheckBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents CheckGerarBoleto As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtCodigoCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtSobrenome As System.Windows.Forms.TextBox
    Friend WithEvents txtNome As System.Windows.Forms.TextBox
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents BTAjuda As System.Windows.Forms.ToolBarButton
    Friend WithEvents Anterior As System.Windows.Forms.ToolBarButton
    Friend WithEvents Próximo As System.Windows.Forms.ToolBarButton
    Friend WithEvents Ultimo As System.Windows.Forms.ToolBarButton
    Friend WithEvents Primeiro As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' RadioButtons that share a parent container exclude one another, so which of these four can
    ''' be checked together depends on the containers they sit in.
    ''' </summary>
    Friend WithEvents Fem As System.Windows.Forms.RadioButton
    Friend WithEvents Fisica As System.Windows.Forms.RadioButton
    Friend WithEvents Masc As System.Windows.Forms.RadioButton
    Friend WithEvents Juridica As System.Windows.Forms.RadioButton
End Class
