' Builds a landscape purchase-order PDF with Root.Reports for the order number typed on the
' Compras form, then saves it and, unless ws_tipo is "email", opens it. The header comes from the
' company record and from the first row of an order, order item and supplier query. The body lists
' each item from a second query, drawing one row per item and starting new pages as rows fill up.
' Totals, observations and payment terms close the last page. Counters, totals, readers and the
' connection are shared variables that are not declared in the method, so the method resets each
' one before use.
Imports System.Data.OleDb
Imports System.IO
Imports Root.Reports

Partial Public Class Compras
    Inherits System.Windows.Forms.Form


#Region " Windows "


    Public Sub ImprimirOrçamento_Paisagem()
        Dim ws_vr As Double
        Dim data As String
        ' A blank order number stops the method before the cursor changes or any report object is
        ' built.
        If Trim(txtNumero.Text) = "" Then
            MsgBox("Informar número do pedido.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Freight is reset so that a freight value from an earlier order is not printed when this
        ' order's frete column is null.
        ws_Frete = 0
        Me.Cursor = Cursors.WaitCursor
        ' Each Page created with rep is added to this report in creation order, so the page break
        ' below only has to create a new Page and keep drawing on it.
        Dim rep As Report = New Report(New PdfFormatter)
        Dim condicao As String
        Dim pag As Page = New Page(rep)
        Dim optCourier As FontDef.StandardFont

        pag.SetLandscape()
        optCourier = FontDef.StandardFont.CourierOblique

        Dim FontDef8 As FontDef = New FontDef(rep, optCourier)
        Dim FontPropMM8 As FontPropMM = New FontPropMM(FontDef8, 2)
        Dim FontPropMM10 As FontPropMM = New FontPropMM(FontDef8, 4)
        Dim penP1_05 As PenPropMM = New PenPropMM(rep, 0.2, System.Drawing.Color.Black)
        Dim penP1_05_azul As PenPropMM = New PenPropMM(rep, 0.2, System.Drawing.Color.DarkBlue)
        Dim FontPropMM_normal As FontProp = New FontPropMM(FontDef8, 2.2)
        Dim FontPropMM_obs2 As FontPropMM = New FontPropMM(FontDef8, 1.2)
        Dim FontPropMM_detalhe3 As FontProp = New FontPropMM(FontDef8, 2)
        Dim FontPropMM_detalhe2 As FontProp = New FontPropMM(FontDef8, 2.8)
        Dim AlinhadoCentro As New StringFormat(StringFormat.GenericDefault)
        Dim AlinhadoEsquerda As New StringFormat(StringFormat.GenericDefault)
        Dim AlinhadoDireita As New StringFormat(StringFormat.GenericDefault)
        AlinhadoCentro.Alignment = StringAlignment.Center
        AlinhadoEsquerda.Alignment = StringAlignment.Near
        AlinhadoDireita.Alignment = StringAlignment.Far

        ' The company record supplies the header text. When no company matches the current company
        ' code, no PDF is produced.
        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Empresas Is Nothing Then
            MsgBox("Empresa não Encontrada.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        pag.AddLT_MM(100, 2, New RepString(FontPropMM10, Empresas.Nome))
        pag.AddLT_MM(115, 8, New RepString(FontPropMM_detalhe3, Empresas.Endereço & ", " & Empresas.Numero & " Bairro: " & Empresas.Bairro))
        pag.AddLT_MM(115, 12, New RepString(FontPropMM_detalhe3, "Cep: " & Empresas.Cep & " " & Empresas.Cidade & " - " & Empresas.Estado & "     Fone : " & Empresas.Fone))
        pag.AddLT_MM(115, 16, New RepString(FontPropMM_detalhe3, "CNPJ: " & Empresas.cgc & "    IE: " & Empresas.IEstadual))
        Try
            ' Logo errors only show a message. The cursor is switched to default for the message
            ' box and back to waiting, and the report goes on without the image.
            If Trim(LogoUsuário) <> "" Then
                pag.AddLT_MM(5, 8, New RepImage(CódigoDoUsuário & "-" & Fu_le_Meuini("compras", "Logotipo", 200), 200, 70))
            End If
        Catch erro As Exception
            Me.Cursor = Cursors.Default
            MsgBox("Erro ao Carregar Logotipo. " & Err.Description)
            Me.Cursor = Cursors.WaitCursor
        End Try
        data = "Data :  "
        Conexao = New OleDbConnection(ConnectionString)
        Sql = "SELECT forn_codigo as codfor,descrição,forn_tel as Fone,forn_endereço,forn_num,forn_Razao,datapedido,condições,forn_cep,forn_cidade,forn_estado,forn_cgc,forn_inscr,"
        Sql = Sql & "quantidade,valor,DataEntrega,comprador,dataprevista,frete FROM compras,compras2,fornecedores "
        ' OleDb binds "?" markers by position, not by name, so the supplier code must be added
        ' before the order number to match the marker order.
        Sql = Sql & " WHERE compras.número = compras2.número And forn_codigo=?"
        Sql = Sql & "  And compras.número = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@codfor", txtCodFornecedor.Text)
        cmd.Parameters.AddWithValue("@numero", txtNumero.Text)
        Try
            Conexao.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first matching row is read. Buyer, dates, payment terms, freight and
            ' supplier data come from it. With no row, the method ends without saving anything.
            If MyDR.Read Then
                If Not IsDBNull(MyDR("frete")) Then
                    ws_Frete = MyDR("frete")

                End If
                ' The "Data :" label sits at x 250 and the order date at x 270 on the same line,
                ' forming one field.
                pag.AddLT_MM(250, 20, New RepString(FontPropMM_detalhe3, data))
                pag.AddLT_MM(250, 30, New RepString(FontPropMM_detalhe3, "Comprador : " & MyDR("comprador")))
                pag.AddLT_MM(250, 35, New RepString(FontPropMM_detalhe3, "Previsão  : " & MyDR("DataPrevista")))

                ' condicao is kept because it is only printed in the footer after the item loop.
                condicao = MyDR("condições")
                pag.AddLT_MM(270, 20, New RepString(FontPropMM_detalhe3, FormatDateTime(MyDR("datapedido"), DateFormat.ShortDate)))


                pag.AddLT_MM(125, 30, New RepString(FontPropMM_detalhe2, "Ordem de Compra N°: " & txtNumero.Text))

                ' The barcode is written to a fixed file in the application folder and read back
                ' by RepImage. Deleting it first makes SaveImage write a fresh image.
                Dim b As BarcodeLib.Barcode = New BarcodeLib.Barcode(txtNumero.Text, BarcodeLib.TYPE.CODE39)
                ' The encoded image is also shown on the form in PictureBox1. The saved JPG is
                ' placed on the page at 150 by 50.
                PictureBox1.Image = b.Encode(BarcodeLib.TYPE.CODE39, txtNumero.Text, 300, 150)
                If System.IO.File.Exists(App_Path() & "\comprasBARRAS.JPG") Then
                    System.IO.File.Delete(App_Path() & "\comprasBARRAS.JPG")
                End If
                b.SaveImage(App_Path() & "\comprasBARRAS.JPG", BarcodeLib.SaveTypes.JPG)
                pag.AddLT_MM(195, 15, New RepImage(App_Path() & "\comprasBARRAS.JPG", 150, 50))

                pag.AddLT_MM(5, 43, New RepLineMM(penP1_05, 290, 0))

                pag.AddLT_MM(5, 47, New RepString(FontPropMM_detalhe3, "Fornecedor : " & MyDR("codfor") & " - " & MyDR("forn_Razao")))

                pag.AddLT_MM(5, 52, New RepString(FontPropMM_detalhe3, MyDR("forn_endereço") & ", " & MyDR("forn_num") & "  CEP:" & MyDR("forn_cep") & " Cidade: " & MyDR("forn_cidade") & " UF: " & MyDR("forn_estado")))

                pag.AddLT_MM(5, 56, New RepString(FontPropMM_detalhe3, "Fone : " & MyDR("fone")))

                pag.AddLT_MM(5, 60, New RepString(FontPropMM_detalhe3, "CNPJ : " & MyDR("forn_cgc") & " IE: " & MyDR("forn_inscr")))

                pag.AddLT_MM(5, 69, New RepLineMM(penP1_05, 290, 0))

                pag.AddLT_MM(5, 73, New RepLineMM(penP1_05, 290, 0))


                ' Text columns are left-anchored with AddLT_MM and numeric columns are
                ' right-anchored with AddRT_MM. Item values use the same x positions, so their
                ' right edges line up with these headings.
                pag.AddLT_MM(5, 70, New RepString(FontPropMM_detalhe3, "Código"))
                pag.AddLT_MM(17, 70, New RepString(FontPropMM_detalhe3, "Referência"))
                pag.AddLT_MM(50, 70, New RepString(FontPropMM_detalhe3, "Descrição"))
                pag.AddRT_MM(200, 70, New RepString(FontPropMM_detalhe3, "Unitário"))
                pag.AddRT_MM(215, 70, New RepString(FontPropMM_detalhe3, "Qtde"))
                pag.AddRT_MM(235, 70, New RepString(FontPropMM_detalhe3, "Sub Total"))
                pag.AddRT_MM(250, 70, New RepString(FontPropMM_detalhe3, "vr. IPI"))
                pag.AddRT_MM(270, 70, New RepString(FontPropMM_detalhe3, "vr. ICMS ST"))
                pag.AddRT_MM(295, 70, New RepString(FontPropMM_detalhe3, "Total"))
            Else
                Me.Cursor = Cursors.Default
                MsgBox("Empresa não Encontrada.", MsgBoxStyle.Critical)
                Exit Sub
            End If


            Conexao.Close()
        Catch e As System.IndexOutOfRangeException
            Me.Cursor = Cursors.WaitCursor
            MsgBox(e.Message & " ----- Erro na gravação da observação")
            LogErro(e.Message & " -- erro na gravação da observação")
        End Try

        pagina = 1
        ' The SQL Server query uses convert(money) and the other one uses format(valor,'0.00000').
        ' Both return the column as valor, so the drawing code is the same for either database.
        If TipoBcoDados = "SQL" Then
            ' estoque_referência is selected only when the ImprimirReferencia setting is "S". The
            ' loop checks the same setting before reading that column.
            If UCase(Fu_le_Meuini("compras", "ImprimirReferencia", 3)) = "S" Then
                Sql = "SELECT codproduto,descrição,quantidade,convert(money,valor) As valor,DataEntrega,valipi,icmssubst,estoque_referência FROM compras2,produtos WHERE número =? and estoque_codigo=codproduto "
            Else
                Sql = "SELECT codproduto,descrição,quantidade,convert(money,valor) As valor,DataEntrega,valipi,icmssubst FROM compras2,produtos WHERE número =? and estoque_codigo=codproduto "
            End If
        Else
            If UCase(Fu_le_Meuini("compras", "ImprimirReferencia", 3)) = "S" Then
                Sql = "SELECT codproduto,descrição,quantidade,format(valor,'0.00000') As valor,DataEntrega,valipi,icmssubst,estoque_referência FROM compras2,produtos WHERE número =? and estoque_codigo=codproduto "
            Else
                Sql = "SELECT codproduto,descrição,quantidade,format(valor,'0.00000') As valor,DataEntrega,valipi,icmssubst FROM compras2,produtos WHERE número =? and estoque_codigo=codproduto "
            End If
        End If

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@numero", txtNumero.Text)
        Try
            Conexao.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' linha_aux is the y position actually drawn at. linha is advanced alongside it but is
            ' not used for drawing here.
            linha = 88

            linha_aux = 76
            ws_TotalProduto = 0
            ws_totalIPI = 0
            ws_TotalicmsST = 0
            While MyDR.Read
                Try
                    ' This lookup looks for the supplier's own code for the product and reuses the
                    ' connection that the item reader is using.
                    Sql = "select * from codoriginalfor where codfor=? and  codpro=?"
                    cmd2 = New OleDbCommand(Sql, Conexao)
                    cmd2.Parameters.AddWithValue("@codfor", txtCodFornecedor.Text)
                    cmd2.Parameters.AddWithValue("@codpro", MyDR("codproduto").ToString())
                    MyDrCombo = cmd2.ExecuteReader(CommandBehavior.CloseConnection)
                    If MyDrCombo.Read Then
                        ' The supplier's code is cut to 20 characters. The stock reference
                        ' fallback below is cut to 15.
                        pag.AddLT_MM(5, linha_aux, New RepString(FontPropMM_detalhe3, MyDR("codproduto") & "   " & Mid(MyDrCombo("codoriginal"), 1, 20)))
                    Else
                        If UCase(Fu_le_Meuini("compras", "ImprimirReferencia", 3)) = "S" Then
                            If IsDBNull(MyDR("estoque_referência")) Then
                                pag.AddLT_MM(5, linha_aux, New RepString(FontPropMM_detalhe3, MyDR("codproduto")))
                            Else
                                pag.AddLT_MM(5, linha_aux, New RepString(FontPropMM_detalhe3, MyDR("codproduto") & "   " & Mid(MyDR("estoque_referência"), 1, 15)))
                            End If

                        Else
                            pag.AddLT_MM(5, linha_aux, New RepString(FontPropMM_detalhe3, MyDR("codproduto")))
                        End If


                    End If
                Catch c As Exception
                    MsgBox("Erro na leitura do código original do fornecedor. " & Err.Description, MsgBoxStyle.Critical)
                End Try

                ' IPI and ICMS ST default to 0 when null or non-numeric, so the arithmetic and the
                ' running totals never see DBNull.
                ws_ValIPI = 0
                If Not IsDBNull(MyDR("valipi")) AndAlso IsNumeric(MyDR("valipi")) Then
                    ws_ValIPI = MyDR("valipi")
                End If

                ws_ValorIcmsST = 0
                If Not IsDBNull(MyDR("icmssubst")) AndAlso IsNumeric(MyDR("icmssubst")) Then
                    ws_ValorIcmsST = MyDR("icmssubst")
                End If

                pag.AddLT_MM(50, linha_aux, New RepString(FontPropMM_detalhe3, MyDR("descrição")))
                pag.AddRT_MM(200, linha_aux, New RepString(FontPropMM_detalhe3, FormatNumber(MyDR("valor"), 5)))
                pag.AddRT_MM(215, linha_aux, New RepString(FontPropMM_detalhe3, MyDR("quantidade")))
                pag.AddRT_MM(235, linha_aux, New RepString(FontPropMM_detalhe3, FormatNumber(MyDR("valor") * MyDR("quantidade"), 2)))
                pag.AddRT_MM(250, linha_aux, New RepString(FontPropMM_detalhe3, FormatNumber(ws_ValIPI, 2)))
                pag.AddRT_MM(270, linha_aux, New RepString(FontPropMM_detalhe3, FormatNumber(ws_ValorIcmsST, 2)))

                ' The subtotal is rounded to 5 decimals before the taxes are added. For example,
                ' valor 2.5 and quantidade 3 give 7.5; with IPI 0.75 and ICMS ST 0.30 the row
                ' total is 8.55.
                ws_vr = FormatNumber(MyDR("valor") * MyDR("quantidade"), 5)
                pag.AddRT_MM(295, linha_aux, New RepString(FontPropMM_detalhe3, FormatNumber(ws_vr + CDbl(ws_ValIPI) + CDbl(ws_ValorIcmsST), 2)))
                ' The product total adds the subtotal rounded to 2 decimals, the same figure
                ' printed in the Sub Total column, so the printed subtotals add up to the printed
                ' total.
                ws_TotalProduto = ws_TotalProduto + FormatNumber(MyDR("valor") * MyDR("quantidade"), 2)
                ws_totalIPI = ws_totalIPI + ws_ValIPI
                ws_TotalicmsST = ws_TotalicmsST + ws_ValorIcmsST
                linha = linha + 4
                linha_aux = linha_aux + 4

                ' A break happens once linha_aux reaches 182. The first page holds rows at y 76
                ' through 180 (27 rows). Continuation pages start at 17 and hold rows 17 through
                ' 181 (42 rows).
                If linha_aux + 8 >= 190 Then

                    ' The current page is closed with a rule and its page number before the new
                    ' page replaces pag.
                    pag.AddLT_MM(5, linha_aux, New RepLineMM(penP1_05, 290, 0))

                    pag.AddLT_MM(278, linha_aux + 5, New RepString(FontPropMM_detalhe3, "Pagina : " & pagina))

                    pag = New Page(rep)
                    pag.SetLandscape()

                    linha = 10
                    pagina = pagina + 1
                    linha_aux = 6

                    pag.AddLT_MM(125, linha_aux, New RepString(FontPropMM_detalhe2, "Pedido de Compra N°: " & txtNumero.Text))

                    pag.AddLT_MM(5, linha_aux + 5, New RepLineMM(penP1_05, 290, 0))
                    linha_aux = linha_aux + 6

                    pag.AddLT_MM(5, linha_aux, New RepString(FontPropMM_detalhe3, "Código"))
                    pag.AddLT_MM(17, linha_aux, New RepString(FontPropMM_detalhe3, "Referência"))
                    pag.AddLT_MM(37, linha_aux, New RepString(FontPropMM_detalhe3, "Descrição"))
                    pag.AddRT_MM(200, linha_aux, New RepString(FontPropMM_detalhe3, "Unitário"))
                    pag.AddRT_MM(215, linha_aux, New RepString(FontPropMM_detalhe3, "Qtde"))
                    pag.AddRT_MM(235, linha_aux, New RepString(FontPropMM_detalhe3, "Sub Total"))
                    pag.AddRT_MM(250, linha_aux, New RepString(FontPropMM_detalhe3, "vr. IPI"))
                    pag.AddRT_MM(270, linha_aux, New RepString(FontPropMM_detalhe3, "vr. ICMS ST"))
                    pag.AddRT_MM(295, linha_aux, New RepString(FontPropMM_detalhe3, "Total"))

                    pag.AddLT_MM(5, linha_aux + 3, New RepLineMM(penP1_05, 290, 0))

                    ' The first row on a continuation page starts at 17, which overrides the value
                    ' reached after the heading offsets above.
                    linha_aux = 17

                End If


            End While

            ' The totals block starts 2 mm below the rule under the last row, on whichever page is
            ' current.
            pag.AddLT_MM(5, linha_aux, New RepLineMM(penP1_05, 290, 0))
            linha_aux = linha_aux + 2


            pag.AddLT_MM(240, linha_aux, New RepString(FontPropMM_normal, "Produtos R$ "))
            pag.AddRT_MM(294, linha_aux, New RepString(FontPropMM_normal, FormatNumber(ws_TotalProduto, 2)))

            pag.AddLT_MM(240, linha_aux + 4, New RepString(FontPropMM_normal, "Frete R$ "))
            pag.AddRT_MM(294, linha_aux + 4, New RepString(FontPropMM_normal, FormatNumber(ws_Frete, 2)))

            pag.AddLT_MM(240, linha_aux + 8, New RepString(FontPropMM_normal, "ICMS ST R$ "))
            pag.AddRT_MM(294, linha_aux + 8, New RepString(FontPropMM_normal, FormatNumber(ws_TotalicmsST, 2)))
            pag.AddLT_MM(240, linha_aux + 12, New RepString(FontPropMM_normal, "IPI R$ "))
            pag.AddRT_MM(294, linha_aux + 12, New RepString(FontPropMM_normal, FormatNumber(ws_totalIPI, 2)))
            pag.AddLT_MM(240, linha_aux + 16, New RepString(FontPropMM_normal, "Total R$ "))
            ' The grand total is products plus IPI plus ICMS ST plus the freight read from the
            ' header query.
            pag.AddRT_MM(294, linha_aux + 16, New RepString(FontPropMM_normal, FormatNumber(ws_TotalProduto + ws_totalIPI + ws_TotalicmsST + ws_Frete, 2)))


            ' The footer lines use fixed positions from 180 to 202 on the last page, whatever the
            ' number of rows.
            pag.AddLT_MM(5, 180, New RepString(FontPropMM_detalhe3, "Observações : Na emissão da NF-e, deve constar o número da nossa OC no campo observações com o caracter '@', exemplo @" & txtNumero.Text & "@"))

            ' The observation text is printed as two 200-character slices. Characters past 400 are
            ' not printed, and a short text leaves the second line empty.
            pag.AddLT_MM(5, 185, New RepString(FontPropMM_detalhe3, Mid(txtOBS.Text, 1, 200)))
            pag.AddLT_MM(5, 190, New RepString(FontPropMM_detalhe3, Mid(txtOBS.Text, 201, 200)))

            pag.AddLT_MM(5, 195, New RepString(FontPropMM_detalhe3, "Condição de Pagamento:  " & condicao))

            pag.AddLT_MM(5, 200, New RepLineMM(penP1_05, 290, 0))

            ' The print stamp uses the current date and time of day in the machine's regional
            ' format.
            pag.AddLT_MM(5, 202, New RepString(FontPropMM_detalhe3, "Impresso em: " & Today() & " " & TimeOfDay()))

            pag.AddLT_MM(278, 202, New RepString(FontPropMM_detalhe3, "Pagina : " & pagina))
            Conexao.Close()
        Catch e As Exception
            ' Errors in the item section are rethrown to the caller, so no PDF is saved for that
            ' call.
            Throw e
        End Try


        ' The file name joins the order number, the machine name and the current second. For
        ' example, order 123 on machine PC1 at second 7 gives compras-123-PC17.pdf.
        caminho = App_Path() & "\compras\compras-" & txtNumero.Text & "-" & Environment.MachineName & Replace(TimeOfDay.Second, ":", "") & ".pdf"

        Try
            ' When saving fails, the method shows the error and returns without opening anything.
            rep.Save(caminho)
        Catch erro As Exception
            MsgBox("Erro: " & Err.Description)
            Exit Sub
        End Try
        ' In email mode the saved PDF is left for the caller. Otherwise Process.Start opens it
        ' with the program the system associates with PDF files.
        If ws_tipo <> "email" Then
            Try
                Process.Start(caminho)
            Catch erro As Exception
                MsgBox(erro.Message)
            End Try
        End If
        Me.Cursor = Cursors.Default
    End Sub

#End Region

End Class
