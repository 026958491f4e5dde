' Starts the application and holds the business-layer and model objects the form keeps as fields.
Imports Produtos.BLL
Imports Produtos.Model
Imports System.Drawing.Printing

Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment; Run blocks until the default form instance
    ''' closes.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.Run(My.Forms.CatalogoProdutos)
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Components are released only on explicit disposal, not during finalization.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

    ''' <summary>
    ''' These initializers run after MyBase.New and before InitializeComponent, so every object
    ''' exists before any control event fires.
    ''' </summary>
    Private oProdutos As New BLL.Produtos
    Private Produtos As New Model.Produtos
    Private oLinhas As New Produtos.BLL.Linhas
    Private Linhas As New Produtos.Model.ModelLinha
    Private oSetores As New Produtos.BLL.Setor
    Private Setores As New Produtos.Model.ModelSetor
    Private oMarcas As New Produtos.BLL.Marca
    Private Marcas As New Produtos.Model.Marcas
    ''' <summary>
    ''' Public and initialised to an empty string rather than Nothing.
    ''' </summary>
    Public Atualizadas As String = ""
    Private OEmpresas As New Produtos.BLL.Empresa
    Private EMpresas As New Produtos.Model.Empresa
    Private Oempresa As New Produtos.BLL.Empresa
    Private oListaDeEmpresas As New Produtos.BLL.Empresa
    Private ListaDeEmpresas As New List(Of Model.Empresa)
End Class
