' Declares the controls and working fields of a Windows Forms window that combines a three-page
' tab control, a data grid, entry boxes and combo boxes, a toolbar with a context menu, several
' print documents with their dialogs, and a serial port. Every control field is declared
' WithEvents, so any handler that names one of them in a Handles clause follows whatever instance
' the field currently holds. The private and public fields after the controls keep running totals,
' counters and text buffers between event handlers, since nothing here resets them.
Imports Pedidos.BLL
Imports Pedidos.Model
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing.Font
Imports FreteCalcular


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from anywhere in the same assembly, not just from this
    ''' form; reassigning one of these WithEvents fields detaches Handles-based handlers from the
    ''' old instance and attaches them to the new one.
    ''' </summary>
    Friend WithEvents tabelaPedidos As System.Windows.Forms.TabControl
    Friend WithEvents tbPedido1 As System.Windows.Forms.TabPage
    Friend WithEvents tbPedido2 As System.Windows.Forms.TabPage
    Friend WithEvents tbPedido3 As System.Windows.Forms.TabPage
    Friend WithEvents btnSair As System.Windows.Forms.Button
    Friend WithEvents btnLimpar As System.Windows.Forms.Button
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents picbxQuadroImagemTB1 As System.Windows.Forms.PictureBox
    Friend WithEvents cboxVendedorTB1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboxOperacaoTB1 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Lbltotal is a GroupBox container, not a Label, so text set on it appears as the group
    ''' caption.
    ''' </summary>
    Friend WithEvents Lbltotal As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalItens As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblTotalPedido As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDescPercentualTB1 As System.Windows.Forms.TextBox
    Friend WithEvents txtDescValorTB1 As System.Windows.Forms.TextBox
    Friend WithEvents txtNomeCliTB1 As System.Windows.Forms.TextBox
    Friend WithEvents txtDescriProdTB1 As System.Windows.Forms.TextBox
    Friend WithEvents txtQteEstoqueTB1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCodClienteTB1 As System.Windows.Forms.TextBox
    Friend WithEvents txtQteProdTB1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCodProdTB1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxComplemento As System.Windows.Forms.GroupBox
    Friend WithEvents txtObsTB1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' txtCondPagtoTB1 is a Label, so the user cannot type into it; only code can change its text.
    ''' </summary>
    Friend WithEvents txtCondPagtoTB1 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblNumPedTB1 As System.Windows.Forms.Label
    Friend WithEvents txtPedCliTB1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPedNumTB1 As System.Windows.Forms.TextBox
    Friend WithEvents cboxCondPagtoTB1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboxTransporteTB1 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The grid is the only DataGridView declared here.
    ''' </summary>
    Friend WithEvents DataGridviewPedido1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cbxSelecionaEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cboxValorTB1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboTipoPedido As System.Windows.Forms.ComboBox
    Friend WithEvents cmdImprimirA4 As System.Windows.Forms.Button
    Friend WithEvents cmdImprimirCupom As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lblDescontoTB1 As System.Windows.Forms.Label
    ''' <summary>
    ''' An ErrorProvider shows an icon beside whichever control it is given an error message for,
    ''' and clears it when that message is set back to empty.
    ''' </summary>
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' Two dialog and document pairs are declared; a PrintDocument raises PrintPage once per page
    ''' and keeps printing while the handler sets HasMorePages to True.
    ''' </summary>
    Friend WithEvents ImprimeCupomDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents ImprimeCupom As System.Drawing.Printing.PrintDocument
    Friend WithEvents txtComissaoVendedor As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cboxRepresentante As System.Windows.Forms.ComboBox
    Friend WithEvents txtComissaoRepresentante As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ImprimeCupomA4 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ImprimeCupomA4Dialog As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' Radio buttons placed in the same container are mutually exclusive, so only one of these four
    ''' can be checked at a time.
    ''' </summary>
    Friend WithEvents gbSituação_TB1 As System.Windows.Forms.GroupBox
    Friend WithEvents radioNão_Aprovado_TB1 As System.Windows.Forms.RadioButton
    Friend WithEvents radioAtualizado_TB1 As System.Windows.Forms.RadioButton
    Friend WithEvents radioAprovado_TB1 As System.Windows.Forms.RadioButton
    Friend WithEvents radioEm_Aberto_TB1 As System.Windows.Forms.RadioButton
    Friend WithEvents lblProcuraProdutos As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents lblProcuraCLientes As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents lblProcuraTransportadora As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents lblCaixa As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    ''' <summary>
    ''' txtTESTE is a ComboBox, not a TextBox.
    ''' </summary>
    Friend WithEvents txtTESTE As System.Windows.Forms.ComboBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    ''' <summary>
    ''' Both pickers always hold a date value; a DateTimePicker has no empty state unless its
    ''' ShowCheckBox option is used.
    ''' </summary>
    Friend WithEvents DataEntrega As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataPedido As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents ComboStatus1 As System.Windows.Forms.ComboBox
    Friend WithEvents LimparTransporte1 As System.Windows.Forms.Label
    Friend WithEvents LimparCondições1 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents cboxTabelaTB1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents TxtDescrição2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxDataEntrega As System.Windows.Forms.CheckBox
    Friend WithEvents LblClassificação As System.Windows.Forms.Label
    Friend WithEvents BtnColetor As System.Windows.Forms.Button
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Two separate ToolTip components are declared, and each keeps its own tip text per control.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtPesoBruto As System.Windows.Forms.TextBox
    Friend WithEvents TxtVolumes As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    ''' <summary>
    ''' SerialPort raises DataReceived on a worker thread rather than the UI thread, so any handler
    ''' that touches controls has to marshal the call with Invoke or BeginInvoke.
    ''' </summary>
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    ''' <summary>
    ''' The context menu holds the item commands, and a grid or other control only shows it once it
    ''' is assigned as that control's ContextMenuStrip.
    ''' </summary>
    Friend WithEvents MenuContextoPedidos As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ExcluirItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FaturarItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button2 As System.Windows.Forms.Button
    ''' <summary>
    ''' ToolStripButton clicks raise Click just like ordinary buttons; ComboVolume is hosted in the
    ''' strip as a ToolStripComboBox.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ProcurarPedidos As System.Windows.Forms.ToolStripButton
    Friend WithEvents IncluirVolumes As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExcluirVolumes As System.Windows.Forms.ToolStripButton
    Friend WithEvents ComboVolume As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents BtnCalcularFrete As System.Windows.Forms.ToolStripButton
    Friend WithEvents FaturarTodos As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents AbrirKitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents configuração As System.Windows.Forms.ToolStripButton
    Friend WithEvents Relatórios As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TxtCustoPedido As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TxtCubagem As System.Windows.Forms.TextBox
    Friend WithEvents balança As System.Windows.Forms.ToolStripButton
    Friend WithEvents TxtPeso As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ComboFormaPag As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Two more PrintDocuments, each with its own PrintPage event, beside the cupom pair above.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents lblIcmsST As System.Windows.Forms.Label
    ''' <summary>
    ''' txtIcmsST and txtTotalComImposto are Labels, so these amounts are shown read-only.
    ''' </summary>
    Friend WithEvents txtIcmsST As System.Windows.Forms.Label
    Friend WithEvents lblICMSSTTotal As System.Windows.Forms.Label
    Friend WithEvents txtTotalComImposto As System.Windows.Forms.Label
    Friend WithEvents FenraNo As System.Windows.Forms.ToolStripButton
    Friend WithEvents Welranex As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtOrdemDeCompra As System.Windows.Forms.TextBox

