' Builds a PDF list of the sales orders dated within the two date pickers, with each client's
' first phone number, and opens it in the default viewer. One OLE DB query feeds a reader. A
' header block is drawn from the Empresa fields, and then each row is laid out in millimetre
' coordinates while the vertical position i moves down the page. When i passes 280 mm the page is
' closed with the running total and a page number, and a new page begins. TotalPedido carries the
' sum across pages, and the last page ends with the grand total and footer.
Imports System.Data.OleDb
Imports Root.Reports

Partial Public Class FrmMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Relies on DataInicial, DataFinal, Empresa and Arquivo being set; the output file is Arquivo
    ''' with ".pdf" appended.
    ''' </summary>
    Public Sub ListaPedidosDoPeríodoTelefonePDF()

        Dim connection As New OleDbConnection()

        connection.ConnectionString = ConnectionString
        Dim command As OleDbCommand = connection.CreateCommand()

        ' OLE DB binds "?" markers by position, so the order of the two parameters below must
        ' match this text. The parameter names are not used for binding. The join takes the client's
        ' first telefones row, so each order counts once; clients with no such row are left out.
        command.CommandText = "Select cliente, Nome,data,número,valor,telefone from pedidos,telefones where data  >=? and data <=? and lançamento = 0 and cliente = telefones.codcli and telefones.codigo = (select min(t.codigo) from telefones t where t.codcli = pedidos.cliente) order by cliente "
        ' Dates are passed as invariant yyyy-MM-dd text, so the range test on the data column does
        ' not depend on the machine's regional date format.
        command.Parameters.AddWithValue("@DataInicial", DataInicial.Value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture))
        command.Parameters.AddWithValue("@DataFinal", DataFinal.Value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture))
        ' There is no Catch at this level: a failure to open or query goes to the caller, and the
        ' Finally block still closes the connection and resets the cursor.
        Try
        connection.Open()
        Dim reader As OleDbDataReader = command.ExecuteReader()

        Cursor = Cursors.WaitCursor

        Dim objRep As New Report(New PdfFormatter)
        Dim objPage As New Page(objRep)              ' erstelle neues DIN A 4 qoer Blatt
        ' erstelle neue Schriftart
        Dim arial As New FontDef(objRep, "Arial")
        Dim ArialCodigo As New FontDef(objRep, FontDef.StandardFont.CourierOblique)
        Dim GrandeCodigo As New FontPropMM(arial, 2)
        Dim Grande As New FontPropMM(arial, 4)
        Grande.bBold = True

        Dim Pequeno As New FontPropMM(arial, 2)
        Pequeno.bBold = True

        Dim Cinza As New PenPropMM(objRep, 0.2, Color.Black)
        Dim PenCinza As New PenPropMM(objRep, 0.4, Color.Black)
        Dim StrCinza As String = "------------------------------------------------------------------------------------------------------------------------------------------------------------------"

        ' erzeuge benoetigte Schriften

        Dim Normal As New FontPropMM(ArialCodigo, 1.8)
        Dim Maior As New FontPropMM(ArialCodigo, 2.5)
        Dim Maior4 As New FontPropMM(ArialCodigo, 3.2)
        Dim MaiorCodigo As New FontDef(objRep, "c39hrp36dltt")
        Dim BarCodePequeno As New FontDef(objRep, FontDef.StandardFont.Courier)
        Dim propBarPequeno As New FontPropMM(BarCodePequeno, 5)

        Dim Str, StrTelefone As String
        Dim i As Integer

        Dim Pagina As Integer = 0

        i = 41


        ' The logo is optional; Dir returns an empty string when the file is absent, so no image
        ' is drawn.
        If Dir(App_Path() & "\Imagens\Logo.jpg") <> "" Then
            Dim CaminhoImagem As String = App_Path() & "\Imagens\Logo.jpg"
            objPage.AddCB_MM(30, 20, New RepImageMM(CaminhoImagem, 50, 20))
        End If


        i = 10

        objPage.AddCB_MM(5, New RepString(Grande, Empresa.Nome))

        Str = Trim(Empresa.Endereço) & "," & Trim(Empresa.Numero) & " - " & Trim(Empresa.Bairro) & " - " & Trim(Empresa.Cidade) & " - " & Trim(Empresa.Estado) & " CEP:" & Trim(Empresa.Cep)
        objPage.AddCB_MM(9, New RepString(GrandeCodigo, Str))

        StrTelefone = "Fone: " & Trim(Empresa.Fone)

        ' The e-mail line is drawn only when EndEntrega holds a value.
        If Not IsDBNull(Empresa.EndEntrega) Then
            objPage.AddCB_MM(12, New RepString(GrandeCodigo, " e-mail: " & Trim(Empresa.EndEntrega)))
        End If

        objPage.AddLT_MM(190, i, New RepString(GrandeCodigo, TimeOfDay))


        objPage.AddLT_MM(190, i + 5, New RepString(GrandeCodigo, Today))

        ' Header trace: i goes 10, 20 (title), 22 (rule), 23 (column captions), 26 (rule), 27, so
        ' the first order row is drawn at 27 mm.
        i = i + 10

        objPage.AddCB_MM(100, i, New RepString(Maior4, "Pedidos de Venda do período de " & DataInicial.Value.ToShortDateString & " a " & DataFinal.Value.ToShortDateString))

        i = i + 2

        objPage.AddLT_MM(5, i, New RepLineMM(Cinza, 200, 0))

        'L I ' Linha Horizontal

        i = i + 1

        objPage.AddLT_MM(5, i, New RepString(GrandeCodigo, "Cliente      Nome                                                                                                                           Data                     Pedido               Valor                     Telefone"))

        i = i + 3

        objPage.AddLT_MM(5, i, New RepLineMM(Cinza, 200, 0))

        ' Reset here so a second run of the report does not add to the previous total.
        TotalPedido = 0

        i = i + 1

        ' Each row takes 3 mm. Page one holds rows at 27, 30 ... 279 mm (85 rows). After a break,
        ' rows start at 16 mm and run to 280 mm (89 rows), because the break fires only when i
        ' exceeds 280.
        Do While reader.Read()

            objPage.AddRT_MM(16, i, New RepString(Normal, reader("cliente")))
            If Not IsDBNull(reader("nome")) Then
                objPage.AddLT_MM(20, i, New RepString(Normal, reader("nome")))
            End If

            ' Relies on the value's string form starting with yyyy-mm-dd. Characters 9-10, 6-7 and
            ' 1-4 are rearranged into dd/mm/yyyy.
            objPage.AddLT_MM(120, i, New RepString(Normal, Mid(reader("data"), 9, 2) & "/" & Mid(reader("data"), 6, 2) & "/" & Mid(reader("data"), 1, 4)))

            objPage.AddLT_MM(140, i, New RepString(Normal, reader("Número")))

            objPage.AddRT_MM(170, i, New RepString(Normal, FormatNumber(reader("valor"), 2)))
            objPage.AddRT_MM(200, i, New RepString(Normal, reader("telefone")))

            TotalPedido = TotalPedido + reader("valor")

            i += 3

            ' At a page break, the figure printed at the foot is the running sum of all rows so
            ' far, not this page's subtotal.
            If i > 280 Then
                i += 3
                objPage.AddRT_MM(200, i, New RepString(Normal, FormatNumber(TotalPedido, 2)))

                objPage.AddLT_MM(5, 289, New RepLineMM(Cinza, 200, 0))

                Pagina = Pagina + 1
                objPage.AddCB_MM(197, i + 6, New RepString(GrandeCodigo, "Página. " & Pagina))
                ' New Page adds another sheet to objRep. The captions and rule are repeated so
                ' each page can be read alone.
                objPage = New Page(objRep)
                i = 10

                objPage.AddLT_MM(5, i, New RepString(GrandeCodigo, "Cliente      Nome                                                                                                                           Data                     Pedido               Valor                     Telefone"))

                i = i + 3

                objPage.AddLT_MM(5, i, New RepLineMM(Cinza, 200, 0))

                i += 3

            End If

        Loop

        ' Closing here frees the connection before the PDF is written; the Finally check covers
        ' exits that skip this line.
        If connection.State = ConnectionState.Open Then connection.Close()

        If i > 280 Then
            objPage.AddLT_MM(5, i, New RepLineMM(Cinza, 200, 0))
            objPage.AddRT_MM(200, i + 3, New RepString(Normal, FormatNumber(TotalPedido, 2)))
            objPage.AddLT_MM(5, i + 3, New RepLineMM(Cinza, 200, 0))
            objPage.AddRT_MM(200, i + 3, New RepString(Normal, FormatNumber(TotalPedido, 2)))
            objPage.AddLT_MM(5, 289, New RepLineMM(Cinza, 200, 0))
            Pagina = Pagina + 1
            objPage.AddCB_MM(197, i + 6, New RepString(GrandeCodigo, "Página. " & Pagina))
            objPage.AddCB_MM(18, i + 6, New RepString(GrandeCodigo, "Pedido: ABA"))
            objPage = New Page(objRep)
            i = 6
        Else

            ' The grand total sits 3 mm below the last row, right-aligned at 200 mm.
            objPage.AddLT_MM(5, i, New RepLineMM(Cinza, 200, 0))
            objPage.AddRT_MM(200, i + 3, New RepString(Normal, FormatNumber(TotalPedido, 2)))
        End If

        ' The page number and label go at a fixed 292 mm on whichever page is current after the
        ' last break.
        Pagina = Pagina + 1
        objPage.AddCB_MM(197, 292, New RepString(GrandeCodigo, "Página. " & Pagina))

        objPage.AddCB_MM(18, 292, New RepString(GrandeCodigo, "Pedido: ABA"))


        ' Speichern des Reports

        Try

            ' Save writes the whole report, then Process.Start opens it with the program
            ' associated with .pdf. An error in either step only shows a message, and the method
            ' carries on.
            objRep.Save(Arquivo & ".pdf")
            Process.Start(Arquivo & ".pdf")

        Catch ex As Exception
            MsgBox("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try

        Cursor = Cursors.Default

        Finally
            ' Runs on every exit, including exceptions from opening or reading.
            If connection.State = ConnectionState.Open Then connection.Close()
            Cursor = Cursors.Default
        End Try

    End Sub

End Class
