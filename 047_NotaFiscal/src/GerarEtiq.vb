' Prints shipping labels for the invoices selected in the ProcuraNotas grid, one label page per
' volume. DoPrint walks the selected rows and hands each invoice number to ProcessarNFe.
' ProcessarNFe loads the invoice, client, address and phone into the class fields, sizes the page,
' and picks one of three PrintPage handlers by the configured label printer name. The handlers
' draw from those shared fields rather than from parameters, so the fields must be filled before
' each Print call. rptProdutos2 and rptProdutos3 also make a Code 39 barcode of order and volume,
' save it under the barras folder and draw it on the label.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Threading
Imports System.ComponentModel
Imports BarcodeLib

Public Class GerarEtiq

    ''' <summary>
    ''' Each BLL object does a lookup and returns the Model instance kept in the field next to it.
    ''' ProcessarNFe fills the Model fields and the print handlers read them.
    ''' </summary>
    Public OFatura As New BLL.Fatura
    Public Fatura As New Model.Fatura
    Public ocliente As New BLL.Clientes
    Public Cliente As New Model.Clientes
    Public OEndereço As New BLL.Endereços
    Public Endereço As New Model.Endereços
    Public OTelefone As New BLL.Telefone
    Public Telefone As New Model.Telefone

    Public OTransportadora As New BLL.Transporte
    Public Transportadora As New Model.Transporte

    ''' <summary>
    ''' Volume being printed. It is reset to 0 per invoice and incremented before each label, so it
    ''' runs from 1 to QteVolume. It is printed as "Volume: n/total" and added to the barcode text.
    ''' </summary>
    Public NúmeroVolume As Integer
    Public PedCompra As String
    ' Código de Treinamento de Impressão Simples
    Dim LinhasPorPagina As Integer
    Dim LinhaAtual As Integer
    Dim PosiçãoDaLinha As Integer
    ''' <summary>
    ''' Barcode image that rptProdutos2 and rptProdutos3 load back from figura and draw at the top
    ''' of the label.
    ''' </summary>
    Dim logo As Image
    ''' <summary>
    ''' Full path of the barcode JPG for the current order and volume, e.g.
    ''' barras\ConfBARRAS-1234-2.JPG for order 1234, volume 2.
    ''' </summary>
    Dim figura As String
    Dim cmd As OleDbCommand

    ''' <summary>
    ''' Set back to 1 by Begin_Print at the start of every print job.
    ''' </summary>
    Dim paginaAtual As Integer = 1

    Dim MyConnection As OleDbConnection
    Dim Leitor As OleDbDataReader

    Dim RelatorioTitulo As String

    ''' <summary>
    ''' Address lines rebuilt on each barcode label page: street plus number, then complement, city
    ''' and state.
    ''' </summary>
    Dim LinhaEndereço1 As String
    Dim LinhaEndereço2 As String

    Sub DoPrint()

        ' An empty grid stops here. A grid with rows but none selected skips the loop and still
        ' shows the completion message.
        If ProcuraNotas.DataGridViewProcuraProduto.RowCount = 0 Then
            MsgBox("Favor Selecionar Notas Fiscais.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        For Each obj In ProcuraNotas.DataGridViewProcuraProduto.Rows
            If obj.selected = True Then
                ' Stores the trimmed "número" cell in ws_nota, which ProcessarNFe reads for its
                ' invoice lookup.
                ws_nota = Trim(ProcuraNotas.DataGridViewProcuraProduto.Rows(obj.index).Cells("número").Value.ToString)
                ' Lets the form repaint between invoices, since every label prints on this same
                ' thread.
                Application.DoEvents()
                ' A lookup or print error inside ProcessarNFe only ends that invoice; the loop
                ' goes on with the next selected row.
                ProcessarNFe(ws_nota)
            End If
        Next

        MsgBox("Operação Concluida.", MsgBoxStyle.Information, "Garmevio")

    End Sub

    Sub ProcessarNFe(ByVal Nota As String)

        If Directory.Exists(App_Path() + "barras") Then
            Directory.CreateDirectory(App_Path() + "\barras")
        End If

        ' Reset per invoice so that each invoice's labels count from 1.
        NúmeroVolume = 0

        ' The lookup uses ws_nota, which DoPrint set to the same value it passed in as Nota.
        Fatura = OFatura.ConsultarFaturaPorNúmero(ws_nota)
        If Fatura Is Nothing Then
            MsgBox("Nota Fiscal Não Encontrada.")
            Exit Sub
        End If

        ' Val gives 0 for an empty or non-numeric volume count, so such invoices still get one
        ' label.
        If Val(Fatura.QteVolume) = 0 Then
            Fatura.QteVolume = 1
        End If

        ' One pass per volume. With QteVolume 3, NúmeroVolume becomes 1, 2 and 3, and the labels
        ' read 1/3, 2/3 and 3/3. The client, address and phone are queried again on every pass.
        For x As Double = 1 To Val(Fatura.QteVolume)

            Cliente = ocliente.ConsultarClientePorCódigo(Fatura.Cliente)
            If Cliente Is Nothing Then
                MsgBox("Cliente Não Localizado para NFe: " + Fatura.Número)
                ' Exit Sub here leaves the remaining volumes of this invoice unprinted.
                Exit Sub
            End If

            ' EnderecoEntrega set to S (any case, surrounding spaces ignored) prints the delivery
            ' address. Any other value uses the commercial address.
            If Fu_le_Meuini("NotaFiscal", "EnderecoEntrega", 3).Trim.ToUpper = "S" Then
                Endereço = OEndereço.ConsultarEndereçoPorCódigo(Fatura.Cliente, "ENTREGA")
            Else
                Endereço = OEndereço.ConsultarEndereçoPorCódigo(Fatura.Cliente, "COMERCIAL")
            End If

            If Endereço Is Nothing Then
                MsgBox("Endereço do Cliente Não Localizado para NFe: " + Fatura.Número)
                ' Only the missing-address case sets ws_erro.
                ws_erro = 1
                Exit Sub
            End If

            Telefone = OTelefone.ConsultarTelefonePorCódigo(Fatura.Cliente)
            If Telefone Is Nothing Then
                MsgBox("Telefone do Cliente Não Localizado para NFe: " + Fatura.Número)
                Exit Sub
            End If
            NúmeroVolume = NúmeroVolume + 1
            ' A fresh PrintDocument per volume makes each label its own one-page print job with
            ' its own handlers.
            Dim objDocument As New PrintDocument()

            ' Ajustando tamanho da etiqueta 10x7 = Altura x Largura
            If Val(Fu_le_Meuini("NotaFiscal", "impressoraetiqueta-Largura", 10)) > 0 Then
                ' PaperSize takes hundredths of an inch. The fallback 600 x 550 is 6 x 5.5 inches
                ' and applies when the configured width is missing, zero or non-numeric.
                Dim papelEtiqueta As New PaperSize("Custom Paper Size", Val(Fu_le_Meuini("NotaFiscal", "impressoraetiqueta-Largura", 10)), Val(Fu_le_Meuini("NotaFiscal", "impressoraetiqueta-Altura", 10)))
                objDocument.DefaultPageSettings.PaperSize = papelEtiqueta
            Else
                Dim papelEtiqueta As New PaperSize("Custom Paper Size", 600, 550)
                objDocument.DefaultPageSettings.PaperSize = papelEtiqueta
            End If

            ' Relaxed delegate conversion lets the parameterless Begin_Print and End_Print
            ' subscribe to events that pass sender and args.
            AddHandler objDocument.BeginPrint, AddressOf Begin_Print

            ' The trimmed printer name must match exactly, including case, to pick the Brother or
            ' Zebra layout. Any other name gets rptProdutos3.
            If Trim$(Fu_le_Meuini("NotaFiscal", "impressoraetiqueta", 200)) = "Brother QL-700" Then
                AddHandler objDocument.PrintPage, AddressOf rptProdutos
            ElseIf Trim$(Fu_le_Meuini("NotaFiscal", "impressoraetiqueta", 200)) = "ZDesigner TLP 2844" Then
                AddHandler objDocument.PrintPage, AddressOf rptProdutos2
            Else ' copymate
                AddHandler objDocument.PrintPage, AddressOf rptProdutos3
            End If
            AddHandler objDocument.EndPrint, AddressOf End_Print

            Dim objPreview As New PrintPreviewDialog()
            Dim shareDoc As New PrintDocument()

            Try
                objPreview.Document = objDocument
                objPreview.WindowState = FormWindowState.Maximized

                With objPreview

                    .PrintPreviewControl.Zoom = 1
                    .Text = ""

                    ' Comando para buscar impressora no arquivo estoque.ini
                    objDocument.PrinterSettings.PrinterName =
                                 Fu_le_Meuini("NotaFiscal", "ImpressoraEtiqueta", 200)
                End With
                ' Print raises BeginPrint, PrintPage and EndPrint. Those handlers read Fatura,
                ' Cliente, Endereço and NúmeroVolume as set in this pass.
                objDocument.Print()
            Catch ex As Exception
                ' A print failure shows the message, and the loop moves on to the next volume.
                MsgBox("Erro: " & Err.Description)
            End Try

        Next

    End Sub

    ''' <summary>
    ''' Subscribed to BeginPrint by ProcessarNFe for every label document.
    ''' </summary>
    Sub Begin_Print()
        paginaAtual = 1
    End Sub

    Sub End_Print()
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)

    End Sub


    ''' <summary>
    ''' PrintPage handler for the Brother QL-700: large invoice number, volume count, company name,
    ''' city/state and carrier. Positions are in the printer's default hundredths of an inch, so y =
    ''' 20 sits 0.2 inch down.
    ''' </summary>
    Sub rptProdutos(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim leftMargin As Single = e.MarginBounds.Left
        Dim topMargin As Single = e.MarginBounds.Top
        Dim rightMargin As Single = e.MarginBounds.Right
        Dim bottomMargin As Single = e.MarginBounds.Bottom


        Dim centroFormato As New StringFormat(StringFormat.GenericDefault)
        centroFormato.Alignment = StringAlignment.Center

        Dim EsquerdaFormato As New StringFormat(StringFormat.GenericDefault)
        EsquerdaFormato.Alignment = StringAlignment.Near

        Dim DireitaFormato As New StringFormat(StringFormat.GenericDefault)
        DireitaFormato.Alignment = StringAlignment.Far

        Dim lapis As New Pen(Color.Black, 1)

        Dim courierfont As New Font("Calibri", 10)
        Dim courierfontB As New Font("Arial", 10, FontStyle.Bold)
        Dim courierfontTitle As New Font("Arial", 10, FontStyle.Bold)

        Dim courierFontEncabezado As New Font("Arial", 10)
        Dim courierFontCeldas As New Font("Arial", 10)

        Dim courierfontG As New Font("Calibri", 15)
        Dim courierfontGG As New Font("Calibri", 20)
        Dim courierfontGGG As New Font("Calibri", 30)
        Dim courierFontMotivoSobs As New Font("Lucida Sans Unicode", 10)
        Dim courierfontGGGG As New Font("Lucida Sans Unicode", 10)
        Dim courierfontSinal As New Font("Segoe UI Semibold", 10, FontStyle.Bold)

        ' The printer name is read again at print time to choose between the two layouts below.
        If Trim$(Fu_le_Meuini("NotaFiscal", "impressoraetiqueta", 200)) = "Brother QL-700" Then
            ' A missing carrier only drops the name line under TRANSPORTADORA; the rest of the
            ' label still prints.
            Transportadora = OTransportadora.ConsultarTransportePorCódigo(Fatura.Transportadora)

            e.Graphics.DrawString("NFe: " & Trim(Fatura.Número), courierfontGGG, Brushes.Black, 1, 20, EsquerdaFormato)
            e.Graphics.DrawString("Volume: " & Trim(NúmeroVolume) + "/" & Trim(Fatura.QteVolume), courierfontGG, Brushes.Black, 1, 60, EsquerdaFormato)

            e.Graphics.DrawString(" ", courierfontGG, Brushes.Black, 1, 80, EsquerdaFormato)

            e.Graphics.DrawString(Trim(Cliente.RazaoSocial), courierfontG, Brushes.Black, 1, 100, EsquerdaFormato)

            e.Graphics.DrawString(Trim(Endereço.Cidade) + " - " & Trim(Endereço.Estado), courierfontGG, Brushes.Black, 1, 130, EsquerdaFormato)

            e.Graphics.DrawString("TRANSPORTADORA: ", courierfontG, Brushes.Black, 1, 170, EsquerdaFormato)
            If Not Transportadora Is Nothing Then
                e.Graphics.DrawString(Transportadora.Empresa, courierfontG, Brushes.Black, 1, 190, EsquerdaFormato)
            End If

        Else
            ' Address layout with a sender line and a logo taken from the LogoEtiqueta setting,
            ' which is appended to the application path.
            e.Graphics.DrawString(Trim(Cliente.Sobrenome) & "  NFe: " & Trim(Fatura.Número), courierfont, Brushes.Black, 1, 20, EsquerdaFormato)
            e.Graphics.DrawString("Volume: " & Trim(NúmeroVolume) + "/" & Trim(Fatura.QteVolume), courierfont, Brushes.Black, 1, 35, EsquerdaFormato)

            e.Graphics.DrawString(Trim(Cliente.RazaoSocial), courierfont, Brushes.Black, 1, 50, EsquerdaFormato)

            e.Graphics.DrawString(Trim(Endereço.Rua) + ", " & Trim(Endereço.Numero) + ", " & Trim(Endereço.Complemento), courierfont, Brushes.Black, 1, 65, EsquerdaFormato)

            e.Graphics.DrawString(Trim(Endereço.Cidade) + " - " & Trim(Endereço.Estado), courierfont, Brushes.Black, 1, 80, EsquerdaFormato)
            e.Graphics.DrawString("Cep: " & Trim(Endereço.CEP) + " - CNPJ " & Cliente.CgcCpf & "  - IE: " & Cliente.Rg_inscr, courierfont, Brushes.Black, 1, 95, EsquerdaFormato)
            e.Graphics.DrawString("Remetente: 12.345.678/0001-90 - Fone: " & Trim(Fu_le_Meuini("NotaFiscal", "ImpressoraEtiquetaFone", 200)), courierfont, Brushes.Black, 1, 110, EsquerdaFormato)
            ' The logo is drawn last, so a missing or unreadable file shows the message but the
            ' text already drawn still prints.
            Try
                Dim img As Image = Image.FromFile(App_Path() + Fu_le_Meuini("NotaFiscal", "LogoEtiqueta", 200))
                e.Graphics.DrawImage(img, 235, 15, 80, 35)
                ' Disposing releases the file that Image.FromFile keeps open.
                img.Dispose()
            Catch ex As Exception
                MsgBox("Erro Durante Leitura do Logo, Verificar Estoque.ini, [NotaFiscal]LogoEtiqueta " & Err.Description)
            End Try
        End If

    End Sub

    Sub rptProdutos2(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim centroFormato As New StringFormat(StringFormat.GenericDefault)
        centroFormato.Alignment = StringAlignment.Center

        Dim EsquerdaFormato As New StringFormat(StringFormat.GenericDefault)
        EsquerdaFormato.Alignment = StringAlignment.Near

        Dim DireitaFormato As New StringFormat(StringFormat.GenericDefault)
        DireitaFormato.Alignment = StringAlignment.Far

        Dim lapis As New Pen(Color.Black, 1)

        Dim courierfont As New Font("Calibri", 12)
        Dim courierfontB As New Font("Arial", 10, FontStyle.Bold)
        Dim courierfontTitle As New Font("Arial", 10, FontStyle.Bold)

        Dim courierFontEncabezado As New Font("Arial", 10)
        Dim courierFontCeldas As New Font("Arial", 10)

        Dim courierfontG As New Font("Calibri", 15)
        Dim courierfontGG As New Font("Calibri", 20)
        Dim courierfontGGG As New Font("Calibri", 30)
        Dim courierFontMotivoSobs As New Font("Lucida Sans Unicode", 10)
        Dim courierfontGGGG As New Font("Lucida Sans Unicode", 10)
        Dim courierfontSinal As New Font("Segoe UI Semibold", 10, FontStyle.Bold)

        ' Each of the three Thread.Sleep calls in this handler blocks for two seconds, which adds
        ' six seconds to every label.
        Thread.Sleep(2000)
        If Not Directory.Exists(App_Path() + "\barras") Then
            Directory.CreateDirectory(App_Path() + "\barras")
        End If

        ' Order 1234, volume 2 gives barras\ConfBARRAS-1234-2.JPG. The name changes per volume, so
        ' each label has its own file.
        figura = App_Path() & "barras\ConfBARRAS-" + Fatura.Pedido + "-" & NúmeroVolume & ".JPG"
        Try
            ' Delete errors are swallowed. If the old file stays locked, SaveImage below fails and
            ' the outer Catch reports it.
            If File.Exists(figura) Then
                File.Delete(figura)
            End If
        Catch ex As Exception

        End Try
        Thread.Sleep(2000)
        Try
            ' The Code 39 text is order and volume joined by a hyphen, e.g. 1234-2. The 200 x 150
            ' image is also shown in ProcuraNotas.PictureBox1.
            Dim b As New Barcode(Fatura.Pedido + "-" & NúmeroVolume, TYPE.CODE39)
            ProcuraNotas.PictureBox1.Image = b.Encode(TYPE.CODE39, Fatura.Pedido + "-" & NúmeroVolume, 200, 150)
            b.SaveImage(figura, SaveTypes.JPG)
            Dim fs As New FileStream(figura, FileMode.Open)

            Dim br As New BinaryReader(fs)

            br.Close()
            fs.Close()

            fs = Nothing
            ' Read through a stream, mapped like the program's other files; it keeps the file locked while this Image is alive.
            logo = Image.FromStream(New FileStream(figura, FileMode.Open))

            b = Nothing
        Catch ex As Exception
            MsgBox("Erro ao gerar código de barras para NFe: " & Fatura.Número & " - " & ex.Message, MsgBoxStyle.Critical)
            ' On any barcode error the handler returns before drawing, so that label page prints
            ' blank.
            Exit Sub
        End Try

        ' Running y position: the image at 20 (50 tall), then text lines at 30, 50, 75, 95, 115,
        ' 135, 155 and 175.
        Dim Totallinhas As Integer = 0

        ' Rua "Rua A" and Numero "10" give "Rua A, 10". Empty parts still keep their separators.
        LinhaEndereço1 = Trim(Endereço.Rua) + ", " & Trim(Endereço.Numero)
        LinhaEndereço2 = Trim(Endereço.Complemento) + " - " & Trim(Endereço.Cidade) + " - " & Trim(Endereço.Estado)

        Thread.Sleep(2000)
        Totallinhas = Totallinhas + 20
        e.Graphics.DrawImage(logo, 10, Totallinhas, 200, 50)

        Totallinhas = Totallinhas + 10
        e.Graphics.DrawString("Volume: " & Trim(NúmeroVolume) + "/" & Trim(Fatura.QteVolume), courierfont, Brushes.Black, 275, Totallinhas, EsquerdaFormato)


        Totallinhas = Totallinhas + 20
        e.Graphics.DrawString("NFe: " & Trim(Fatura.Número), courierfont, Brushes.Black, 275, Totallinhas, EsquerdaFormato)

        Totallinhas = Totallinhas + 25
        e.Graphics.DrawString(Trim(Cliente.RazaoSocial), courierfont, Brushes.Black, 15, Totallinhas, EsquerdaFormato)

        Totallinhas = Totallinhas + 20
        e.Graphics.DrawString(Trim(Cliente.Sobrenome), courierfont, Brushes.Black, 15, Totallinhas, EsquerdaFormato)

        Totallinhas = Totallinhas + 20
        e.Graphics.DrawString(LinhaEndereço1, courierfont, Brushes.Black, 15, Totallinhas, EsquerdaFormato)

        Totallinhas = Totallinhas + 20
        e.Graphics.DrawString(LinhaEndereço2, courierfont, Brushes.Black, 15, Totallinhas, EsquerdaFormato)

        Totallinhas = Totallinhas + 20
        ' The phone printed is the ImpressoraEtiquetaFone setting, not the client's Telefone
        ' record.
        e.Graphics.DrawString("Cep: " & Trim(Endereço.CEP) + "      Fone: " & Trim(Fu_le_Meuini("NotaFiscal", "ImpressoraEtiquetaFone", 200)), courierfont, Brushes.Black, 15, Totallinhas, EsquerdaFormato)

        Totallinhas = Totallinhas + 20
        e.Graphics.DrawString("CNPJ " & Cliente.CgcCpf & "  - IE: " & Cliente.Rg_inscr, courierfont, Brushes.Black, 15, Totallinhas, EsquerdaFormato)

    End Sub

    ''' <summary>
    ''' Default PrintPage handler for any other printer. It repeats the barcode steps of
    ''' rptProdutos2 without the pauses and uses a tighter layout that adds the sender line.
    ''' </summary>
    Sub rptProdutos3(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim leftMargin As Single = e.MarginBounds.Left
        Dim topMargin As Single = e.MarginBounds.Top
        Dim rightMargin As Single = e.MarginBounds.Right
        Dim bottomMargin As Single = e.MarginBounds.Bottom


        Dim centroFormato As New StringFormat(StringFormat.GenericDefault)
        centroFormato.Alignment = StringAlignment.Center

        Dim EsquerdaFormato As New StringFormat(StringFormat.GenericDefault)
        EsquerdaFormato.Alignment = StringAlignment.Near

        Dim DireitaFormato As New StringFormat(StringFormat.GenericDefault)
        DireitaFormato.Alignment = StringAlignment.Far

        Dim lapis As New Pen(Color.Black, 1)

        Dim courierfont As New Font("Calibri", 10)
        Dim courierfontB As New Font("Arial", 10, FontStyle.Bold)
        Dim courierfontTitle As New Font("Arial", 10, FontStyle.Bold)

        Dim courierFontEncabezado As New Font("Arial", 10)
        Dim courierFontCeldas As New Font("Arial", 10)

        Dim courierfontG As New Font("Calibri", 15)
        Dim courierfontGG As New Font("Calibri", 20)
        Dim courierfontGGG As New Font("Calibri", 30)
        Dim courierFontMotivoSobs As New Font("Lucida Sans Unicode", 10)
        Dim courierfontGGGG As New Font("Lucida Sans Unicode", 10)
        Dim courierfontSinal As New Font("Segoe UI Semibold", 10, FontStyle.Bold)


        If Not Directory.Exists(App_Path() + "\barras") Then
            Directory.CreateDirectory(App_Path() + "\barras")
        End If

        ' Uses the same per-order, per-volume file name as rptProdutos2, so both layouts write to
        ' the same file.
        figura = App_Path() & "barras\ConfBARRAS-" + Fatura.Pedido + "-" & NúmeroVolume & ".JPG"
        Try
            If File.Exists(figura) Then
                File.Delete(figura)
            End If
        Catch ex As Exception

        End Try

        Try
            Dim b As New Barcode(Fatura.Pedido + "-" & NúmeroVolume, TYPE.CODE39)
            ProcuraNotas.PictureBox1.Image = b.Encode(TYPE.CODE39, Fatura.Pedido + "-" & NúmeroVolume, 200, 150)
            b.SaveImage(figura, SaveTypes.JPG)
            Dim fs As New FileStream(figura, FileMode.Open)

            Dim br As New BinaryReader(fs)

            br.Close()
            fs.Close()

            fs = Nothing
            logo = Image.FromStream(New FileStream(figura, FileMode.Open))

            b = Nothing
        Catch ex As Exception
            MsgBox("Erro ao gerar código de barras para NFe: " & Fatura.Número & " - " & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try

        ' y runs 30 (barcode 200 x 30, with the volume beside it at x = 230), then 42, 57, 69, 81,
        ' 93, 105 and 117.
        Dim Totallinhas As Integer = 0

        LinhaEndereço1 = Trim(Endereço.Rua) + ", " & Trim(Endereço.Numero)
        LinhaEndereço2 = Trim(Endereço.Complemento) + " - " & Trim(Endereço.Cidade) + " - " & Trim(Endereço.Estado)

        Totallinhas = Totallinhas + 30
        e.Graphics.DrawImage(logo, 1, Totallinhas, 200, 30)

        e.Graphics.DrawString("Volume: " & Trim(NúmeroVolume) + "/" & Trim(Fatura.QteVolume), courierfont, Brushes.Black, 230, Totallinhas, EsquerdaFormato)

        Totallinhas = Totallinhas + 12
        e.Graphics.DrawString("NFe: " & Trim(Fatura.Número), courierfont, Brushes.Black, 230, Totallinhas, EsquerdaFormato)

        Totallinhas = Totallinhas + 15
        e.Graphics.DrawString(Trim(Cliente.RazaoSocial), courierfont, Brushes.Black, 1, Totallinhas, EsquerdaFormato)

        Totallinhas = Totallinhas + 12
        e.Graphics.DrawString(Trim(Cliente.Sobrenome), courierfont, Brushes.Black, 1, Totallinhas, EsquerdaFormato)

        Totallinhas = Totallinhas + 12
        e.Graphics.DrawString(LinhaEndereço1, courierfont, Brushes.Black, 1, Totallinhas, EsquerdaFormato)

        Totallinhas = Totallinhas + 12
        e.Graphics.DrawString(LinhaEndereço2, courierfont, Brushes.Black, 1, Totallinhas, EsquerdaFormato)

        Totallinhas = Totallinhas + 12
        ' Postcode, client CNPJ/CPF and state registration share one line here.
        e.Graphics.DrawString("Cep: " & Trim(Endereço.CEP) + " - CNPJ " & Cliente.CgcCpf & "  - IE: " & Cliente.Rg_inscr, courierfont, Brushes.Black, 1, Totallinhas, EsquerdaFormato)

        Totallinhas = Totallinhas + 12
        e.Graphics.DrawString("Remetente: 12.345.678/0001-90 - Fone: " & Trim(Fu_le_Meuini("NotaFiscal", "ImpressoraEtiquetaFone", 200)), courierfont, Brushes.Black, 1, Totallinhas, EsquerdaFormato)

    End Sub

End Class
