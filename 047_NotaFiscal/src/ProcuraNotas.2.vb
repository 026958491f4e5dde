' Holds a BLL object beside a Model value or list for each of Fatura, ItensNota, Recebimento,
' Endereços, Estados, Empresa and Clientes, all created with each instance.
Imports BarcodeLib.Barcode
Imports System.Drawing.Printing

Partial Public Class ProcuraNotas

    Private OFatura As New Global.NotaFiscal.BLL.Fatura
    ''' <summary>
    ''' At class level Dim gives Private access, the same as the Private fields.
    ''' </summary>
    Dim fatura As New Global.NotaFiscal.Model.Fatura
    Private OListaItensNota As New Global.NotaFiscal.BLL.ItensNota
    Dim ListaItensnota As New List(Of Global.NotaFiscal.Model.ItensNota)
    Private ORecebimentos As New Global.NotaFiscal.BLL.Recebimento
    Dim Recebimentos As New List(Of Global.NotaFiscal.Model.Recebimento)
    Dim OEnredereço As New Global.NotaFiscal.BLL.Endereços
    Dim Endereço As New Global.NotaFiscal.Model.Endereços
    Dim OEstados As New Global.NotaFiscal.BLL.Estados
    Dim Estado As New Global.NotaFiscal.Model.Estados
    Dim oEmpresas As New Global.NotaFiscal.BLL.Empresa
    Dim ListaDeEmpresas As New List(Of Global.NotaFiscal.Model.Empresa)
    Dim Ocliente As New Global.NotaFiscal.BLL.Clientes
    Dim Cliente As New Global.NotaFiscal.Model.Clientes

    ''' <summary>
    ''' Field initializers run before this body, so every field already holds its object when
    ''' InitializeComponent is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
