' A thin entry point that turns an access key into a PDF. The work goes to one of three
' generators: NFePDF for the main invoice, EventoPDF for an event file, and NFCePDF for the
' consumer invoice. Each generator is handed the caller's flags for previewing and printing. Only
' the event path reads XML here, through XMLEvento, and it uses the shared ws_erro flag from
' GeraPDFModulo to stop early.
Imports GerarPdfNFe.GeraPDFModulo
Imports GerarPdfNFe.Model
Imports System.Xml.XPath


Public Class GerarPDF

    Dim caminho As String = App_Path() & "imgDanfe"
    Public contadorDePag As Int32
    Public nfexml As XMLNfe
    Public NCM As String
    Public LeituraAtual As String
    Dim Contador As Int32
    Dim TotalItens As Int32
    Dim TotalRecebimentos As Int32
    Dim LinhaOBS As String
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

    Public Sub gerarPDF(ByVal chave As String, visualizarPdf As Boolean, imprimirPdf As Boolean, ByVal NomeImpressora As String)
        Dim geraPdf As NFePDF
        geraPdf = New NFePDF()

        geraPdf.gerarPDF(chave, visualizarPdf, imprimirPdf, NomeImpressora)
    End Sub
    Public Sub gerarPDFEvento(ByVal chave As String, visualizarPdf As Boolean, imprimirPdf As Boolean, nomeImpressora As String)
        ' The flag must be reset before XMLEvento is built, because its constructor sets it to 1
        ' when the file is missing, and a failure left over from an earlier call would otherwise
        ' stop this one.
        ws_erro = 0
        Dim NfeEvento As New XMLEvento(chave)
        Dim det As Evento = NfeEvento.infEvento()
        Dim ret As RetEvento = NfeEvento.retEvento()

        ' After a failure, both readers return Nothing, so the PDF is built only when the load and
        ' both reads succeeded.
        If ws_erro = 1 Then
            Exit Sub
        End If

        Dim pdfEvento = New EventoPDF(det, ret)
        pdfEvento.gerarPDF(visualizarPdf, imprimirPdf, nomeImpressora)
    End Sub

    Public Sub gerarPDFNFC(ByVal chave As String, visualizarPdf As Boolean, imprimirPdf As Boolean)
        Dim geraPdf As NFCePDF
        geraPdf = New NFCePDF()
        ' The consumer-invoice generator is not given a printer name.
        geraPdf.gerarPDF(chave, visualizarPdf, imprimirPdf)
    End Sub
End Class
