Imports BarcodeLib.Barcode
Imports System.Drawing.Printing

Partial Public Class ProcuraNotas

    ''' <summary>
    ''' These objects are created for each form instance, before the constructor body runs.
    ''' </summary>
    Private OFatura As New NotaFiscal.BLL.Fatura
    Dim fatura As New NotaFiscal.Model.Fatura
    Private OListaItensNota As New NotaFiscal.BLL.ItensNota
    Dim ListaItensnota As New List(Of NotaFiscal.Model.ItensNota)
    Private ORecebimentos As New NotaFiscal.BLL.Recebimento
    Dim Recebimentos As New List(Of NotaFiscal.Model.Recebimento)
    Dim OEnredereço As New NotaFiscal.BLL.Endereços
    Dim Endereço As New NotaFiscal.Model.Endereços
    Dim OEstados As New NotaFiscal.BLL.Estados
    Dim Estado As New NotaFiscal.Model.Estados
    Dim oEmpresas As New NotaFiscal.BLL.Empresa
    Dim ListaDeEmpresas As New List(Of NotaFiscal.Model.Empresa)
    Dim Ocliente As New NotaFiscal.BLL.Clientes
    Dim Cliente As New NotaFiscal.Model.Clientes

    ''' <summary>
    ''' InitializeComponent must run first; until it does, every WithEvents control field is
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