#Region "Declaração Variável"
    ''' <summary>
    ''' Holds Nothing until assigned, so string operations on it before assignment would raise
    ''' NullReferenceException.
    ''' </summary>
    Private CodigoEmpresa As String

    '###################   OBJETOS   ####################


    Private ws_preço As Decimal
    ''' <summary>
    ''' Decimal keeps base-10 amounts exact, so money sums avoid the rounding drift of Double; all
    ''' three fields start at 0.
    ''' </summary>
    Private ws_valor As Decimal
    Private ws_qte As Decimal
    ''' <summary>
    ''' Tabela starts as Nothing.
    ''' </summary>
    Private Tabela As String

    '###############  Totais do pedido ##################################
    Dim ws_pesototal As Decimal
    ''' <summary>
    ''' Dim at class level declares a Private field, the same as the Private fields around it; total
    ''' starts at 0 and is never reset here.
    ''' </summary>
    Dim total As Decimal

    ''' <summary>
    ''' These Public integer fields start at 0 and can be changed by any code holding a reference to
    ''' the form, so their values between pages depend on every writer.
    ''' </summary>
    Public LinhaAtual As Integer
    Public LinhasPorPagina As Integer

    ' *** FINAL DAS DECLARAÇÕES DE VARIÁVEL ***

    '############   Declaração de Variáveis da impressão ###############
    Private strImpressao As String
#End Region

#Region "VariaveisImpressao"
    ''' <summary>
    ''' Both counters start at 0 and keep their value across calls until code resets them, so
    ''' repeated runs accumulate unless cleared first.
    ''' </summary>
    Private ContaItensDoPedido As Integer
    Private ContaItens As Integer

    ''' <summary>
    ''' Four integer spacing values, all 0 until assigned.
    ''' </summary>
    Private espaço1 As Integer
    Private espaço2 As Integer
    Private espaço3 As Integer
    Private espaço4 As Integer
    ''' <summary>
    ''' Text buffers for printing that stay Nothing until set.
    ''' </summary>
    Private ws_impresso As String
    Private ws_linha As String
    ''' <summary>
    ''' Decimal accumulators, 0 until summed into.
    ''' </summary>
    Private TotalPedido As Decimal
    Private totalQte As Decimal
    ''' <summary>
    ''' Dim gives TipoPedido Private access, like the fields beside it.
    ''' </summary>
    Dim TipoPedido As String
#End Region

#Region "PropriedadesPublicas"
    ''' <summary>
    ''' A public Decimal that other code can read or overwrite directly; its value persists between
    ''' calls.
    ''' </summary>
    Public ws_totitem As Decimal

    ''' <summary>
    ''' Defaults to False until set.
    ''' </summary>
    Public Agrupamento As Boolean

    ''' <summary>
    ''' nPedido is a String, so leading zeros and non-numeric characters are kept exactly as
    ''' assigned; it is Nothing until set.
    ''' </summary>
    Public nPedido As String

    ''' <summary>
    ''' Public String, Nothing until assigned.
    ''' </summary>
    Public CodBarras As String

#End Region

End Class
