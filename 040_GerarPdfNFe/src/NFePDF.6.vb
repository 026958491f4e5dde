' Works out how many pages the item list needs, empties the image working folder, and reads the
' list of installed printers. ContadordePaginas reads the shared item count
' GeraPDFModulo.TotaldeItens and writes the result to GeraPDFModulo.TotaldePaginas, so the count
' must be set before the call. deletaArquivosDaPastaDeImagem removes every file it can from the
' imgDanfe folder under GeraPDFModulo.App_Path. ImpressoraNFCe loops over the printers known to
' System.Drawing.Printing.
Imports System.Drawing.Printing
Imports Reports
Imports MessagingToolKit.QRCode.Codec
Imports System.IO
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports BarcodeLib

Partial Public Class NFePDF

    ''' <summary>
    ''' Maps the item count to a page count: the first page takes up to 38 items and each later page
    ''' takes 45 more, so the band limits are 38, 83, 128 and so on up to 1073.
    ''' </summary>
    Private Sub ContadordePaginas()
        ' Reset first, so an item count above 1073 matches no branch and leaves the page count at
        ' 0.
        GeraPDFModulo.TotaldePaginas = 0

        ' Zero or negative counts also fall here and give one page. Example: 100 items is above 83
        ' and at most 128, so the result is 3 (38 + 45 + 45 = 128).
        If GeraPDFModulo.TotaldeItens <= 38 Then
            GeraPDFModulo.TotaldePaginas = "1"
        ElseIf GeraPDFModulo.TotaldeItens > 38 And GeraPDFModulo.TotaldeItens <= 83 Then
            GeraPDFModulo.TotaldePaginas = "2"
        ElseIf GeraPDFModulo.TotaldeItens > 83 And GeraPDFModulo.TotaldeItens <= 128 Then
            GeraPDFModulo.TotaldePaginas = "3"
        ElseIf GeraPDFModulo.TotaldeItens > 128 And GeraPDFModulo.TotaldeItens <= 173 Then
            GeraPDFModulo.TotaldePaginas = "4"
        ElseIf GeraPDFModulo.TotaldeItens > 173 And GeraPDFModulo.TotaldeItens <= 218 Then
            GeraPDFModulo.TotaldePaginas = "5"
        ElseIf GeraPDFModulo.TotaldeItens > 218 And GeraPDFModulo.TotaldeItens <= 263 Then
            GeraPDFModulo.TotaldePaginas = "6"
        ElseIf GeraPDFModulo.TotaldeItens > 263 And GeraPDFModulo.TotaldeItens <= 308 Then
            GeraPDFModulo.TotaldePaginas = "7"
        ElseIf GeraPDFModulo.TotaldeItens > 308 And GeraPDFModulo.TotaldeItens <= 353 Then
            GeraPDFModulo.TotaldePaginas = "8"
        ElseIf GeraPDFModulo.TotaldeItens > 353 And GeraPDFModulo.TotaldeItens <= 398 Then
            GeraPDFModulo.TotaldePaginas = "9"
        ElseIf GeraPDFModulo.TotaldeItens > 398 And GeraPDFModulo.TotaldeItens <= 443 Then
            GeraPDFModulo.TotaldePaginas = "10"
        ElseIf GeraPDFModulo.TotaldeItens > 443 And GeraPDFModulo.TotaldeItens <= 488 Then
            GeraPDFModulo.TotaldePaginas = "11"
        ElseIf GeraPDFModulo.TotaldeItens > 488 And GeraPDFModulo.TotaldeItens <= 533 Then
            GeraPDFModulo.TotaldePaginas = "12"
        ElseIf GeraPDFModulo.TotaldeItens > 533 And GeraPDFModulo.TotaldeItens <= 578 Then
            GeraPDFModulo.TotaldePaginas = "13"
        ElseIf GeraPDFModulo.TotaldeItens > 578 And GeraPDFModulo.TotaldeItens <= 623 Then
            GeraPDFModulo.TotaldePaginas = "14"
        ElseIf GeraPDFModulo.TotaldeItens > 623 And GeraPDFModulo.TotaldeItens <= 668 Then
            GeraPDFModulo.TotaldePaginas = "15"
        ElseIf GeraPDFModulo.TotaldeItens > 668 And GeraPDFModulo.TotaldeItens <= 713 Then
            GeraPDFModulo.TotaldePaginas = "16"
        ElseIf GeraPDFModulo.TotaldeItens > 713 And GeraPDFModulo.TotaldeItens <= 758 Then
            GeraPDFModulo.TotaldePaginas = "17"
        ElseIf GeraPDFModulo.TotaldeItens > 758 And GeraPDFModulo.TotaldeItens <= 803 Then
            GeraPDFModulo.TotaldePaginas = "18"
        ElseIf GeraPDFModulo.TotaldeItens > 803 And GeraPDFModulo.TotaldeItens <= 848 Then
            GeraPDFModulo.TotaldePaginas = "19"
        ElseIf GeraPDFModulo.TotaldeItens > 848 And GeraPDFModulo.TotaldeItens <= 893 Then
            GeraPDFModulo.TotaldePaginas = "20"
        ElseIf GeraPDFModulo.TotaldeItens > 893 And GeraPDFModulo.TotaldeItens <= 938 Then
            GeraPDFModulo.TotaldePaginas = "21"
        ElseIf GeraPDFModulo.TotaldeItens > 938 And GeraPDFModulo.TotaldeItens <= 983 Then
            GeraPDFModulo.TotaldePaginas = "22"
        ElseIf GeraPDFModulo.TotaldeItens > 983 And GeraPDFModulo.TotaldeItens <= 1028 Then
            GeraPDFModulo.TotaldePaginas = "23"
        ElseIf GeraPDFModulo.TotaldeItens > 1028 And GeraPDFModulo.TotaldeItens <= 1073 Then
            ' Last band, 1029 to 1073 items, gives 24 pages.
            GeraPDFModulo.TotaldePaginas = "24"
        End If

    End Sub
    ''' <summary>
    ''' Empties the imgDanfe folder under App_Path.
    ''' </summary>
    Private Sub deletaArquivosDaPastaDeImagem()
        Try
            Dim arquivoACopiar As String()
            Dim i As Integer
            ReDim arquivoACopiar(-1)
            ' A missing folder raises DirectoryNotFoundException, which is an IOException, so it
            ' lands in the outer handler and no files are touched.
            arquivoACopiar = System.IO.Directory.GetFiles(GeraPDFModulo.App_Path & "\imgDanfe", "*.*")
            For i = 0 To arquivoACopiar.Length - 1
                Try
                    ' Each file is deleted on its own, so one locked or read-only file does not
                    ' stop the rest.
                    System.IO.File.Delete(arquivoACopiar(i))
                Catch ex As Exception
                    ' A failure on a single file is only written to debug output.
                    Debug.Print(ex.Message)
                End Try
            Next i
        Catch ex As IO.IOException
            ' Only IO errors from listing the folder reach the user. Other exception types are not
            ' caught here.
            MsgBox(ex.Message)
        End Try
    End Sub
End Class

Public Class ImpressoraNFCe

    Function selecionarImpressoraPorNome() As String
        Dim impressora As String
        Dim myprintDoc As New PrintDocument
        ' Holds the last index, not the count, so the loop runs from 0 through the final printer.
        ' With no printers installed it is -1 and the loop does not run.
        Dim PrinterCount As Integer = PrinterSettings.InstalledPrinters.Count - 1
        Dim InstalledPrinters As PrinterSettings.StringCollection = PrinterSettings.InstalledPrinters
        For i = 0 To PrinterCount
        Next i
        InstalledPrinters = Nothing
        Return impressora

    End Function
End Class
