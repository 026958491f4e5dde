' Holds the state shared across the register: one instance each of the model and business classes,
' the order items and totals that the DAO classes fill, and fields for the SAT exchange, customer
' details and error reporting.
Imports System.Data.OleDb
Imports System.IO
Module ModuloSAT

    ' Este Módulo Abrange centralmente as funcionalidades:

    ' Variáveis

    Public objLogFile As StreamWriter   'Log de Instalação e Erros do SAT..


    Public ModelProdutos As New Model_Produtos
    Public BLLProdutos As New BLL_Produtos
    Public ModelPedidoItens As New Model_PedidoItens
    Public BLLPedidoItens As New BLL_PedidoItens
    Public ModelPedidoTotais As New Model_PedidoTotais
    Public BLLPedidoTotais As New BLL_PedidoTotais
    Public NumPedido As String
    ''' <summary>
    ''' DAO_PedidoItens appends to this list and returns it by reference, so the list has to be
    ''' cleared before another order is loaded.
    ''' </summary>
    Public ListaItensDoPedido As New List(Of Model_PedidoItens)
    ''' <summary>
    ''' DAO_PedidoTotais overwrites this single instance on every successful read.
    ''' </summary>
    Public PedidoTotais As New Model_PedidoTotais
    Public numItem As Integer
    Public Reimpressao As String = "N"
    Public TotalPIS As Double
    Public TotalCOFINS As Double
    Public XML As String
    Public xmlVENDA As String
    Public xmlCANCEL As String
    Public Retorno As IntPtr
    Public RetornoEx As String
    Public rnd As New Random()
    Public NumeroSessaoAleatorio As Int32
    Public PIPES() As String
    Public ConexaoSAT As OleDbConnection
    Public SenhaSAT As String
    Public modoSAT As String
    Public cNomeCli As String
    Public cCNPJCPF As String
    Public cEndereco As String
    Public cNumero As String
    Public cComplemento As String
    Public cBairro As String
    Public cMunicipio As String
    Public cUF As String
    Public FuncaoSAT
    Public CaminhoLogoMarca As String
    Public ErroXML As Boolean
    Public MsgErro As String

End Module
