' Prints shipping labels for the invoices selected in the ProcuraNotas grid, one label for each
' volume of each invoice. The print button checks the printer setting and the selection, then for
' each selected row loads the invoice, customer, address and phone into form fields and calls
' ImprimirEtiqueta. For every volume, that method encodes "number-volume" as a CODE39 barcode,
' saves it as a JPG in the barras folder and calls PrintDocument1.Print. The PrintPage handler
' reads that JPG back and draws it with the shared fields, so the fields must be set before each
' print and the JPG is the only path the barcode takes between the two methods.
Option Explicit On

Public Class FrmEtiquetas
    Public fnt As Font
    Public fntPeq As Font
    Public fntPreço As Font
    Public fntTexto As Font
    Public fntTexto2 As Font
    Public fontenegrito As Font
    Public logo As Image
    Public logotipo As Image
    Public Linha1, linha2, linha3 As Integer
    Public coluna1, coluna2, coluna3 As Integer
    Private Centralizado As StringFormat = New StringFormat(StringFormat.GenericDefault)
    ''' <summary>
    ''' CresceDireita is passed to every DrawString below; with GenericDefault's near alignment,
    ''' text starts at the given x and grows to the right.
    ''' </summary>
    Private CresceDireita As StringFormat = New StringFormat(StringFormat.GenericDefault)
    Private CresceEsquerda As StringFormat = New StringFormat(StringFormat.GenericDefault)
    Public oempresas As New BLL.Empresa
    Public empresas As New Model.Empresa


    Private oFatura As New BLL.Fatura
    Private Fatura As New Model.Fatura

    Private oCliente As New BLL.Clientes
    Private cliente As New Model.Clientes

    Private oEndereço As New BLL.Endereços
    Private Endereço As New Model.Endereços


    Private oTelefone As New BLL.Telefone
    Private Telefone As New Model.Telefone

    Private LinhaEndereço1 As String
    Private LinhaEndereço2 As String
    ''' <summary>
    ''' Current volume number. ImprimirEtiqueta sets it before each print, and PrintPage reads it to
    ''' draw "Volume: n/total".
    ''' </summary>
    Private NúmeroVolume As Integer

    ''' <summary>
    ''' Creates the barras folder the barcode JPG is saved into and loads the company record,
    ''' falling back to code "1".
    ''' </summary>
    Private Sub Etiquetas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtQtde.Text = 1
        If System.IO.Directory.Exists(App_Path() & "\barras") = False Then
            System.IO.Directory.CreateDirectory(App_Path() & "\barras")
        End If
        empresas = CType(oempresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa), Model.Empresa)
        If empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            empresas = CType(oempresas.ConsultarEmpresaPorCódigo("1"), Model.Empresa)
            ' If the fallback is also missing, End terminates the whole application.
            If empresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If
        End If
    End Sub

    Private Sub BtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrint.Click

        fntPeq = New Font("Arial Narrow", 7)
        fnt = New Font("Arial Narrow", 10)
        fntPreço = New Font("Arial Narrow", 12)
        fntTexto = New Font("Arial Narrow", 20)
        fntTexto2 = New Font("Arial Narrow", 20)

        If txtQtde.Text.Trim = "" Then txtQtde.Text = 1

        ' The printer name comes from section "produtos", key "ImpressoraCodBarras"; if it is
        ' blank, the method stops before anything is printed.
        If Global.NotaFiscal.Fu_le_Meuini("produtos", "ImpressoraCodBarras", 200).Trim = "" Then
            MsgBox("Configurar nome da impressora em cofigurações do produto.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        NúmeroVolume = 0


        If ProcuraNotas.DataGridViewProcuraProduto.RowCount = 0 Then
            MsgBox("Favor Selecionar Notas Fiscais.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Image.FromFile keeps the file locked until disposed, so the previous logo is released
        ' before it is loaded again.
        If logotipo IsNot Nothing Then logotipo.Dispose()
        If System.IO.File.Exists(App_Path() & "\logotipo.jpg") Then
            logotipo = Image.FromFile(App_Path() & "\logotipo.jpg")
        Else
            logotipo = Nothing
        End If

        ' Only selected rows are printed, and each row's "número" cell holds the invoice number.
        For Each rw In ProcuraNotas.DataGridViewProcuraProduto.Rows

            If rw.selected = True Then

                ws_nota = Trim(ProcuraNotas.DataGridViewProcuraProduto.Rows(CInt(rw.index)).Cells("número").Value.ToString)
                System.Windows.Forms.Application.DoEvents()


                Fatura = CType(oFatura.ConsultarFaturaPorNúmero(ws_nota), Model.Fatura)
                ' A missing invoice leaves with Exit Sub, which skips the cleanup and close below.
                ' A missing customer, address or phone leaves with Exit For, which reaches them.
                ' Labels already printed for earlier rows stay printed either way.
                If Fatura Is Nothing Then
                    MsgBox("Nota Fiscal Não Encontrada.")
                    Exit Sub
                End If


                cliente = CType(oCliente.ConsultarClientePorCódigo(CStr(Fatura.Cliente)), Model.Clientes)

                If cliente Is Nothing Then
                    MsgBox("Cliente Não Localizado para NFe: " & Fatura.Número)
                    Exit For
                End If

                ' A trimmed, case-insensitive "S" selects the ENTREGA address; any other value
                ' selects COMERCIAL.
                If Fu_le_Meuini("NotaFiscal", "EnderecoEntrega", 3).Trim.ToUpper = "S" Then
                    Endereço = CType(oEndereço.ConsultarEndereçoPorCódigo(CStr(Fatura.Cliente), "ENTREGA"), Model.Endereços)
                Else
                    Endereço = CType(oEndereço.ConsultarEndereçoPorCódigo(CStr(Fatura.Cliente), "COMERCIAL"), Model.Endereços)
                End If

                If Endereço Is Nothing Then
                    MsgBox("Endereço do Cliente Não Localizado para NFe: " & Fatura.Número)
                    ws_erro = 1
                    Exit For
                End If

                Telefone = CType(oTelefone.ConsultarTelefonePorCódigo(CStr(Fatura.Cliente)), Model.Telefone)
                If Telefone Is Nothing Then
                    MsgBox("Telefone do Cliente Não Localizado para NFe: " & Fatura.Número)
                    Exit For
                End If

                ' Example: Rua "Rua A" and Numero "10" give "Rua A, 10". An empty Complemento
                ' makes the second line start with " - ".
                LinhaEndereço1 = Trim(Endereço.Rua) & ", " & Trim(Endereço.Numero)
                LinhaEndereço2 = Trim(Endereço.Complemento) & " - " & Trim(Endereço.Cidade) & " - " & Trim(Endereço.Estado)

                ImprimirEtiqueta()
            End If

        Next
        ' Releases the locks on the last barcode image and the logo.
        If logo IsNot Nothing Then logo.Dispose()
        If logotipo IsNot Nothing Then logotipo.Dispose()
        logotipo = Nothing

        ' The form closes after the loop, whether or not every selected row was printed.
        Cursor = Cursors.Default
        Me.Close()

    End Sub

    Sub ImprimirEtiqueta()

        coluna1 = 10
        coluna2 = 150
        coluna3 = 280

        Linha1 = 1

        ' Val returns 0 for zero or non-numeric text, so such an invoice still prints one label.
        ' With QteVolume "3" on invoice 123, the barcodes are "123-1", "123-2" and "123-3".
        If Val(Fatura.QteVolume) = 0 Then Fatura.QteVolume = 1

        For i = 1 To Val(Fatura.QteVolume)

            NúmeroVolume = CInt(i)
            ' logo holds the barcode JPG open from the previous page. Disposing it releases the
            ' file so SaveImage can overwrite it.
            If logo IsNot Nothing Then logo.Dispose()
            Try

                Dim B As New BarcodeLib.Barcode(Fatura.Número & "-" & NúmeroVolume, BarcodeLib.TYPE.CODE39)
                ' Also shows a 200x150 rendering of the barcode on the form.
                PicCodebar.Image = B.Encode(BarcodeLib.TYPE.CODE39, Fatura.Número & "-" & NúmeroVolume, 200, 150)
                'Você tem que dizer aqui o caminho onde será salvo o código de barras gerado com a extensão .jpg. OBRIGATÓRIO ter permissões de gravação no disco.
                B.SaveImage(App_Path() & "\BARRAS\barras.jpg", BarcodeLib.SaveTypes.JPG)


                ' Opening with FileMode.Open throws into the Catch if the saved file is missing or
                ' cannot be opened. The save path and this path differ only in letter case, which
                ' names the same file on Windows.
                Dim fs As New IO.FileStream(App_Path() & "\BARRAS\BARRAS.JPG", IO.FileMode.Open)
                Dim b1 As New IO.BinaryReader(fs)
                b1.Close()
                fs.Close()
                fs = Nothing


                B = Nothing
            Catch ex As Exception
                MsgBox("Erro ao gerar código de barras para NFe: " & Fatura.Número & " - " & ex.Message, MsgBoxStyle.Critical)
                ' Stops the remaining volumes of this invoice only; the caller's loop goes on to
                ' the next selected row.
                Exit Sub
            End Try

            PrintDocument1.PrinterSettings.PrinterName = Global.NotaFiscal.Fu_le_Meuini("produtos", "ImpressoraCodBarras", 200).Trim
            ' Print raises PrintPage, which reads NúmeroVolume, Fatura, cliente, Endereço and the
            ' address lines as they are at this moment.
            PrintDocument1.Print()
            NúmeroVolume = NúmeroVolume + 1

        Next

    End Sub
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        If logotipo IsNot Nothing Then logotipo.Dispose()
        If System.IO.File.Exists(App_Path() & "\logotipo.jpg") Then
            logotipo = Image.FromFile(App_Path() & "\logotipo.jpg")
        Else
            logotipo = Nothing
        End If

        ' This handle stays open until the next volume or the end of BtnPrint_Click disposes it.
        logo = Image.FromFile(App_Path() & "\BARRAS\BARRAS.JPG")

        Dim ImagemBarras As System.Drawing.Image = System.Drawing.Image.FromFile(App_Path() & "\BARRAS\BARRAS.JPG")

        Dim imagerect As New RectangleF(50, 50, 150, 150)

        ' The barcode is stretched to 250x50 at (10,10), so it spans x 10–260 and y 10–60.
        e.Graphics.DrawImage(ImagemBarras, 10, 10, 250, 50)
        ImagemBarras.Dispose()

        ' Rows start at y=20 and step by 20, giving 20, 40, …, 160. Volume and NFe sit at x=275,
        ' right of the barcode.
        Linha = CStr(20)
        e.Graphics.DrawString("Volume: " & (Trim(NúmeroVolume) & "/" & Trim(Fatura.QteVolume)), fnt, Brushes.Black, 275, CSng(Linha), CresceDireita)

        Linha = CStr(CDbl(Linha) + 20)
        e.Graphics.DrawString("NFe: " & Trim(Fatura.Número), fnt, Brushes.Black, 275, CSng(Linha), CresceDireita)

        Linha = CStr(CDbl(Linha) + 20)
        ' From y=60 on, the lines start at x=15, just below the barcode's bottom edge.
        e.Graphics.DrawString(Trim(cliente.RazaoSocial), fnt, Brushes.Black, 15, CSng(Linha), CresceDireita)

        Linha = CStr(CDbl(Linha) + 20)
        e.Graphics.DrawString(Trim(cliente.Sobrenome), fnt, Brushes.Black, 15, CSng(Linha), CresceDireita)

        Linha = CStr(CDbl(Linha) + 20)
        e.Graphics.DrawString(Me.LinhaEndereço1, fnt, Brushes.Black, 15, CSng(Linha), CresceDireita)

        Linha = CStr(CDbl(Linha) + 20)
        e.Graphics.DrawString(Me.LinhaEndereço2, fnt, Brushes.Black, 15, CSng(Linha), CresceDireita)

        Linha = CStr(CDbl(Linha) + 20)
        ' The phone shown comes from the "ImpressoraEtiquetaFone" setting, not from the Telefone
        ' record loaded for the customer.
        e.Graphics.DrawString("Cep: " & Trim(Endereço.CEP) & "      Fone: " & Trim(Global.NotaFiscal.Fu_le_Meuini("NotaFiscal", "ImpressoraEtiquetaFone", 200)), fnt, Brushes.Black, 15, CSng(Linha), CresceDireita)

        Linha = CStr(CDbl(Linha) + 20)
        e.Graphics.DrawString("CNPJ " & cliente.CgcCpf & "  - IE: " & cliente.Rg_inscr, fnt, Brushes.Black, 15, CSng(Linha), CresceDireita)

    End Sub

    ''' <summary>
    ''' Closes the form without printing.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
        Exit Sub
    End Sub
End Class
