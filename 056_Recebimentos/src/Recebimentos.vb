' Declares the controls and form-level state of the Recebimentos Windows Forms window, which is a
' designer-generated partial class. Its toolbar buttons, text boxes, combo boxes, date pickers and
' check boxes are WithEvents fields. Alongside them sit BLL service objects paired with Model
' instances or lists for clients, addresses, companies, Recebimento records and Agenda entries.
' The constructor builds the controls, and Dispose releases the component container. Every field
' here lives as long as the form, so values set in one handler are still there in the next.
Imports System.Net.Mail
Imports GerarBoletoApi
Imports System.Data.SqlClient
Imports System.Web

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Recebimentos
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even when disposing the component container throws,
        ' so the base form always releases its own window resources.
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects may already be finalized, so the container is only disposed on an explicit
            ' Dispose.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents, any handler declared with a Handles clause on one of these
    ''' fields is attached when the field is assigned, and detached if it is reassigned.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents FichaRecebimentos As System.Windows.Forms.ToolStripButton
    Friend WithEvents Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents btExplorarClientes As System.Windows.Forms.Button
    Friend WithEvents CheckValidadeDesconto As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOBS As System.Windows.Forms.TextBox
    Friend WithEvents txtNumDoc As System.Windows.Forms.TextBox
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ComboEmpresas As System.Windows.Forms.ComboBox
    Friend WithEvents BtnBoleto As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtContabil As System.Windows.Forms.ComboBox
    Friend WithEvents txtCCusto As System.Windows.Forms.ComboBox
    Friend WithEvents txtRepresentante As System.Windows.Forms.ComboBox
    Friend WithEvents txtVendedor As System.Windows.Forms.ComboBox
    Friend WithEvents txtVendedorComiss As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DateValidadeDesc As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtAgencia As System.Windows.Forms.TextBox
    Friend WithEvents txtBanco As System.Windows.Forms.TextBox
    Friend WithEvents txtNumBanco As System.Windows.Forms.TextBox
    Friend WithEvents txtAcrescimo As System.Windows.Forms.TextBox
    Friend WithEvents txtDesconto As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbTipoDoc As System.Windows.Forms.ComboBox
    Friend WithEvents DateVencimento As System.Windows.Forms.DateTimePicker
    Friend WithEvents DatePagamento As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateEmissão As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckPagamento As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TxtBordero As System.Windows.Forms.TextBox
    Friend WithEvents Email As System.Windows.Forms.ToolStripButton
    Friend WithEvents ail As System.Windows.Forms.Label
    Friend WithEvents txtemail As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Clientes As System.Windows.Forms.ToolStripButton
    Friend WithEvents Agendamentos As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtRepresComiss As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtnotafiscal As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtparcela As System.Windows.Forms.TextBox
    Friend WithEvents Configuração As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Despite its prefix, this is a combo box hosted in the ToolStrip, not a check box, so its
    ''' state is a selected item rather than a Checked value.
    ''' </summary>
    Friend WithEvents ChkTipoBoleto As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ComboBoleto As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtCodBarras As System.Windows.Forms.TextBox
    Friend WithEvents CheckAutoDocumento As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string operations on it do not throw
    ''' before it is assigned.
    ''' </summary>
    Dim ConnectionStringEmpresa As String = ""
    Private Parâmetro As Boolean
    ''' <summary>
    ''' Função and Novo are Public, so code outside the form can set them. Until then Função is
    ''' Nothing and Novo is False.
    ''' </summary>
    Public Função As String
    Public Novo As Boolean

    ''' <summary>
    ''' Public and Nothing until some code assigns it.
    ''' </summary>
    Public ws_mensagem As String

    '************************************************************************
    ' Cliente
    Dim OClientes As New BLL.Clientes()
    ''' <summary>
    ''' Each form instance creates its own model objects through field initializers, and these run
    ''' before the constructor body.
    ''' </summary>
    Private Cliente As New Model.Clientes()
    Dim Oendereços As New BLL.Endereços()
    Private Endereço As New Model.Endereços()

    'tabela local - empresa
    Dim Oempresa As New BLL.Empresa()
    Private Empresa As New Model.Empresa()

    'tabela central - empresa
    Dim OEmpresas As New BLL.Empresa()
    ''' <summary>
    ''' This is a separate pair of BLL and Model Empresa instances from the pair above, so state
    ''' loaded into one is not visible through the other.
    ''' </summary>
    Private EMpresas As New Model.Empresa()

    ' Recebimento
    Dim Orecebimento As New BLL.Recebimento()
    ''' <summary>
    ''' Created as an empty list rather than Nothing, so it can be enumerated or counted before
    ''' anything is loaded. Its Count starts at 0.
    ''' </summary>
    Dim Recebimento As New List(Of Model.Recebimento)


    Dim oAgenda As New BLL.Agenda()
    ''' <summary>
    ''' Like the Recebimento list, this starts empty, and oAgenda is created along with it.
    ''' </summary>
    Private Agenda As New List(Of Model.Agenda)

    '*****************************************************************************

    Dim TrimBanco, TrimConta, TrimAgencia, TrimNumOrigem As String
    ''' <summary>
    ''' contas and contador start at 0. Mês, ANo, dia, Documento, caminho and caminho2 start as
    ''' Nothing. All of them are form-level, so a value left by one operation carries into the next
    ''' unless it is reset.
    ''' </summary>
    Dim contas As Integer
    Dim contador As Integer
    Dim Mês As String
    Dim ANo As String
    Dim dia As String
    Dim Documento As String
    Dim caminho As String
    Dim caminho2 As String

    ''' <summary>
    ''' Field initializers, including every New BLL and Model object above, run before
    ''' InitializeComponent. Until InitializeComponent runs, the control fields are Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
