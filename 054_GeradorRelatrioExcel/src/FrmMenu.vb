' Starts the report-generator menu form. On load it reads the company code, the user code and two
' paths from the per-user registry settings. It then loads the company list and opens that
' company's database. Next it adds a file's timestamp and the company's code and trade name to the
' window title, makes sure an output folder exists, and finally checks for pending commands. The
' fields pair a business-layer object with a model object for each entity, and hold running totals
' and paging values shared by the form's members. The company code must be read before the
' database is opened, because it is passed to AbreBancoDados.
Imports System.Net.Mail
Imports System.IO
Imports Independentsoft.Office.Spreadsheet
Imports Independentsoft.Office.Spreadsheet.Styles
Imports Independentsoft.Office.Spreadsheet.Cells
Imports System.Runtime.InteropServices
Imports Independentsoft.Office
Imports BarcodeLib.Barcode
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmMenu
    Inherits System.Windows.Forms.Form

    Public oVendedores As New Gerador_Relatório_Excel.BLL.vendedores
    Public Vendedores As New Gerador_Relatório_Excel.Model.Vendedores
    Public ws_hifem As String = "-------------------------------------------------------------------------------------------------------------------------------------------------------"
    Public ws_linha As String
    Public ws_barras As String
    Public ContaLinhas As Integer
    Public pagina As Integer
    Public TipoDataSql As String
    Public TipoBcoDados As String
    Public ImpressoraPadrão As String
    Public TítuloRelatório As String
    Public TotalVendas As Decimal
    Public TotalGeral As Decimal
    Public TotalQtde As Decimal
    Public TotalCusto As Decimal
    Public Arquivo As String
    Private oProdutos As New BLL.Produtos
    Private Produtos As New Model.Produtos
    Dim TotalPedido As Decimal
    Dim ws_peso As Decimal
    Dim ws_pesototal As Decimal
    Dim ObsPedido As String
    Dim SomaCubagem As Decimal

    Dim totalPorFilial() As String
    Dim estoque As Decimal
    Dim oVendedor As New Gerador_Relatório_Excel.BLL.vendedores
    Dim Vendedor As New Gerador_Relatório_Excel.Model.Vendedores

    Dim oTransporte As New Gerador_Relatório_Excel.BLL.Transporte
    Dim Transporte As New Gerador_Relatório_Excel.Model.Transporte

    Dim oCondpagto As New Gerador_Relatório_Excel.BLL.CondPagto
    Dim CondPagto As New Gerador_Relatório_Excel.Model.CondPagto

    Dim oRegião As New Gerador_Relatório_Excel.BLL.Região
    Dim Região As New Gerador_Relatório_Excel.Model.Região

    Dim oClientes As New Gerador_Relatório_Excel.BLL.Clientes
    Dim Clientes As New Gerador_Relatório_Excel.Model.Clientes

    Dim oEndereço As New Gerador_Relatório_Excel.BLL.Endereços
    Dim Endereço As New Gerador_Relatório_Excel.Model.Endereços

    Dim oTelefone As New Gerador_Relatório_Excel.BLL.Telefone
    Dim Telefone As New Gerador_Relatório_Excel.Model.Telefone

    Dim oPedidos As New Gerador_Relatório_Excel.BLL.Pedidos
    Dim ListadePedidos As New List(Of Gerador_Relatório_Excel.Model.Pedidos)

    Dim oPedidosItens As New Gerador_Relatório_Excel.BLL.Pedidos
    Dim ListadePedidosItens As New List(Of Gerador_Relatório_Excel.Model.Pedidos)

    Dim oPedidosVolume As New Gerador_Relatório_Excel.BLL.PedidosVolume
    Dim ListaPedidosVolume As New List(Of Gerador_Relatório_Excel.Model.PedidosVolume)

    Dim oListaDeEmpresas As New Gerador_Relatório_Excel.BLL.Empresa
    Dim ListaDeEmpresas As New List(Of Gerador_Relatório_Excel.Model.Empresa)

    Dim OFornecedor As New Gerador_Relatório_Excel.BLL.Fornecedor
    Dim Fornecedor As New Gerador_Relatório_Excel.Model.Fornecedor

    Dim NumPed As String

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' InitializeComponent creates and lays out the designer controls, so it must run before
    ''' anything touches them, including the Load handler.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs when the form first loads; any exception while reading the settings ends the whole
    ''' application before the database is opened.
    ''' </summary>
    Private Sub FrmMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Try
            'Apurar o codigo da empresa
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa")
            ' GetSetting with no default returns an empty string for a missing key instead of
            ' failing, so an absent setting reaches later steps as empty text.
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path")

        Catch
            ' End stops the process at once, so no later step of this handler runs.
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        'Carregar as Empresas
        CarregarEmpresas()
        'Abrir o Banco de Dados
        AbreBancoDados(CódigoDaEmpresa)

        ' Dir returns an empty string when the file is missing, so the title is only extended when
        ' the file exists; FileDateTime gives its last-modified time.
        If Dir(App_Path() & "planilhasexcel.ex") <> "" Then
            Dim dt As Date
            dt = FileDateTime(App_Path() & "planilhasexcel.ex")
            Me.Text = Me.Text & " - " & dt & " - Empresa " & Empresa.Código & " - " & Empresa.Fantasia
        End If

        ' The existence check only skips a redundant call, since CreateDirectory also succeeds
        ' when the folder is already there.
        If IO.Directory.Exists(App_Path() & "\arquivos") = False Then
            IO.Directory.CreateDirectory(App_Path() & "\arquivos")
        End If
        'Verificar Comandos Antigos

        VerificarComandos()
    End Sub

End Class
