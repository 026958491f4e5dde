' Prints product labels and numbered tickets for the product shown on the CatalogoProdutos form,
' reading that form's text boxes directly. On load, the form fills the supplier list from the
' fornecedores table, finds the company record and restores the saved default format from the ini
' file. When printing, it builds a barcode image file, loads it into the shared logo field and
' sets positions and fonts in fields; for most formats it then calls PrintDocument1.Print once per
' copy, and the PrintPage handler draws the layout picked by the format combo's text. Two Argox
' formats instead go through ImprimeACBR, which writes a text command file and copies it into the
' folder named by PathAcBrNfeMonitor. The form closes after every print run, so each opening
' serves one job.
Imports System.IO
Imports System.Data.OleDb
Imports System.data.OleDb.OleDbDataAdapter
Imports System.Drawing.Printing

Public Class FrmEtiquetas
    ''' <summary>
    ''' Fonts are created in BtnPrint_Click and only read in PrintPage, so each font must be
    ''' assigned before PrintDocument1.Print is called.
    ''' </summary>
    Public fnt As Font
    Public fntPeq As Font
    Public fntPeqdescr As Font
    Public fntPreço As Font
    Public fntTexto As Font
    Public fntTexto2 As Font
    Public fntTexto16 As Font
    Public fntTexto18 As Font
    Public fntTexto40 As Font
    Public fntTexto80 As Font
    ''' <summary>
    ''' Barcode image loaded from the BARRAS-*.JPG file. It keeps that file locked until it is
    ''' disposed at the end of BtnPrint_Click.
    ''' </summary>
    Public logo As Image
    ''' <summary>
    ''' Optional logotipo.jpg from the application folder. It is Nothing when the file is absent,
    ''' and every PrintPage use checks for that first.
    ''' </summary>
    Public logotipo As Image
    ''' <summary>
    ''' Vertical start for the A4 grid. PrintPage adds 200 to it for each row, so BtnPrint_Click
    ''' must reset it before every page.
    ''' </summary>
    Public Linha1 As Integer
    Public linha2 As Integer
    Public linha3 As Integer
    ''' <summary>
    ''' Horizontal label origins, set per format in BtnPrint_Click and read by PrintPage; the Argox
    ''' cases shadow coluna1 with a local value.
    ''' </summary>
    Public coluna1 As Integer
    Public coluna2 As Integer
    Public coluna3 As Integer
    ''' <summary>
    ''' Number drawn on the current ticket. BtnPrint_Click seeds it from txtSenhaInicial and adds
    ''' one after each page.
    ''' </summary>
    Public contadorSenhas As Integer
    Public oempresas As New BLL.Empresa
    ''' <summary>
    ''' Company record drawn on the Argox and Zebra 1-column labels. Load guarantees it is not
    ''' Nothing, or the application ends.
    ''' </summary>
    Public empresas As New Model.Empresa

    Private oFornecedor As New BLL.Fornecedor
    ''' <summary>
    ''' Starts as an empty New Model.Fornecedor and is replaced only when the user picks a supplier.
    ''' The Argox layouts therefore decide whether to draw the supplier line from the combo's text,
    ''' not from this field being Nothing.
    ''' </summary>
    Private fornecedor As New Model.Fornecedor
    ''' <summary>
    ''' True while Load binds the supplier combo, so the selection handler ignores the change events
    ''' that binding and the reset to -1 raise.
    ''' </summary>
    Private carrega As Boolean
    ''' <summary>
    ''' CresceDireita is passed to DrawString for the DYMO 28x89 layout; GenericDefault gives the
    ''' standard left-aligned layout.
    ''' </summary>
    Dim Centralizado As New StringFormat(StringFormat.GenericDefault)
    Dim CresceDireita As New StringFormat(StringFormat.GenericDefault)
    Dim CresceEsquerda As New StringFormat(StringFormat.GenericDefault)

    ''' <summary>
    ''' Runs the supplier lookup for each user selection. If the code is not found, the user is told
    ''' and fornecedor becomes Nothing, and the Argox layouts then skip the supplier line.
    ''' </summary>
    Private Sub ComboFornecedor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboFornecedor.SelectedIndexChanged
        If carrega= true then exit sub
        fornecedor = oFornecedor.ConsultarFornecedorPorCódigo(ComboFornecedor.SelectedValue)
        If fornecedor is nothing then
            Msgbox("Fornecedor não catalogado.",vbinformation)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Shows the starting-number box only for the ticket format. Load also triggers this when it
    ''' restores a saved default that matches a list item.
    ''' </summary>
    Private Sub ComboFormato_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboFormato.SelectedIndexChanged
        If ComboFormato.text="Bematech - Senhas" Then
            txtSenhaInicial.Visible =True
            Label4.Visible = True
        else
            txtSenhaInicial.Visible =false
            Label4.Visible = false
        end if
    End Sub

    ''' <summary>
    ''' Saves the current format text as the default. Etiquetas_Load reads it back from the same ini
    ''' section and key.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        if msgbox("Definir a etiqueta " & ComboFormato.text & " como padrão ?",vbyesno+vbquestion)=vbyes then
            EscreveIni("produtos", "etiquetapadrao", ComboFormato.text)
            msgbox("padrão atualizado.",vbinformation)
        End if
    End Sub

    ''' <summary>
    ''' Prepares the form: validates the barcode against the product code, ensures the barras folder
    ''' exists, resolves the company, binds suppliers and restores the default format, in that
    ''' order.
    ''' </summary>
    Private Sub Etiquetas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtQtde.Text = 1
        txtBarcode.Text = CatalogoProdutos.txtCodBarras.Text.Trim
        ' A barcode starting with "2" must carry the product code in characters 8 to 12. For
        ' barcode 2000123000456, Mid(…,8,5) is "00045", so txtCodigo must read exactly "00045";
        ' "45" fails, because this is a string comparison. Shorter barcodes just yield a shorter
        ' or empty Mid result.
        If Mid(txtBarcode.Text,1,1)="2" And Mid(txtBarcode.Text,8,5) <> CatalogoProdutos.txtCodigo.Text.Trim Then
            msgbox("Atenção! código de barras não confere com código do produto, verificar.",vbcritical)
            Me.Close
            Exit Sub
        End If

            'VERIFICA PASTA ONDE SÃO GERADOS OS CODIGOS DE BARRAS
        If Not Directory.Exists(App_Path() & "\barras") Then Directory.CreateDirectory(App_Path() & "\barras")

        ' Falls back to company 1 if the configured company is missing. If that is missing too,
        ' End stops the whole application instead of leaving empresas as Nothing for PrintPage.
        empresas=oempresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        if empresas is nothing then
            Msgbox("Empresa " &  CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).",vbCritical)
            empresas=oempresas.ConsultarEmpresaPorCódigo(1)
            if empresas is nothing then
                Msgbox("Empresa " &  CódigoDaEmpresa & " não localizada.",vbCritical)
                End
            end if
        end if
        ' Raised before binding, because setting DataSource and then SelectedIndex each fire
        ' SelectedIndexChanged; cleared only after the reset to -1.
        carrega=true
        Conexao = New OleDbConnection(connectionstring)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        ' Only the three supplier columns the combo and PrintPage need are loaded: razao for
        ' display and codigo as the value passed to ConsultarFornecedorPorCódigo.
        MySql = " select forn_razao,forn_cgc,forn_codigo from fornecedores "
        cmd = New OleDbCommand(MySql, Conexao)
        Dim da As New OleDbDataAdapter(MySql, Conexao)
        Dim ds As New DataSet()
        da.Fill(ds, "fornecedores")
        ' ValueMember and DisplayMember are set before DataSource, so SelectedValue yields
        ' forn_codigo as soon as the table is bound.
        ComboFornecedor.ValueMember = "forn_codigo"
        ComboFornecedor.DisplayMember = "forn_razao"
        ComboFornecedor.DataSource = ds.Tables("fornecedores")
        ' Leaves the combo untouched when no default has been saved. A saved text that is not in
        ' the list leaves SelectedIndex at -1, and BtnPrint_Click then rejects it.
        if Fu_le_Meuini("produtos","etiquetapadrao", 200).trim <> "" Then
            ComboFormato.text = Fu_le_Meuini("produtos", "etiquetapadrao", 200).trim
        End if

        ' Starts with no supplier chosen, so the Argox labels draw a blank line in the supplier
        ' slot unless the user picks one.
        ComboFornecedor.selectedindex =-1
        carrega=false
    End Sub

    ''' <summary>
    ''' Validates input, builds the barcode image, sets fonts and positions, then prints the chosen
    ''' format and closes the form. PrintPage depends on every field set here.
    ''' </summary>
    Private Sub BtnPrint_Click(sender As System.Object, e As System.EventArgs) Handles BtnPrint.Click
        ' The ticket format needs no product. Every other format requires a barcode on the catalog
        ' form; the counter reset here is overwritten by the ticket branch below.
        If ComboFormato.text = "Bematech - Senhas" Then
            contadorSenhas = 0
        Else
            If CatalogoProdutos.txtCodBarras.Text.Trim = "" Then
                msgbox("Selecionar Produto.",vbcritical)
                Exit Sub
            End If
        End If

        ' An empty quantity becomes 1. Non-numeric text is not caught here; Val turns it into 0
        ' and the print loops below then run zero times.
        If txtQtde.Text.Trim = "" Then txtQtde.Text = 1
        If ComboFormato.selectedindex = -1 Then
            msgbox("Selecionar Formato.", vbCritical)
            Exit Sub
        End If

        ' The printer name lives in the ini file and is read again before each Print call below,
        ' so a missing entry stops the job here.
        If Fu_le_Meuini("produtos", "ImpressoraCodBarras", 200).Trim = "" Then
            msgbox("Configurar nome da impressora em cofigurações do produto.", vbCritical)
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        ' The barcode image is built only for product labels with a barcode. The same condition
        ' guards the logo.Dispose call at the end, so the two must change together.
        If txtBarcode.Text<>"" And ComboFormato.text <> "Bematech - Senhas" Then
            ' Deletes the previous image so SaveImage writes a fresh file. The delete succeeds
            ' only because the Image from the last run was disposed.
            If File.Exists(App_Path() & "\arquivos\BARRAS-" & txtBarcode.Text.Trim & ".JPG") Then
                File.Delete(App_Path() & "\arquivos\BARRAS-" & txtBarcode.Text.Trim & ".JPG")
            End If

            If ComboFormato.text = "Bematech - Senhas" Then
            else 
                ' Codes shorter than 13 characters become Code 39, wrapped in the asterisk
                ' start/stop characters; 13 or more are encoded as EAN-13. For example, "12345" is
                ' encoded as "*12345*" in Code 39.
                If txtBarcode.Text.Length < 13 Then
                    Dim C39 As New BarcodeLib.Barcode("*" & txtBarcode.Text & "*", BarcodeLib.TYPE.CODE39)
                    PicCodebar.Image = C39.Encode(BarcodeLib.TYPE.CODE39, "*" & txtBarcode.Text & "*", 600, 150)
                    C39.SaveImage(App_Path() & "\arquivos\BARRAS-" & txtBarcode.Text.Trim & ".JPG", BarcodeLib.SaveTypes.JPG)

                Else
                    Dim b As New BarcodeLib.Barcode(txtBarcode.Text, BarcodeLib.TYPE.EAN13)
                    PicCodebar.Image = b.Encode(BarcodeLib.TYPE.EAN13, txtBarcode.Text, 600, 150)
                    b.SaveImage(App_Path() & "\arquivos\BARRAS-" & txtBarcode.Text.Trim & ".JPG", BarcodeLib.SaveTypes.JPG)
                 End if

            End if
            ' FileMode.Open throws if SaveImage produced no file, so a failed save surfaces here
            ' before Image.FromFile. The stream and reader are closed again straight away.
            Dim IMAGE3 As FileStream = New FileStream(App_Path() & "\arquivos\BARRAS-" & txtBarcode.Text.Trim & ".JPG", FileMode.Open)
            Dim Logo3 As BinaryReader = New BinaryReader(IMAGE3)
            Logo3.Close()
            IMAGE3.Close()
            Logo3 = Nothing
            IMAGE3 = Nothing

            ' Image.FromFile holds the JPG open for as long as logo lives.
            logo = Image.FromFile(Path.Combine(App_Path(), "arquivos", "BARRAS-" & txtBarcode.Text.Trim & ".JPG"))
        End If
        If File.Exists(App_Path() & "\logotipo.jpg") Then
            logotipo = Image.FromFile(Path.Combine(App_Path(), "logotipo.jpg"))
        Else
            logotipo = Nothing
        End If

        ' The fonts are rebuilt on every print, because PrintPage reads them from fields rather
        ' than creating its own.
        fntPeq = New Font("Arial Narrow", 7)
        fntPeqdescr = New Font("Arial Narrow", 6)
        fnt = New Font("Arial Narrow", 8)
        fntPreço = New Font("Arial Narrow", 12)
        fntTexto = New Font("Arial Narrow", 20)
        fntTexto2 = New Font("Arial Narrow", 20)
        fntTexto16 = New Font("Times New Roman", 16)
        fntTexto18 = New Font("Times New Roman", 18)
        fntTexto40 = New Font("Times New Roman", 40)
        fntTexto80 = New Font("Times New Roman", 80)

        ' Each branch sets the positions PrintPage reads and calls Print once per copy. PrintPage
        ' never sets HasMorePages, so each Print call yields exactly one page.
        Select Case ComboFormato.text
            Case "A4 - 3 Colunas"
                coluna1 = 50
                coluna2 = 320
                coluna3 = 580
                Linha1 = 10
                Linha1 = 10
                ' Each page holds an 18-label grid: 3 columns by 6 rows, with Linha1 going 10,
                ' 210, …, 1010. A quantity of 2 therefore prints 36 labels. Linha1 is reset before
                ' each page because PrintPage leaves it at 1210.
                For x As Integer = 1 To Val(txtQtde.Text)
                    Linha1 = 10
                    PrintDocument1.PrinterSettings.PrinterName = Fu_le_Meuini("produtos", "ImpressoraCodBarras", 200).Trim
                    PrintDocument1.Print()
                Next
            Case "Argox - 1 coluna (70x40mm)"
                coluna1 = 10
                Linha1 = 1
                For x As Integer = 1 To Val(txtQtde.Text)
                    PrintDocument1.PrinterSettings.PrinterName = Fu_le_Meuini("produtos", "ImpressoraCodBarras", 200).Trim
                    PrintDocument1.Print()
                Next
                PrintDocument1.Dispose
            Case "Argox - 2 colunas (70x40mm)"
                coluna1 = 10
                Linha1 = 1
                For x As Integer = 1 To Val(txtQtde.Text)
                    PrintDocument1.PrinterSettings.PrinterName = Fu_le_Meuini("produtos", "ImpressoraCodBarras", 200).Trim
                    PrintDocument1.Print()
                Next
                PrintDocument1.Dispose
            Case "Argox - 2 colunas (50x30mm)"
                ' These formats bypass PrintDocument entirely. ImprimeACBR writes the quantity
                ' into the command file, so there is no loop here.
                ImprimeACBR
            case "Argox - 3 colunas (34x23mm)"
                ImprimeACBR
            Case "Bematech - Senhas"
                coluna1 = 5
                Linha1 = 1
                ' The counter, not X, drives the number on each ticket. For start 7 and quantity
                ' 3, X runs 7 to 9 and the tickets show 007, 008 and 009.
                contadorSenhas = Val(txtSenhaInicial.text)
                For X As Integer = Val(txtSenhaInicial.text) To Val(txtSenhaInicial.text) + val(txtqtde.text) - 1
                    PrintDocument1.PrinterSettings.PrinterName = Fu_le_Meuini("produtos", "ImpressoraCodBarras", 200).Trim
                    PrintDocument1.Print()
                    contadorSenhas = contadorSenhas + 1
                Next
                PrintDocument1.Dispose
            Case "Bematech - 3 colunas (60x35mm)"
                ' Column origins come from the ini file. A missing key gives Val("") = 0, which
                ' puts that column at the left edge.
                coluna1 = Val(Fu_le_Meuini("Produtos", "CodigoBarrasColuna1", 10))
                coluna2 = Val(Fu_le_Meuini("Produtos", "CodigoBarrasColuna2", 10))
                coluna3 = Val(Fu_le_Meuini("Produtos", "CodigoBarrasColuna3", 10))
                Linha1 = 1
                For x As Integer = 1 To Val(txtQtde.Text)
                    PrintDocument1.PrinterSettings.PrinterName = Fu_le_Meuini("produtos", "ImpressoraCodBarras", 200).Trim
                    PrintDocument1.Print()
                Next
                PrintDocument1.Dispose
            Case "Zebra - 1 Coluna (10 x 5,5cm)"
                coluna1 = 10
                Linha1 = 1
                For x As Integer = 1 To Val(txtQtde.Text)
                    PrintDocument1.PrinterSettings.PrinterName = Fu_le_Meuini("produtos", "ImpressoraCodBarras", 200).Trim
                    PrintDocument1.Print()
                Next

            Case "Zebra - 3 Colunas"
                coluna1 = 10
                coluna2 = 150
                coluna3 = 280
                Linha1 = 1
                For x As Integer = 1 To Val(txtQtde.Text)
                    PrintDocument1.PrinterSettings.PrinterName = Fu_le_Meuini("produtos", "ImpressoraCodBarras", 200).Trim
                    PrintDocument1.Print()
                Next

            Case "Zebra - 3 Colunas Texto"
                ' Each column uses its ini value only when that value is positive; otherwise it
                ' falls back to 10, 150 or 280.
                If Val(Fu_le_Meuini("produtos","EtiquetaColuna1",10).Trim)>0 Then
                    coluna1 = Val(Fu_le_Meuini("produtos", "EtiquetaColuna1", 10).Trim)
                Else
                    coluna1 = 10
                End if
                If Val(Fu_le_Meuini("produtos", "EtiquetaColuna2", 10).Trim) > 0 Then
                    coluna2 = Val(Fu_le_Meuini("produtos", "EtiquetaColuna2", 10).Trim)
                Else
                    coluna2 = 150
                End if
                If Val(Fu_le_Meuini("produtos", "EtiquetaColuna3", 10).Trim) > 0 Then
                    coluna3 = Val(Fu_le_Meuini("produtos", "EtiquetaColuna3", 10).Trim)
                Else
                    coluna3 = 280
                End if
                Linha1 = 1
                For X As Integer = 1 To Val(txtQtde.Text)
                    PrintDocument1.PrinterSettings.PrinterName = Fu_le_Meuini("produtos", "ImpressoraCodBarras", 200).Trim
                    PrintDocument1.Print()
                Next
        End Select
        ' Releases the barcode file lock so the next print can delete and rewrite the JPG. This
        ' uses the same condition under which logo was loaded.
        If txtBarcode.Text<>"" And ComboFormato.text <> "Bematech - Senhas" Then
            logo.Dispose()
        End If
        If logotipo IsNot Nothing Then logotipo.Dispose()
        Cursor = Cursors.Default
        ' Closing after printing means each print run starts from a fresh Load.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws one page for the current format, using the fields that BtnPrint_Click set. Most
    ''' layouts read the product fields straight from the CatalogoProdutos text boxes at print time.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Select Case ComboFormato.text
            Case "Argox - 1 coluna (70x40mm)"
                ' A local coluna1 shadows the field, so this layout always starts at x = 10,
                ' whatever BtnPrint_Click stored.
                Dim coluna1 as integer = 10
                e.Graphics.DrawString(CatalogoProdutos.txtDescricao.Text.Trim, fnt, Brushes.Black, coluna1, 15)
                e.Graphics.DrawString("Cor/Modelo: " & CatalogoProdutos.txtCor.Text.Trim & "/" & CatalogoProdutos.txtModelo.Text.Trim, fnt, Brushes.Black, coluna1, 30)
                e.Graphics.DrawString("Tamanho: " & CatalogoProdutos.txtTamanho.Text.Trim, fnt, Brushes.Black, coluna1, 45)
                e.Graphics.DrawString("Composição: " & CatalogoProdutos.txtComposição.Text.Trim, fnt, Brushes.Black, coluna1, 60)
                e.Graphics.DrawString("Validade: " & CatalogoProdutos.txtValidade.Text.Trim, fnt, Brushes.Black, coluna1, 75)
    
                ' A blank combo draws a single space in the supplier slot. Text with a failed
                ' lookup leaves fornecedor as Nothing, and then nothing is drawn there. The
                ' supplier name is cut to 30 characters.
                if ComboFornecedor.Text.Trim<>"" then
                    If fornecedor IsNot Nothing Then e.Graphics.DrawString(Mid(fornecedor.forn_razao,1,30) & " CNPJ: " & fornecedor.forn_cgc, fnt, Brushes.Black, coluna1, 90)
                else 
                    e.Graphics.DrawString(" ", fnt, Brushes.Black, coluna1, 90)
                end if
                e.Graphics.DrawString(empresas.Empresa, fnt, Brushes.Black, coluna1, 105)
                e.Graphics.DrawString("CNPJ: " & empresas.cgc, fnt, Brushes.Black, coluna1, 120)
                e.Graphics.DrawString(empresas.Endereço & " " & empresas.Numero & " Fone: " & empresas.Fone, fnt, Brushes.Black, coluna1, 135)

                ' Price, barcode image and reference are drawn on the right, around x = 165 to
                ' 180, beside the text block.
                e.Graphics.DrawString("R$ " & CatalogoProdutos.txtTabela.Text, fntPreço, Brushes.Black, 170, 25)
                e.Graphics.DrawImage(logo, 165, 45, 100, 30)

                e.Graphics.DrawString(CatalogoProdutos.txtReferencia.Text.Trim, fnt, Brushes.Black, 180, 75)

                e.Graphics.ResetTransform()

            Case "Argox - 2 colunas (70x40mm)"
                ' Draws two stacked copies of the same label. The second copy's text lines are 170
                ' units lower, and its price, barcode and reference are 175 units lower.
                Dim coluna1 as integer = 10
                e.Graphics.DrawString(CatalogoProdutos.txtDescricao.Text.Trim, fnt, Brushes.Black, coluna1, 15)
                e.Graphics.DrawString("Cor/Modelo: " & CatalogoProdutos.txtCor.Text.Trim & "/" & CatalogoProdutos.txtModelo.Text.Trim, fnt, Brushes.Black, coluna1, 30)
                e.Graphics.DrawString("Tamanho: " & CatalogoProdutos.txtTamanho.Text.Trim, fnt, Brushes.Black, coluna1, 45)
                e.Graphics.DrawString("Composição: " & CatalogoProdutos.txtComposição.Text.Trim, fnt, Brushes.Black, coluna1, 60)
                e.Graphics.DrawString("Validade: " & CatalogoProdutos.txtValidade.Text.Trim, fnt, Brushes.Black, coluna1, 75)
                ' Product code placed 190 units right of the text column, level with the Validade
                ' line.
                e.Graphics.DrawString(CatalogoProdutos.txtCodigo.Text.trim , fnt, Brushes.Black, coluna1 + 190, 75)


                if ComboFornecedor.Text.Trim<>"" then
                    If fornecedor IsNot Nothing Then e.Graphics.DrawString(Mid(fornecedor.forn_razao,1,30) & " CNPJ: " & fornecedor.forn_cgc, fnt, Brushes.Black, coluna1, 90)
                else
                    e.Graphics.DrawString(" ", fnt, Brushes.Black, coluna1, 90)
                end if
                e.Graphics.DrawString(empresas.Empresa, fnt, Brushes.Black, coluna1, 105)
                e.Graphics.DrawString("CNPJ: " & empresas.cgc, fnt, Brushes.Black, coluna1, 120)
                e.Graphics.DrawString(empresas.Endereço & " " & empresas.Numero & " Fone: " & empresas.Fone, fnt, Brushes.Black, coluna1, 135)

                e.Graphics.DrawString("R$ " & CatalogoProdutos.txtTabela.Text, fntPreço, Brushes.Black, 170, 25)
                e.Graphics.DrawImage(logo, 165, 45, 100, 30)

                e.Graphics.DrawString(CatalogoProdutos.txtReferencia.Text.Trim, fnt, Brushes.Black, 180, 75)

                e.Graphics.DrawString(CatalogoProdutos.txtDescricao.Text.Trim, fnt, Brushes.Black, coluna1, 185)
                e.Graphics.DrawString("Cor/Modelo: " & CatalogoProdutos.txtCor.Text.Trim & "/" & CatalogoProdutos.txtModelo.Text.Trim, fnt, Brushes.Black, coluna1, 200)
                e.Graphics.DrawString("Tamanho: " & CatalogoProdutos.txtTamanho.Text.Trim, fnt, Brushes.Black, coluna1, 215)
                e.Graphics.DrawString("Composição: " & CatalogoProdutos.txtComposição.Text.Trim, fnt, Brushes.Black, coluna1, 230)
                e.Graphics.DrawString("Validade: " & CatalogoProdutos.txtValidade.Text.Trim, fnt, Brushes.Black, coluna1, 245)
                e.Graphics.DrawString(CatalogoProdutos.txtCodigo.Text.trim , fnt, Brushes.Black, coluna1 + 190, 250)


                if ComboFornecedor.Text.Trim<>"" then
                    If fornecedor IsNot Nothing Then e.Graphics.DrawString(Mid(fornecedor.forn_razao,1,30) & " CNPJ: " & fornecedor.forn_cgc, fnt, Brushes.Black, coluna1, 260)
                else
                    e.Graphics.DrawString(" ", fnt, Brushes.Black, coluna1, 260)
                end if
                e.Graphics.DrawString(empresas.Empresa, fnt, Brushes.Black, coluna1, 275)
                e.Graphics.DrawString("CNPJ: " & empresas.cgc, fnt, Brushes.Black, coluna1, 290)
                e.Graphics.DrawString(empresas.Endereço & " " & empresas.Numero & " Fone: " & empresas.Fone, fnt, Brushes.Black, coluna1, 305)
                e.Graphics.DrawString("R$ " & CatalogoProdutos.txtTabela.Text, fntPreço, Brushes.Black, 170, 200)
                e.Graphics.DrawImage(logo, 165, 220, 100, 30)

                e.Graphics.DrawString(CatalogoProdutos.txtReferencia.Text.Trim, fnt, Brushes.Black, 180, 250)

                e.Graphics.ResetTransform()

            ' Printed through ImprimeACBR, so this case draws nothing.
            Case "Argox - 2 colunas (50x30mm)"
            Case "Bematech - Senhas"
                 ' The "000" format pads to three digits: 7 becomes 007, while 1234 stays 1234.
                 Dim Senha as string =contadorSenhas.ToString("000")
                ' The four text lines come from the ini keys SenhaLinha1 to SenhaLinha4; an empty
                ' key draws nothing visible.
                e.Graphics.DrawString(Fu_le_Meuini("Produtos","SenhaLinha1",300).trim, fntTexto16, Brushes.Black, coluna1 + 40, 5)
                e.Graphics.DrawString(Fu_le_Meuini("Produtos","SenhaLinha2",300).trim, fntPreço, Brushes.Black, coluna1 + 40, 32)
                e.Graphics.DrawString(Fu_le_Meuini("Produtos","SenhaLinha3",300).trim, fntTexto, Brushes.Black, coluna1 + 80, 55)
                e.Graphics.DrawString(Senha, fntTexto80, Brushes.Black,coluna1 + 50, 70)
                e.Graphics.DrawString(Fu_le_Meuini("Produtos","SenhaLinha4",300).trim, fnt, Brushes.Black, coluna1 + 20, 200)

           Case "Bematech - 3 colunas (60x35mm)"
                ' Each column draws two stubs. The upper stub holds the fixed notice, reference,
                ' description, barcode image and digits; the lower stub repeats reference and
                ' description and adds the price. The coluna2 and coluna3 blocks repeat this with
                ' the same offsets.
                e.Graphics.DrawString("LOJA MODELO", fntPreço, Brushes.Black, coluna1 + 20, 5)
                e.Graphics.DrawString("TROCA SOMENTE", fnt, Brushes.Black, coluna1 + 5, 32)
                e.Graphics.DrawString("COM ETIQUETA", fnt, Brushes.Black, coluna1 + 7, 44)
                e.Graphics.DrawString("FIXO NA PEÇA", fnt, Brushes.Black, coluna1 + 7, 56)

                e.Graphics.DrawString("REF: " & CatalogoProdutos.txtCodigo.Text, fnt, Brushes.Black, coluna1, 75)
                ' The description is split into 25-character pieces (1–25 and 26–50); anything
                ' past 50 characters is not printed.
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 1, 25), fntPeqdescr, Brushes.Black, coluna1, 87)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 26, 25), fntPeqdescr, Brushes.Black, coluna1, 100)
                e.Graphics.DrawImage(logo, coluna1, 115, 100, 30)
                e.Graphics.DrawString(CatalogoProdutos.txtCodBarras.Text, fnt, Brushes.Black, coluna1 + 20, 145)
                e.Graphics.DrawString("REF: " & CatalogoProdutos.txtCodigo.Text, fnt, Brushes.Black, coluna1, 168)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 1, 25), fntPeqdescr, Brushes.Black, coluna1, 180)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 26, 25), fntPeqdescr, Brushes.Black, coluna1, 192)
                e.Graphics.DrawString("R$ " & CatalogoProdutos.txtTabela.Text, fntPreço, Brushes.Black, coluna1, 205)
                e.Graphics.DrawString("LOJA MODELO", fntPreço, Brushes.Black, coluna2 + 20, 5)
                e.Graphics.DrawString("TROCA SOMENTE", fnt, Brushes.Black, coluna2 + 5, 32)
                e.Graphics.DrawString("COM ETIQUETA", fnt, Brushes.Black, coluna2 + 7, 44)
                e.Graphics.DrawString("FIXO NA PEÇA", fnt, Brushes.Black, coluna2 + 7, 56)

                e.Graphics.DrawString("REF: " & CatalogoProdutos.txtCodigo.Text, fnt, Brushes.Black, coluna2, 75)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 1, 25), fntPeqdescr, Brushes.Black, coluna2, 87)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 26, 25), fntPeqdescr, Brushes.Black, coluna2, 100)
                e.Graphics.DrawImage(logo, coluna2, 115, 100, 30)
                e.Graphics.DrawString(CatalogoProdutos.txtCodBarras.Text, fnt, Brushes.Black, coluna2 + 20, 145)
                e.Graphics.DrawString("REF: " & CatalogoProdutos.txtCodigo.Text, fnt, Brushes.Black, coluna2, 168)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 1, 25), fntPeqdescr, Brushes.Black, coluna2, 180)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 26, 25), fntPeqdescr, Brushes.Black, coluna2, 192)
                e.Graphics.DrawString("R$ " & CatalogoProdutos.txtTabela.Text, fntPreço, Brushes.Black, coluna2, 205)
                e.Graphics.DrawString("LOJA MODELO", fntPreço, Brushes.Black, coluna3 + 20, 5)
                e.Graphics.DrawString("TROCA SOMENTE", fnt, Brushes.Black, coluna3 + 5, 32)
                e.Graphics.DrawString("COM ETIQUETA", fnt, Brushes.Black, coluna3 + 7, 44)
                e.Graphics.DrawString("FIXO NA PEÇA", fnt, Brushes.Black, coluna3 + 7, 56)

                e.Graphics.DrawString("REF: " & CatalogoProdutos.txtCodigo.Text, fnt, Brushes.Black, coluna3, 75)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 1, 25), fntPeqdescr, Brushes.Black, coluna3, 87)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 26, 25), fntPeqdescr, Brushes.Black, coluna3, 100)
                e.Graphics.DrawImage(logo, coluna3, 115, 100, 30)
                e.Graphics.DrawString(CatalogoProdutos.txtCodBarras.Text, fnt, Brushes.Black, coluna3 + 20, 145)
                e.Graphics.DrawString("REF: " & CatalogoProdutos.txtCodigo.Text, fnt, Brushes.Black, coluna3, 168)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 1, 25), fntPeqdescr, Brushes.Black, coluna3, 180)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 26, 25), fntPeqdescr, Brushes.Black, coluna3, 192)
                e.Graphics.DrawString("R$ " & CatalogoProdutos.txtTabela.Text, fntPreço, Brushes.Black, coluna3, 205)


            ' Each column shows the barcode image, its digits and the description in two
            ' 15-character lines, so at most 30 characters of the description appear.
            Case "Zebra - 3 Colunas"
                e.Graphics.DrawImage(logo, coluna1, 6, 100, 30)
                e.Graphics.DrawString(CatalogoProdutos.txtCodBarras.Text, fnt, Brushes.Black, coluna1, 35)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 1, 15), fnt, Brushes.Black, coluna1, 50)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 16, 15), fnt, Brushes.Black, coluna1, 65)
                e.Graphics.DrawImage(logo, coluna2, 6, 100, 30)
                e.Graphics.DrawString(CatalogoProdutos.txtCodBarras.Text, fnt, Brushes.Black, coluna2, 35)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 1, 15), fnt, Brushes.Black, coluna2, 50)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 16, 15), fnt, Brushes.Black, coluna2, 65)
                e.Graphics.DrawImage(logo, coluna3, 6, 100, 30)
                e.Graphics.DrawString(CatalogoProdutos.txtCodBarras.Text, fnt, Brushes.Black, coluna3, 35)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 1, 15), fnt, Brushes.Black, coluna3, 50)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtDescricao.Text, 16, 15), fnt, Brushes.Black, coluna3, 65)

            ' This text-only layout uses the reduced description in two 15-character lines plus
            ' the product code in the 20-point font, with no barcode image.
            Case "Zebra - 3 Colunas Texto"
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtReduzida.Text, 1, 15), fnt, Brushes.Black, coluna1, 15)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtReduzida.Text, 16, 15), fnt, Brushes.Black, coluna1, 35)
                e.Graphics.DrawString(CatalogoProdutos.txtCodigo.Text, fntTexto, Brushes.Black, coluna1, 55)

                e.Graphics.DrawString(Mid(CatalogoProdutos.txtReduzida.Text, 1, 15), fnt, Brushes.Black, coluna2, 15)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtReduzida.Text, 16, 15), fnt, Brushes.Black, coluna2, 35)
                e.Graphics.DrawString(CatalogoProdutos.txtCodigo.Text, fntTexto, Brushes.Black, coluna2, 55)

                e.Graphics.DrawString(Mid(CatalogoProdutos.txtReduzida.Text, 1, 15), fnt, Brushes.Black, coluna3, 15)
                e.Graphics.DrawString(Mid(CatalogoProdutos.txtReduzida.Text, 16, 15), fnt, Brushes.Black, coluna3, 35)
                e.Graphics.DrawString(CatalogoProdutos.txtCodigo.Text, fntTexto, Brushes.Black, coluna3, 55)

            Case "Zebra - 1 Coluna (10 x 5,5cm)"
                ' Company name on top, then cgc and Numero; the single space reserves the third
                ' text row.
                e.Graphics.DrawString(empresas.Empresa, fnt, Brushes.Black, 20, 10)
                e.Graphics.DrawString(empresas.cgc & " " & empresas.Numero, fnt, Brushes.Black, 20, 25)
                e.Graphics.DrawString(" ", fnt, Brushes.Black, 20, 40)

                e.Graphics.DrawImage(logo, 20, 50, 200, 50)
                e.Graphics.DrawString(CatalogoProdutos.txtCodBarras.Text, fnt, Brushes.Black, 80, 100)
                e.Graphics.DrawString(CatalogoProdutos.txtDescricao.Text, fnt, Brushes.Black, 20, 120)
                e.Graphics.DrawString("Ref.: " & CatalogoProdutos.txtReferencia.Text, fnt, Brushes.Black, 20, 140)
                ' Logotipo goes in the top-right corner only when logotipo.jpg existed at print
                ' time.
                If logotipo IsNot Nothing Then e.Graphics.DrawImage(logotipo, 270, 20, 120, 60)
                e.Graphics.DrawString("R$ " & CatalogoProdutos.txtTabela.Text, fntPreço, Brushes.Black, 20, 180)

            Case "DYMO - 1 Coluna (25mmX25mm)"
                e.Graphics.DrawImage(logo, 5, 5, 100, 80)
                e.Graphics.DrawString(CatalogoProdutos.txtCodBarras.Text, fnt, Brushes.Black, 15, 85)

            Case "DYMO - 1 Coluna (28mmX89mm)"
                ' The barcode image is skipped for a blank code or for "SEM GTIN" in any letter
                ' case. The text lines below are drawn either way.
                If Not (CatalogoProdutos.txtCodBarras.Text.Trim = "" Or CatalogoProdutos.txtCodBarras.Text.ToUpper = "SEM GTIN") Then
                    e.Graphics.DrawImage(logo, 5, 5, 150, 75)
                End If
                e.Graphics.DrawString(CatalogoProdutos.txtDescricao.Text, fnt, Brushes.Black, 1, 90, CresceDireita)
                e.Graphics.DrawString(CatalogoProdutos.txtCodigo.Text & " - " & CatalogoProdutos.txtLocalizacao.Text & " - " & CatalogoProdutos.txtReferencia.Text & " - " & CatalogoProdutos.txtCodBarras.Text, fnt, Brushes.Black, 1, 105, CresceDireita)


            Case "A4 - 3 Colunas"

                ' Draws 6 rows of 3 labels each, 200 units apart. Linha1 is left advanced after
                ' the page, which is why BtnPrint_Click resets it.
                For x As Integer = 1 To 6
                    e.Graphics.DrawImage(logo, coluna1, Linha1, 200, 60)
                    e.Graphics.DrawString(CatalogoProdutos.txtCodBarras.Text, fnt, Brushes.Black, coluna1 + 60, Linha1 + 70)
                    e.Graphics.DrawString(CatalogoProdutos.txtDescricao.Text, fnt, Brushes.Black, coluna1, Linha1 + 90)
                    e.Graphics.DrawString(CatalogoProdutos.txtReferencia.Text, fnt, Brushes.Black, coluna1, Linha1 + 105)
                    If logotipo IsNot Nothing Then e.Graphics.DrawImage(logotipo, coluna1, Linha1 + 120, 60, 70)
                    e.Graphics.DrawString("R$ " & CatalogoProdutos.txtTabela.Text, fntPreço, Brushes.Black, coluna1 + 150, Linha1 + 130)

                    e.Graphics.DrawImage(logo, coluna2, Linha1, 200, 60)
                    e.Graphics.DrawString(CatalogoProdutos.txtCodBarras.Text, fnt, Brushes.Black, coluna2 + 60, Linha1 + 70)
                    e.Graphics.DrawString(CatalogoProdutos.txtDescricao.Text, fnt, Brushes.Black, coluna2, Linha1 + 90)
                    e.Graphics.DrawString(CatalogoProdutos.txtReferencia.Text, fnt, Brushes.Black, coluna2, Linha1 + 105)
                    If logotipo IsNot Nothing Then e.Graphics.DrawImage(logotipo, coluna2, Linha1 + 120, 60, 70)
                    e.Graphics.DrawString("R$ " & CatalogoProdutos.txtTabela.Text, fntPreço, Brushes.Black, coluna2 + 150, Linha1 + 130)

                    e.Graphics.DrawImage(logo, coluna3, Linha1, 200, 60)
                    e.Graphics.DrawString(CatalogoProdutos.txtCodBarras.Text, fnt, Brushes.Black, coluna3 + 60, Linha1 + 70)
                    e.Graphics.DrawString(CatalogoProdutos.txtDescricao.Text, fnt, Brushes.Black, coluna3, Linha1 + 90)
                    e.Graphics.DrawString(CatalogoProdutos.txtReferencia.Text, fnt, Brushes.Black, coluna3, Linha1 + 105)
                    If logotipo IsNot Nothing Then e.Graphics.DrawImage(logotipo, coluna3, Linha1 + 120, 60, 70)
                    e.Graphics.DrawString("R$ " & CatalogoProdutos.txtTabela.Text, fntPreço, Brushes.Black, coluna3 + 150, Linha1 + 130)

                    ' Each row starts 200 units below the previous one; for example, row 3 starts
                    ' at 10 + 2×200 = 410.
                    Linha1 = Linha1 + 200
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Writes the label commands to etiqueta.txt, then hands that file to the monitor by copying it
    ''' once as ent.txt; ETQ.Imprimir carries the quantity. No PrintDocument is used for these formats.
    ''' </summary>
    Public Sub ImprimeACBR
        ' Removes the previous command file first, so a run that writes nothing leaves no stale
        ' commands to copy.
        If File.Exists(Produtos.App_Path() & "\etiqueta.txt") Then
            File.Delete(Produtos.App_Path() & "\etiqueta.txt")
        End If

        My.Forms.CatalogoProdutos.VerificarACBR()
        Dim sw As StreamWriter
                    ' Each branch writes the same command sequence: activate, start label,
                    ' barcode, up to three description lines, optional price, then finish, print
                    ' the quantity and deactivate. Only the position arguments differ between
                    ' branches.
                    Select Case ComboFormato.text
                        Case "Argox - 1 coluna (70x40mm)"
                           
                            ' The file is written in the application folder first and only copied
                            ' to the monitor folder once complete.
                            sw = New StreamWriter(Produtos.App_Path & "\etiqueta.txt")

                            ' Only this 1-column branch clears printer memory before activating.
                            sw.WriteLine("ETQ.LimparMemoria")
                            sw.WriteLine("ETQ.ativar")
                            ' This is the StreamWriter.WriteLine(format, arg) overload. The
                            ' PathEntNfe argument fills no placeholder, so each line holds just
                            ' the command text.
                            sw.WriteLine("ETQ.IniciarEtiqueta", PathEntNfe)
                            sw.WriteLine("ETQ.ImprimirBarras( 0, 0, 2, 2, 20, 10," & CatalogoProdutos.txtCodBarras.Text & ", 8, 1)", PathEntNfe)
                            ' Commas in the description are turned into dots so the text stays one
                            ' argument among the command's comma-separated parameters. The
                            ' description is cut into 20-character slices (1–20, 21–40, 41–60),
                            ' drawn at the values 15, 11 and 7.
                            sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 15,2," & Mid(CatalogoProdutos.txtDescricao.Text, 1, 20).Replace(",", ".") & ")", PathEntNfe)
                            ' The second and third slices are written only when the trimmed
                            ' description reaches them. For example, a 45-character description
                            ' writes three lines and an 18-character one writes one.
                            If Mid(CatalogoProdutos.txtDescricao.Text.Trim, 21, 20) <> "" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 11, 2," & Mid(CatalogoProdutos.txtDescricao.Text, 21, 20).Replace(",", ".") & ")", PathEntNfe)
                            End If
                            If Mid(CatalogoProdutos.txtDescricao.Text.Trim, 41, 20) <> "" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 7, 2," & Mid(CatalogoProdutos.txtDescricao.Text, 41, 20).Replace(",", ".") & ")", PathEntNfe)
                            End If
                            ' Price printing is switched on only by an ini value of "S", in any
                            ' letter case.
                            If Fu_le_Meuini("Produtos", "ImprimirPreco", 3).Trim.ToUpper = "S" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 3, 2,R$ " & CatalogoProdutos.txtTabela.Text.Replace(",", ".") & ")", PathEntNfe)
                            End If

                            sw.WriteLine("ETQ.FinalizarEtiqueta", PathEntNfe)
                            ' txtQtde was already forced to at least "1" when blank, so the
                            ' quantity here is never empty text.
                            sw.WriteLine("ETQ.Imprimir(" & txtQtde.Text & ",0)", PathEntNfe)
                            sw.WriteLine("ETQ.Desativar()", PathEntNfe)

                            sw.Close()

                            ' File.Copy below does not overwrite, so any existing ent.txt must be
                            ' removed first or the copy throws.
                            If File.Exists(PathAcBrNfeMonitor & "\ent.txt") Then File.Delete(PathAcBrNfeMonitor & "\ent.txt")

                        case "Argox - 2 colunas (50x30mm)"

                            sw = New StreamWriter(Produtos.App_Path & "\etiqueta.txt")


                            sw.WriteLine("ETQ.ativar")
                            sw.WriteLine("ETQ.IniciarEtiqueta", PathEntNfe)
                            sw.WriteLine("ETQ.ImprimirBarras( 0, 0, 2, 2, 20, 10," & CatalogoProdutos.txtCodBarras.Text & ", 8, 1)", PathEntNfe)
                            sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 15,2," & Mid(CatalogoProdutos.txtDescricao.Text, 1, 20).Replace(",", ".") & ")", PathEntNfe)
                            If Mid(CatalogoProdutos.txtDescricao.Text.Trim, 21, 20) <> "" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 11, 2," & Mid(CatalogoProdutos.txtDescricao.Text, 21, 20).Replace(",", ".") & ")", PathEntNfe)
                            End If
                            If Mid(CatalogoProdutos.txtDescricao.Text.Trim, 41, 20) <> "" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 7, 2," & Mid(CatalogoProdutos.txtDescricao.Text, 41, 20).Replace(",", ".") & ")", PathEntNfe)
                            End If
                            If Fu_le_Meuini("Produtos", "ImprimirPreco", 3).Trim.ToUpper = "S" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 3, 2,R$ " & CatalogoProdutos.txtTabela.Text.Replace(",", ".") & ")", PathEntNfe)
                            End If

                            ' The second label repeats the first block, with the barcode's value
                            ' 10 moved to 63 and the text's value 2 moved to 55.
                            sw.WriteLine("ETQ.ImprimirBarras( 0, 0, 2, 2, 20, 63," & CatalogoProdutos.txtCodBarras.Text & ", 8, 1)", PathEntNfe)
                            sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 15,55," & Mid(CatalogoProdutos.txtDescricao.Text, 1, 20).Replace(",", ".") & ")", PathEntNfe)
                            If Mid(CatalogoProdutos.txtDescricao.Text.Trim, 21, 20) <> "" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 11, 55," & Mid(CatalogoProdutos.txtDescricao.Text, 21, 20).Replace(",", ".") & ")", PathEntNfe)
                            End If
                            If Mid(CatalogoProdutos.txtDescricao.Text.Trim, 41, 20) <> "" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 7, 55," & Mid(CatalogoProdutos.txtDescricao.Text, 41, 20).Replace(",", ".") & ")", PathEntNfe)
                            End If
                            If Fu_le_Meuini("Produtos", "ImprimirPreco", 3).Trim.ToUpper = "S" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 3, 55,R$ " & CatalogoProdutos.txtTabela.Text.Replace(",", ".") & ")", PathEntNfe)
                            End If

                            sw.WriteLine("ETQ.FinalizarEtiqueta", PathEntNfe)
                            sw.WriteLine("ETQ.Imprimir(" & txtQtde.Text & ",0)", PathEntNfe)
                            sw.WriteLine("ETQ.Desativar()", PathEntNfe)

                            sw.Close()

                            If File.Exists(PathAcBrNfeMonitor & "\ent.txt") Then File.Delete(PathAcBrNfeMonitor & "\ent.txt")

                        Case "Argox - 3 colunas (34x23mm)"

                            sw = New StreamWriter(Produtos.App_Path & "\etiqueta.txt")


                            sw.WriteLine("ETQ.ativar")
                            sw.WriteLine("ETQ.IniciarEtiqueta", PathEntNfe)
                            sw.WriteLine("ETQ.ImprimirBarras( 0, 0, 2, 2, 20, 10," & CatalogoProdutos.txtCodBarras.Text & ", 8, 1)", PathEntNfe)
                            sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 15,2," & Mid(CatalogoProdutos.txtDescricao.Text, 1, 20).Replace(",", ".") & ")", PathEntNfe)
                            If Mid(CatalogoProdutos.txtDescricao.Text.Trim, 21, 20) <> "" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 11, 2," & Mid(CatalogoProdutos.txtDescricao.Text, 21, 20).Replace(",", ".") & ")", PathEntNfe)
                            End If
                            If Mid(CatalogoProdutos.txtDescricao.Text.Trim, 41, 20) <> "" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 7, 2," & Mid(CatalogoProdutos.txtDescricao.Text, 41, 20).Replace(",", ".") & ")", PathEntNfe)
                            End If
                            If Fu_le_Meuini("Produtos", "ImprimirPreco", 3).Trim.ToUpper = "S" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 3, 2,R$ " & CatalogoProdutos.txtTabela.Text.Replace(",", ".") & ")", PathEntNfe)
                            End If


                            ' Three blocks share one label job: barcode values 10, 43 and 63 with
                            ' text values 2, 35 and 55.
                            sw.WriteLine("ETQ.ImprimirBarras( 0, 0, 2, 2, 20, 43," & CatalogoProdutos.txtCodBarras.Text & ", 8, 1)", PathEntNfe)
                            sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 15,35," & Mid(CatalogoProdutos.txtDescricao.Text, 1, 20).Replace(",", ".") & ")", PathEntNfe)
                            If Mid(CatalogoProdutos.txtDescricao.Text.Trim, 21, 20) <> "" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 11, 35," & Mid(CatalogoProdutos.txtDescricao.Text, 21, 20).Replace(",", ".") & ")", PathEntNfe)
                            End If
                            If Mid(CatalogoProdutos.txtDescricao.Text.Trim, 41, 20) <> "" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 7, 35," & Mid(CatalogoProdutos.txtDescricao.Text, 41, 20).Replace(",", ".") & ")", PathEntNfe)
                            End If
                            If Fu_le_Meuini("Produtos", "ImprimirPreco", 3).Trim.ToUpper = "S" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 3, 35,R$ " & CatalogoProdutos.txtTabela.Text.Replace(",", ".") & ")", PathEntNfe)
                            End If

                            sw.WriteLine("ETQ.ImprimirBarras( 0, 0, 2, 2, 20, 63," & CatalogoProdutos.txtCodBarras.Text & ", 8, 1)", PathEntNfe)
                            sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 15,55," & Mid(CatalogoProdutos.txtDescricao.Text, 1, 20).Replace(",", ".") & ")", PathEntNfe)
                            If Mid(CatalogoProdutos.txtDescricao.Text.Trim, 21, 20) <> "" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 11, 55," & Mid(CatalogoProdutos.txtDescricao.Text, 21, 20).Replace(",", ".") & ")", PathEntNfe)
                            End If
                            If Mid(CatalogoProdutos.txtDescricao.Text.Trim, 41, 20) <> "" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 7, 55," & Mid(CatalogoProdutos.txtDescricao.Text, 41, 20).Replace(",", ".") & ")", PathEntNfe)
                            End If
                            If Fu_le_Meuini("Produtos", "ImprimirPreco", 3).Trim.ToUpper = "S" Then
                                sw.WriteLine("ETQ.ImprimirTexto(0, 1, 2, 2, 3, 55,R$ " & CatalogoProdutos.txtTabela.Text.Replace(",", ".") & ")", PathEntNfe)
                            End If


                            sw.WriteLine("ETQ.FinalizarEtiqueta", PathEntNfe)
                            sw.WriteLine("ETQ.Imprimir(" & txtQtde.Text & ",0)", PathEntNfe)
                            sw.WriteLine("ETQ.Desativar()", PathEntNfe)

                            sw.Close()

                            If File.Exists(PathAcBrNfeMonitor & "\ent.txt") Then File.Delete(PathAcBrNfeMonitor & "\ent.txt")

                    End Select

                    ' Copies the finished file into the monitor folder as ent.txt. This runs after
                    ' the Select, so it needs etiqueta.txt to have been written by one of the
                    ' branches above.
                    File.Copy(Produtos.App_Path & "\etiqueta.txt", PathAcBrNfeMonitor & "\ent.txt")
    End Sub


    ''' <summary>
    ''' Closes without printing; nothing created in BtnPrint_Click exists yet at this point.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

End Class
