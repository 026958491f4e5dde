' Produces two date-range reports from the database. One is a PDF listing of stock adjustments,
' filtered by an optional store text. The other is an .xlsx sheet of invoices joined to their
' client, region, carrier and order. Both build their query in the shared `mysql` string, run it
' through the shared `Conexao` and `cmd`, and then open the saved file with its associated
' application. The date literals use quoted strings or #…# depending on `TipoBcoDados`.
' `Cabeçalho` prints a header block through a late-bound print object and advances the class-level
' `pagina` counter.
Imports Independentsoft.Office
Imports System.IO
Imports BarcodeLib
Imports Gerador_Relatório_Excel.Model

Partial Public Class FrmMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads adjustment rows between `DataInicial` and `DataFinal`, lays them out on A4-style pages
    ''' in millimetre coordinates, and saves the PDF under a timestamped name. It returns early,
    ''' with a message, when the query fails or finds no rows.
    ''' </summary>
    Private Sub TransferênciaEstoque()
        Dim espaco As Integer
        espaco = 1
        If TipoBcoDados = "SQL" Then
            mysql = "select Data,código,estoque_descrição as Descrição,Anterior,qte as Enviado,Obs as Loja from ajuste,produtos where código=estoque_codigo  "
            mysql = mysql & " and data >='" & ConverteDataSQL(DataInicial.Value) & "' And data <= '" & ConverteDataSQL(DataFinal.Value) & "' "
        Else
            mysql = "select Data,código,estoque_descrição as Descrição,Anterior,qte as Enviado,Obs as Loja from ajuste,produtos where código=estoque_codigo  "
            mysql = mysql & " and data >=#" & ConverteData(DataInicial.Value) & "# And data <= #" & ConverteData(DataFinal.Value) & "# "
        End If

        'QUALQUER SELECIONADO NO COMBO PARA FILTRAR A CONSULTA
        If ComboFiltro1.SelectedIndex <> -1 Then
            mysql = mysql & " and obs like ? "
        End If
        mysql = mysql & " order by data,código "

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        If ComboFiltro1.SelectedIndex <> -1 Then
            ' OleDb matches `?` placeholders by position, not by name, so "@obs" is only a label.
            ' Wrapping the combo text in % on both sides makes it a contains-match, so "Centro"
            ' also selects "Loja Centro 2".
            cmd.Parameters.AddWithValue("@obs", "%" & ComboFiltro1.Text & "%")
        End If


        Dim linha As Integer
        Dim Row As System.Data.OleDb.OleDbDataReader
        Try
            cmd.CommandText = mysql
            Row = cmd.ExecuteReader

            If Not Row.HasRows Then
                MsgBox("Sem registros no período.", vbInformation)
                Row.Close()
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("ERRO: " & Err.Description)
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
            Exit Sub
        End Try


        Me.Cursor = Cursors.WaitCursor

        ' Each `Page` built on `Report` is appended to it in creation order, so replacing `Page`
        ' later starts a new sheet without losing the earlier ones.
        Dim Report As New Root.Reports.Report(New Root.Reports.PdfFormatter())
        Dim Page As New Root.Reports.Page(Report)

        'fonte padrão analitica
        Dim sansBoldUnderline As New Root.Reports.FontDef(Report, "Arial")
        Dim Courier As New Root.Reports.FontDef(Report, Root.Reports.FontDef.StandardFont.CourierOblique)

        Dim toolpanel As New Root.Reports.FontPropMM(sansBoldUnderline, 2)
        Dim titulo_analitico As New Root.Reports.FontPropMM(sansBoldUnderline, 4)
        titulo_analitico.bBold = True
        Dim titulo_analitico1 As New Root.Reports.FontPropMM(sansBoldUnderline, 2)
        titulo_analitico1.bBold = True
        Dim titulo_analitico_Itens As New Root.Reports.PenPropMM(Report, 0.2, Color.Black)
        Dim titulo_analitico_Itens1 As New Root.Reports.PenPropMM(Report, 0.4, Color.Black)
        Dim Texto004 As String = "------------------------------------------------------------------------------------------------------------------------------------------------------------------"

        Dim peq1 As New Root.Reports.FontPropMM(Courier, 1.8)
        Dim peq2 As New Root.Reports.FontPropMM(Courier, 2.5)
        Dim grande As New Root.Reports.FontPropMM(Courier, 3.2)

        Dim BarBcoDados As New Root.Reports.FontDef(Report, "c39hrp36dltt")
        Dim font_BarCode As New Root.Reports.FontDef(Report, Root.Reports.FontDef.StandardFont.Courier)
        Dim size_BarCode As New Root.Reports.FontPropMM(font_BarCode, 5)
        Dim tamanho As String = 10
        'barcode settings
        Dim codigoBarras As New Barcode()
        Dim imagem1, imagem2 As Bitmap
        Dim tipoBarra As TYPE = TYPE.UNSPECIFIED
        Dim textoBarra As String = "123456"

        ' This local `pagina` hides the class-level counter that `Cabeçalho` uses, so the PDF
        ' numbering always starts from zero.
        Dim pagina As Integer = 0
        linha = 41

        ' The logo is drawn only when the image file exists, so a missing file just leaves that
        ' area blank.
        If Dir(App_Path() & "\Imagens\Logo.jpg") <> "" Then
            Page.AddCB_MM(30, 20, New Root.Reports.RepImageMM(App_Path() & "\Imagens\Logo.jpg", 50, 20))
        End If

        ' `linha` is the vertical position in millimetres from the page top; every element below
        ' is placed relative to it.
        linha = 10
        Page.AddCB_MM(5, New Root.Reports.RepString(titulo_analitico, Empresa.Nome))
        Dim end1, txt As String
        end1 = Trim(Empresa.Endereço) & "," & Trim(Empresa.Numero) & " - " & Trim(Empresa.Bairro) _
                        & " - " & Trim(Empresa.Cidade) & " - " & Trim(Empresa.Estado) & " CEP:" & Trim(Empresa.Cep)
        Page.AddCB_MM(9, New Root.Reports.RepString(toolpanel, end1))
        txt = "Fone: " & Trim(Empresa.Fone)
        If Not IsDBNull(Empresa.EndEntrega) Then Page.AddCB_MM(12, New Root.Reports.RepString(toolpanel, " e-mail: " & Trim(Empresa.EndEntrega)))

        ' Time and date are placed at x=190, near the right margin, at rows 10 and 15.
        Page.AddLT_MM(190, linha, New Root.Reports.RepString(toolpanel, TimeOfDay))
        Page.AddLT_MM(190, linha + 5, New Root.Reports.RepString(toolpanel, Today))

        linha += 10

        Page.AddCB_MM(100, linha, New Root.Reports.RepString(grande, "Transferência de estoque"))

        linha += 2
        Page.AddLT_MM(5, linha, New Root.Reports.RepLineMM(titulo_analitico_Itens, 200, 0))

        linha += 1

        ' The column titles are aligned by embedded spaces, so changing font or size shifts them
        ' away from the data columns at x=27/48/60/150/200.
        Page.AddLT_MM(5, linha, New Root.Reports.RepString(toolpanel, "                               Data                  Código   Descrição                                                                                              Qtde                        Loja"))
        linha += 3
        Page.AddLT_MM(5, linha, New Root.Reports.RepLineMM(titulo_analitico_Itens, 200, 0))


        linha += 1
        While Row.Read
            ' The date is turned into yyyy-MM-dd text before `FormataData` receives it, so that
            ' helper gets the same input whatever the provider's date type.
            Page.AddLT_MM(27, linha, New Root.Reports.RepString(peq2, FormataData(Format(CDate(Row("data")), "yyyy-MM-dd"))))
            Page.AddLT_MM(48, linha, New Root.Reports.RepString(peq2, Row("código")))
            ' Descriptions are cut to their first 30 characters so they stay left of the quantity
            ' column, which is right-aligned at x=150.
            Page.AddLT_MM(60, linha, New Root.Reports.RepString(peq2, Mid(Row("Descrição"), 1, 30)))
            Page.AddRT_MM(150, linha, New Root.Reports.RepString(peq2, Row("enviado")))
            Page.AddRT_MM(200, linha, New Root.Reports.RepString(peq2, Row("Loja")))
            ' Each row takes 4 mm. On page one the rows start at 27, so the row at 279 pushes
            ' `linha` to 283 and triggers a break after 64 rows. On later pages the rows start at
            ' 16, which gives 67 rows (16 to 280).
            linha += 4
            If linha > 280 Then
                ' The closing rule is drawn at a fixed 289 mm and the page number at `linha`+6, so
                ' it sits just under that rule.
                Page.AddLT_MM(5, 289, New Root.Reports.RepLineMM(titulo_analitico_Itens, 200, 0))

                pagina += 1
                Page.AddCB_MM(197, linha + 6, New Root.Reports.RepString(toolpanel, "Página. " & pagina))
                Page = New Root.Reports.Page(Report)
                ' The new page repeats only the column header (rule at 13, first row at 16), not
                ' the company block or title.
                linha = 10
                Page.AddLT_MM(5, linha, New Root.Reports.RepString(toolpanel, "                               Data                  Código   Descrição                                                                                              Qtde                        Loja"))
                linha += 3
                Page.AddLT_MM(5, linha, New Root.Reports.RepLineMM(titulo_analitico_Itens, 200, 0))
                linha = linha + 3
            End If
        End While

        If Conexao.State = ConnectionState.Open Then Conexao.Close()
        If linha > 280 Then
            Page.AddLT_MM(5, 289, New Root.Reports.RepLineMM(titulo_analitico_Itens, 200, 0))

            pagina += 1
            Page.AddCB_MM(197, linha + 6, New Root.Reports.RepString(toolpanel, "Página. " & pagina))
            Page.AddCB_MM(18, linha + 6, New Root.Reports.RepString(toolpanel, "Pedido: " & "ABA"))
            Page = New Root.Reports.Page(Report)
            linha = 6

        End If

        ' On the last page the rule goes 5 mm below the final row, while the page number and label
        ' go to the fixed footer position at 292 mm.
        Page.AddLT_MM(5, linha + 5, New Root.Reports.RepLineMM(titulo_analitico_Itens, 200, 0))

        pagina += 1
        Page.AddCB_MM(197, 292, New Root.Reports.RepString(toolpanel, "Página. " & pagina))
        Page.AddCB_MM(18, 292, New Root.Reports.RepString(toolpanel, "Pedido: " & "ABA"))

        Dim salvar As String
        ' Slashes and colons are stripped from the current date and time so the name is usable as
        ' a file name. It also varies by second, which keeps repeated runs from colliding.
        salvar = App_Path() & "arquivos" & "\ListaAjustes" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "")

        Try
            Report.Save(salvar & ".pdf")
            Process.Start(salvar & ".pdf")
        Catch ex As Exception
            MsgBox("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Increments the class-level `pagina` before printing, so callers that want numbering from 1
    ''' need it at 0 before the first call. `imp` is late-bound, so `FontName`, `FontSize` and
    ''' `Print` are resolved at run time.
    ''' </summary>
    Sub Cabeçalho(ByVal imp)
        pagina += 1
        imp.FontName = "Arial"
        imp.FontSize = 10
        imp.Print(Empresa.Nome)
        ' TAB(145) moves the page label to column 145 on the same printed line as the date and
        ' time.
        imp.Print(Today & " " & TimeOfDay, TAB(145), "Página: " & pagina)
        imp.Print(ws_hifem)
        imp.Print("Pedidos pendentes de entrega de: " & Format(DataInicial.Value, "dd/MM/yyyy") & " a " & Format(DataFinal.Value, "dd/MM/yyyy"))
        imp.Print(ws_hifem)

    End Sub
    ''' <summary>
    ''' Builds a worksheet with a fixed header in row 1 and one row per invoice in columns A–R, then
    ''' saves it as .xlsx and opens it. If no invoice matches, no file is written.
    ''' </summary>
    Sub ListaComissão()
        Me.Cursor = Cursors.WaitCursor

        Dim ws As New Independentsoft.Office.Spreadsheet.Worksheet
        ws("A1") = New Independentsoft.Office.Spreadsheet.Cell("Número")
        ws("B1") = New Independentsoft.Office.Spreadsheet.Cell("DataEntrega")
        ws("C1") = New Independentsoft.Office.Spreadsheet.Cell("Emissão")
        ws("D1") = New Independentsoft.Office.Spreadsheet.Cell("RazaoSocial")
        ws("E1") = New Independentsoft.Office.Spreadsheet.Cell("Fatura")
        ws("F1") = New Independentsoft.Office.Spreadsheet.Cell("Rastreio")
        ws("G1") = New Independentsoft.Office.Spreadsheet.Cell("FreteCobrado")
        ws("H1") = New Independentsoft.Office.Spreadsheet.Cell("QteVolume")
        ws("I1") = New Independentsoft.Office.Spreadsheet.Cell("PedCli")
        ws("J1") = New Independentsoft.Office.Spreadsheet.Cell("Pedido")
        ws("K1") = New Independentsoft.Office.Spreadsheet.Cell("PesoBruto")
        ws("L1") = New Independentsoft.Office.Spreadsheet.Cell("Frete")
        ws("M1") = New Independentsoft.Office.Spreadsheet.Cell("Cidade")
        ws("N1") = New Independentsoft.Office.Spreadsheet.Cell("Estado")
        ws("O1") = New Independentsoft.Office.Spreadsheet.Cell("Regiao")
        ws("P1") = New Independentsoft.Office.Spreadsheet.Cell("Transportadora")
        ws("Q1") = New Independentsoft.Office.Spreadsheet.Cell("ICMSST")
        ws("R1") = New Independentsoft.Office.Spreadsheet.Cell("Obs")

        ' `i` starts at 1 (the header row) and is incremented before each write, so the first
        ' invoice lands in row 2.
        Dim i As Integer = 1
        Conexao = New OleDb.OleDbConnection(ConnectionString)

        mysql = "select f.número,p.datarecebida as DataEntrega, f.emissão,c.razaosocial,p.faturaEntrega as fatura,p.rastreio,p.fretecobrado,f.qtevolume,f.seupedido as PedCli,f.pedido,f.pesoBruto,f.Frete,f.cidade,f.estado "
        mysql = mysql & ",r.descricao as Regiao ,T.EMpresa as Transportadora,f.icmsubst as ICMSST,f.obs "
        mysql = mysql & " from fatura f,clientes c,regiao R ,transportadora t,pedidos p "
        ' Dates are quoted strings when TipoBcoDados is "SQL" and #...# literals otherwise. The joins are
        ' inner, so an invoice without a matching client, region, carrier or order is left out of
        ' the sheet.
        If TipoBcoDados = "SQL" Then
            mysql = mysql & " where f.emissão >='" & ConverteDataSQL(DataInicial.Value) & "' And f.emissão <= '" & ConverteDataSQL(DataFinal.Value) & "' And f.cliente = c.codigocliente And c.regiao = r.codigo And t.código = f.transportadora And f.pedido = p.número And p.lançamento = 0 and f.flag='0' "
        Else
            mysql = mysql & " where f.emissão >=#" & ConverteData(DataInicial.Value) & "# And f.emissão <= #" & ConverteData(DataFinal.Value) & "# And f.cliente = c.codigocliente And c.regiao = r.codigo And t.código = f.transportadora And f.pedido = p.número And p.lançamento = 0 and f.flag='0' "
        End If
        mysql = mysql & " order by f.número "

        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        Try
            cmd.Connection.Open()
            ' With CloseConnection, closing `MyDR` also closes `Conexao`; the Finally block closes
            ' both anyway.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then

                While MyDR.Read

                    i = i + 1
                    ws("A" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("número").ToString)
                    ' Only the delivery date is tested for DBNull; a missing delivery date becomes
                    ' an empty cell, not a formatting error.
                    If IsDBNull(MyDR("dataentrega")) Then
                        ws("B" & i) = New Independentsoft.Office.Spreadsheet.Cell("")
                    Else
                        ' Dates are stored as dd/MM/yyyy text, not as date values, so the
                        ' spreadsheet treats them as strings.
                        ws("B" & i) = New Independentsoft.Office.Spreadsheet.Cell(Format(MyDR("dataentrega"), "dd/MM/yyyy").ToString)
                    End If

                    ws("C" & i) = New Independentsoft.Office.Spreadsheet.Cell(Format(MyDR("Emissão"), "dd/MM/yyyy").ToString)
                    ws("D" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("RazaoSocial").ToString)
                    ws("E" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("Fatura").ToString)
                    ws("F" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("Rastreio").ToString)
                    ws("G" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("FreteCobrado").ToString)
                    ws("H" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("QteVolume").ToString)
                    ws("I" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("PedCli").ToString)
                    ws("J" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("Pedido").ToString)
                    ws("K" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("PesoBruto").ToString)
                    ws("L" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("Frete").ToString)
                    ws("M" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("Cidade").ToString)
                    ws("N" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("Estado").ToString)
                    ws("O" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("Regiao").ToString)
                    ws("P" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("Transportadora").ToString)
                    ws("Q" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("ICMSST").ToString)
                    ws("R" & i) = New Independentsoft.Office.Spreadsheet.Cell(MyDR("Obs").ToString)


                End While
                Dim arquivo As String

                ' Same timestamp scheme as the PDF report; the "ListaFaturas" prefix keeps the two
                ' outputs apart in the same folder.
                arquivo = App_Path() & "arquivos" & "\ListaFaturas" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"

                'VERIFICA SE CAMINHO DO DIERETORIO É VÁLIDO
                If Not Directory.Exists(App_Path() & "arquivos") Then
                    Directory.CreateDirectory(App_Path() & "arquivos")
                End If

                ' This inner handler keeps a save or open failure from reaching the outer Catch,
                ' so the reader is still closed by Finally.
                Try
                    Dim Book As New Independentsoft.Office.Spreadsheet.Workbook 'Cria uma nova planilha
                    Book.Sheets.Add(ws)
                    Book.Save(arquivo, True)

                    Process.Start(arquivo)
                Catch ex As Exception
                    MsgBox("Erro: " & Err.Description)
                End Try

            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
        Finally
            If MyDR IsNot Nothing Then MyDR.Close()
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

        Me.Cursor = Cursors.Default
        ' This message appears whether or not a file was produced, including after a caught error
        ' or an empty result.
        MsgBox("Operação concluída.", vbInformation)

    End Sub

End Class
