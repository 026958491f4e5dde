' Prints shipping labels, one page per volume, for the invoices selected in the NfeDireto grid.
' DoPrint walks the selected rows and hands each invoice to ProcessarNFe. ProcessarNFe loads the
' invoice, client, address and phone, then prints one PrintDocument per volume. Those records and
' the running volume counter are kept in shared fields, so rptProdutos, the page handler, draws
' from whatever ProcessarNFe loaded just before calling Print. The label printer name, the phone
' text and the logo path come from the settings file through Fu_le_Meuini, and the printer name
' also picks which of two layouts is drawn.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.ComponentModel
Public Class GerarEtiq
    Public OFatura As New BLL.Fatura
    Public Fatura As New Model.Fatura
    Public ocliente As New BLL.Clientes
    Public Cliente As New Model.Clientes

    Private LinhasPorPagina As Integer
    Private LinhaAtual As Integer
    Private PosiçãoDaLinha As Integer
    Private cmd As OleDbCommand
    Dim paginaAtual As Integer = 1
    ''' <summary>
    ''' Counts the volumes printed for the current invoice. It is reset to 0 for each invoice and
    ''' shown as the first number of "Volume: n/total".
    ''' </summary>
    Public NúmeroVolume As Integer
    Dim MyConnection As OleDbConnection
    Dim Leitor As OleDbDataReader
    Dim RelatorioTitulo As String
    Public PedCompra As String

    Public Sub DoPrint()
        ' An empty grid stops here before any lookup or printing.
        If NfeDireto.DataGridView1.RowCount = 0 Then
            MsgBox("Favor Selecionar Notas Fiscais.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Only selected rows are printed. ws_nota is a shared value that ProcessarNFe reads for
        ' its invoice lookup, and DoEvents lets the form repaint between invoices.
        For Each row In NfeDireto.DataGridView1.Rows
            If row.selected = True Then
                ws_nota = Trim(NfeDireto.DataGridView1.Rows(row.index).Cells("número").Value.ToString)
                Application.DoEvents()
                ProcessarNFe(ws_nota)
            End If
        Next
        ' Shown after the loop even when some invoices were skipped by an error message.
        MsgBox("Operação Concluida.", MsgBoxStyle.Information, "Garmevio")
    End Sub

    Sub ProcessarNFe(ByVal Nota As String)
        NúmeroVolume = 0
        ' The lookup uses the shared ws_nota, which DoPrint sets just before this call, rather
        ' than the Nota argument.
        Fatura = OFatura.ConsultarFaturaPorNúmero(ws_nota)
        If Fatura Is Nothing Then
            MsgBox("Nota Fiscal Não Encontrada." & ws_msgerro)
            Exit Sub
        End If
        ' Val gives 0 for an empty or non-numeric volume count, so such invoices still get one
        ' label. For "3", the loop below prints three labels numbered 1/3, 2/3 and 3/3.
        If Val(Fatura.QteVolume) = 0 Then Fatura.QteVolume = 1

        Dim LpVolume As Double = Val(Fatura.QteVolume)

        For X = 1 To LpVolume

            ' The client, address and phone are fetched again on every volume. Any missing record
            ' exits the whole invoice, so its later volumes are not printed, but DoPrint still
            ' moves on to the next selected row.
            Cliente = ocliente.ConsultarClientePorCódigo(Fatura.Cliente)
            If Cliente Is Nothing Then
                MsgBox("Cliente Não Localizado para NFe: " & Fatura.Número)
                Exit Sub
            End If

            Endereço = OEndereço.ConsultarEndereçoPorCódigo(Fatura.Cliente)
            If Endereço Is Nothing Then
                MsgBox("Endereço do Cliente Não Localizado para NFe: " & Fatura.Número)
                Exit Sub
            End If

            ' The phone record only has to exist, because rptProdutos takes the printed phone text
            ' from the settings file.
            Telefone = OTelefone.ConsultarTelefonePorCódigo(Fatura.Cliente)
            If Telefone Is Nothing Then
                MsgBox("Telefone do Cliente Não Localizado para NFe: " & Fatura.Número)
                Exit Sub
            End If

            'Seta Volume Index
            NúmeroVolume = NúmeroVolume + 1

            Dim doc As New PrintDocument
            Dim Papel As System.Drawing.Printing.PaperSize
            ' PaperSize is in hundredths of an inch, so the label page is 6 by 5.5 inches.
            Papel = New System.Drawing.Printing.PaperSize("Custom Paper Size", 600, 550)
            doc.DefaultPageSettings.PaperSize = Papel

            ' rptProdutos draws the page and never sets HasMorePages, so each document holds one
            ' label.
            AddHandler doc.BeginPrint, AddressOf Begin_Print
            AddHandler doc.PrintPage, AddressOf rptProdutos
            AddHandler doc.EndPrint, AddressOf End_Print
            Dim PPV = New PrintPreviewDialog
            Dim PrintDoc1 As New PrintDocument
            Try
                With PPV
                    .Document = doc
                    .WindowState = FormWindowState.Maximized
                    .PrintPreviewControl.Zoom = 1.0
                    .Text = ""
                    ' The printer comes from [NotaFiscal]ImpressoraEtiqueta, and rptProdutos reads
                    ' the same setting to choose its layout.
                    doc.PrinterSettings.PrinterName = Fu_le_Meuini("NotaFiscal", "ImpressoraEtiqueta", 200)
                End With

                ' A printing error is reported and ends this invoice.
                doc.Print()
            Catch ex As Exception
                ' A failed print stops the remaining volumes of this invoice, and the Finally
                ' block still disposes the dialog and both documents.
                MsgBox("Erro na Impressão da Etiqueta para NFe: " & Fatura.Número & " " & ex.Message)
                Exit Sub
            Finally
                PPV.Dispose()
                PrintDoc1.Dispose()
                doc.Dispose()
            End Try
        Next
    End Sub

    Sub Begin_Print()
        ' Resets the page counter each time a label document starts printing.
        paginaAtual = 1
    End Sub

    Sub End_Print()

    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
    End Sub

    ''' <summary>
    ''' Draws one label from the shared Fatura, Cliente, Endereço and NúmeroVolume fields, which
    ''' ProcessarNFe fills before calling Print. PrintDocument.Print runs this handler before
    ''' returning, so the values belong to the current volume. Text is placed at fixed offsets from
    ''' the page's left edge rather than from the margin bounds.
    ''' </summary>
    Public Sub rptProdutos(sender As Object, e As Printing.PrintPageEventArgs)

        ' Determine os limites da região que vamos escrever
        Dim Margem_Left As Single = e.MarginBounds.Left
        Dim Margem_Top As Single = e.MarginBounds.Top
        Dim Margem_Right As Single = e.MarginBounds.Right
        Dim Margem_Bottom As Single = e.MarginBounds.Bottom

        Dim StringCentro As New StringFormat(StringFormat.GenericDefault)
        StringCentro.Alignment = StringAlignment.Center

        Dim StringEsquerda As New StringFormat(StringFormat.GenericDefault)
        StringEsquerda.Alignment = StringAlignment.Near

        Dim StringDireita As New StringFormat(StringFormat.GenericDefault)
        StringDireita.Alignment = StringAlignment.Far

        Dim CanetaBorda As New Pen(Color.Black, 1)

        Dim FonteNormal As New Font("Calibri", 10)
        Dim FonteNegrito As New Font("Arial", 10, FontStyle.Bold)
        Dim FonteNegritoGrande As New Font("Arial", 10, FontStyle.Bold)
        Dim FonteNormalGrande As New Font("Arial", 10)
        Dim FonteTitulo As New Font("Arial", 10)
        Dim FonteNormal15 As New Font("Calibri", 15)        '15
        Dim FonteNormal20 As New Font("Calibri", 20)        '20
        Dim FonteNormal30 As New Font("Calibri", 30)   '30
        Dim FonteDescri As New Font("Lucida Sans Unicode", 10) '  10 
        Dim FonteCodigoBarra As New Font("Lucida Sans Unicode", 10) ' 10
        Dim FonteUGC As New Font("Segoe UI Semibold", 10, FontStyle.Bold) ' 10

        Dim barra As String = "--------------------------------------------"
        Dim barra2 As String = "____________________________________________________________________"

        ' The Brother QL-700 printer gets a compact large-font layout that includes the carrier.
        ' Any other printer name gets the detailed address layout with a logo.
        If Trim(Fu_le_Meuini("NotaFiscal", "impressoraetiqueta", 200)) = "Brother QL-700" Then
            Transportadora = OTransportadora.ConsultarTransportadoraPorCódigo(Fatura.Transportadora)
            e.Graphics.DrawString("NFe: " & Trim(Fatura.Número), FonteNormal30, Brushes.Black, 1, 20, StringEsquerda)
            e.Graphics.DrawString("Volume: " & Trim(NúmeroVolume) & "/" & Trim(Fatura.QteVolume), FonteNormal20, Brushes.Black, 1, 60, StringEsquerda)
            e.Graphics.DrawString(" ", FonteNormal20, Brushes.Black, 1, 80, StringEsquerda)
            e.Graphics.DrawString(Trim(Cliente.RazaoSocial), FonteNormal15, Brushes.Black, 1, 100, StringEsquerda)
            e.Graphics.DrawString(Trim(Endereço.Cidade) & " - " & Trim(Endereço.Estado), FonteNormal20, Brushes.Black, 1, 130, StringEsquerda)
            e.Graphics.DrawString("TRANSPORTADORA: ", FonteNormal15, Brushes.Black, 1, 170, StringEsquerda)

            ' A missing carrier leaves only the heading on the label.
            If Transportadora Is Nothing Then
            Else
                e.Graphics.DrawString(Transportadora.Empresa, FonteNormal15, Brushes.Black, 1, 190, StringEsquerda)
            End If
        Else

            e.Graphics.DrawString(Trim(Cliente.Sobrenome) & "  NFe: " & Trim(Fatura.Número), FonteNormal, Brushes.Black, 1, 20, StringEsquerda)
            e.Graphics.DrawString("Volume: " & Trim(NúmeroVolume) & "/" & Trim(Fatura.QteVolume), FonteNormal, Brushes.Black, 1, 35, StringEsquerda)
            e.Graphics.DrawString(Trim(Cliente.RazaoSocial), FonteNormal, Brushes.Black, 1, 50, StringEsquerda)
            e.Graphics.DrawString(Trim(Endereço.Rua) & ", " & Trim(Endereço.Numero) & ", " & Trim(Endereço.Complemento), FonteNormal, Brushes.Black, 1, 65, StringEsquerda)
            e.Graphics.DrawString(Trim(Endereço.Cidade) & " - " & Trim(Endereço.Estado), FonteNormal, Brushes.Black, 1, 80, StringEsquerda)
            ' The phone shown is the configured [NotaFiscal]ImpressoraEtiquetaFone text, not the
            ' client's number.
            e.Graphics.DrawString("Cep: " & Trim(Endereço.CEP) & "      Fone: " & Trim(Fu_le_Meuini("NotaFiscal", "ImpressoraEtiquetaFone", 200)), FonteNormal, Brushes.Black, 1, 95, StringEsquerda)
            e.Graphics.DrawString("CNPJ " & Cliente.CgcCpf & "  - IE: " & Cliente.Rg_inscr, FonteNormal, Brushes.Black, 1, 110, StringEsquerda)

            Try
                ' The logo path is the application folder joined to [NotaFiscal]LogoEtiqueta.
                ' Using releases the file after the image is drawn at 80 by 35 near the top right.
                Using img As Image = Image.FromFile(ModuloNfeDireto.App_Path & ModuloNfeDireto.Fu_le_Meuini("NotaFiscal", "LogoEtiqueta", 200))
                    e.Graphics.DrawImage(img, 235, 15, 80, 35)
                End Using
            Catch ex As Exception
                ' On a missing or unreadable logo, the text already drawn still prints. The
                ' resources are released here because Exit Sub skips the call at the end.
                MsgBox("Erro Durante Leitura do Logo, Verificar Estoque.ini, [NotaFiscal]LogoEtiqueta " & Err.Description)
                DescartarRecursos(StringCentro, StringEsquerda, StringDireita, CanetaBorda, FonteNormal, FonteNegrito, FonteNegritoGrande, FonteNormalGrande, FonteTitulo, FonteNormal15, FonteNormal20, FonteNormal30, FonteDescri, FonteCodigoBarra, FonteUGC)
                Exit Sub
            End Try

        End If
        DescartarRecursos(StringCentro, StringEsquerda, StringDireita, CanetaBorda, FonteNormal, FonteNegrito, FonteNegritoGrande, FonteNormalGrande, FonteTitulo, FonteNormal15, FonteNormal20, FonteNormal30, FonteDescri, FonteCodigoBarra, FonteUGC)
    End Sub

    ''' <summary>
    ''' Disposes each font, pen and format created by rptProdutos, in the order they are passed.
    ''' </summary>
    Private Sub DescartarRecursos(ByVal ParamArray Recursos() As IDisposable)
        For Each Recurso As IDisposable In Recursos
            Recurso.Dispose()
        Next
    End Sub

End Class
