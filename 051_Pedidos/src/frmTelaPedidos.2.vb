' Sets up the orders form and holds its working state. The constructor builds the designer
' controls, and Dispose releases the designer component container before the base form. The fields
' pair a business-layer object with a model object or list for each entity, such as orders,
' quotes, clients and addresses. Two decimal totals, a print preview dialog, a print document and
' a hyphen separator string complete the shared state.
Imports Pedidos.Model
Imports FreteCalcular
Imports System.ServiceModel
Imports System.Drawing.Printing

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even if releasing the component container
        ' throws.
        Try
            ' When disposing is False the call comes from the finalizer, so the managed components
            ' are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

#Region "CARREGAR FRM"


#End Region

#Region "Menu"

#End Region

#Region "Metodos privado"

    Public EMpresas As New Model.Empresa
    ''' <summary>
    ''' Each business-layer object here sits next to a model instance or list for the same entity.
    ''' </summary>
    Private Opedidos As New BLL.Pedidos
    Dim ListadePedidos As New List(Of Model.Pedidos)

    Private ORetira As New BLL.Retira
    Dim ListaDeRetira As New List(Of Model.Retira)

    Private OOrça_Itens As New BLL.Orça_Itens
    Dim ListaOrçaItens As New List(Of Model.Orça_Itens)

    Private OOrçamento As New BLL.Orçamentos
    Dim ListaOrçamento As New Model.Orçamentos

    Private OWpedidos As New BLL.WPedidos
    Dim WListadePedidos As New List(Of Model.WPedidos)

    Public OClientes As New BLL.Clientes
    Public Clientes As New Model.Clientes

    Public OEndereço As New BLL.Endereços
    Public Endereço As New Model.Endereços

    Private OProdutos As New BLL.Produtos
    Dim Produtos As New Model.Produtos

    Private Otelefone As New BLL.Telefone
    Dim Telefones As New Model.Telefone

    Public OEmpresas As New BLL.Empresa
    Public Empresa As New Model.Empresa

    Dim ORegião As New BLL.Região
    Dim Região As New Model.Região

    Dim OStatusDoPedido As New BLL.StatusPedido
    Dim StatusDoPedido As New Model.StatusPedido

    Dim Oestados As New BLL.Estados
    Dim Estados As New Model.Estados

    Dim Oendereços As New BLL.Endereços
    Dim Endereços As New Model.Endereços

    Dim OVendedores As New BLL.vendedores
    Dim Vendedores As New Model.Vendedores

    Dim OlogGarmevio As New BLL.Log
    Dim LogGarmevio As New Model.Log

    Dim oCaixa As New BLL.Caixa
    Dim Caixa As New List(Of Model.Caixa)

    ''' <summary>
    ''' Both totals start at zero when the form is created.
    ''' </summary>
    Dim totalCubagem As Decimal = 0
    Dim TotalDesconto As Decimal = 0

    ''' <summary>
    ''' One preview dialog and one print document are created with the form.
    ''' </summary>
    Dim printPreview As New Windows.Forms.PrintPreviewDialog
    Dim pd As New PrintDocument

#End Region

    ''' <summary>
    ''' A fixed line of hyphens.
    ''' </summary>
    Public ws_hifem As String = "---------------------------------------------------------------------------------------------------------------------------"

End Class
