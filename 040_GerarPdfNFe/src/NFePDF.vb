Imports System.Drawing.Imaging
Imports GerarPdfNFe.Conexão
Imports GerarPdfNFe.DOC_PDF
Imports GerarPdfNFe.Model
Imports GerarPdfNFe.Util.PDF

Partial Public Class NFePDF
    ''' <summary>
    ''' Joined with no separator, so App_Path() must return a path ending in a separator for
    ''' this to name the imgDanfe folder; it is computed once per instance.
    ''' </summary>
    Private caminho As String = GeraPDFModulo.App_Path() + "imgDanfe"
    Public contadorDePag As Integer
    Public nfexml As XMLNfe
    Public NCM As String
    Public LeituraAtual As String
    Private Contador As Integer
    Private TotalItens As Integer
    Private TotalRecebimentos As Integer
    Private LinhaOBS As String
    ''' <summary>
    ''' Dim at class level makes these Private fields, so only NFePDF code can reach them.
    ''' </summary>
    Dim Produtos As New Produtos
    Dim Cliente As New Clientes
    Dim Endereço As New Endereços
    Dim Syneza As New Syneza
    Dim Estado As New Estados
    Dim Fatura As New Fatura
    Dim ListaItensNota As New List(Of ItensNota)
    Dim ListaDocRecebimentos As New List(Of Recebimento)
    Dim ItensNota As New ItensNota
    Dim Telefone As String
    Dim Recebimento As New Recebimento
    Dim Transportadora As New Transportadora

End Class
