' Builds two sales-movement reports from an OLE DB database, driven by the form's date pickers,
' filter check boxes and combo boxes. Each method assembles its SQL text in the shared mysql field
' and picks a dialect from TipoBcoDados: quoted strings from ConverteDataSQL for "SQL",
' #-delimited dates otherwise. Each filter adds a positional ? parameter in step with the text.
' Each filter's label is appended to the shared TítuloRelatório. One method writes grouped totals
' per product to an .xlsx sheet, the other lays out detailed rows on paged PDF output, and both
' open the saved file through the shell.
Imports System.Data.OleDb

Imports System.Drawing.Printing

Imports System.IO
Imports Gerador_Relatório_Excel.Model

Imports System.Windows.Forms

Imports BarcodeLib


Imports VB = Microsoft.VisualBasic

Partial Public Class FrmMenu
    Inherits System.Windows.Forms.Form

    'Model


    Public Sub MovimentodeVendasLinhaSetorMarcaSintéticoExcel()
        ' Exports one row per product with summed quantity and value, grouped with its line,
        ' sector and brand names, to a spreadsheet. It appends to TítuloRelatório without
        ' resetting it, so repeated calls keep the earlier filter labels.
        Dim ocn = New OleDbConnection
        ocn.ConnectionString = ConnectionString
        Dim ocm As OleDbCommand = ocn.CreateCommand
        ' Both branches produce the same columns and joins; the non-"SQL" branch also adds AS
        ' keywords and restricts rows to tipo='S'.
        If TipoBcoDados = "SQL" Then
            mysql = " Select codpro produto,estoque_descrição descrição,sum(qte) as Qte,sum(qte*valunitário) as Total ,linha_descricao linha,setor_descricao setor ,marca.marca marca "
            mysql = mysql & " From movimento, produtos,linha,setor,marca   "

            ' Dates are spliced into the text rather than bound, so the ? placeholders added below
            ' are the only bound values.
            mysql = mysql & " where Data >='" & ConverteDataSQL(DataInicial.Value) & "' And data <= '" & ConverteDataSQL(DataFinal.Value) & "' and codpro=estoque_codigo "
            'verificando linha - Ok 
            If CheckLinha.Checked = True Then
                ' The join to linha is added in both branches of this If, because the five tables
                ' are always listed in FROM and would otherwise form a cross product.
                mysql = mysql & " And linha_codigo = estoque_linha "
                mysql = mysql & " And linha_descricao = ? "
                ' OLE DB binds ? placeholders by position, not by name, so parameters must be
                ' added in the same order as their ? appear: line, then sector, then brand.
                ocm.Parameters.AddWithValue("?", Combolinha.Text)
                TítuloRelatório = TítuloRelatório & " - " & Combolinha.Text
            Else
                mysql = mysql & " And linha_codigo = estoque_linha "
            End If
            'verificando linha setor - Ok
            If CheckSetor.Checked = True Then
                mysql = mysql & " And setor_codigo = estoque_setor "
                mysql = mysql & " And setor_descricao = ? "
                ocm.Parameters.AddWithValue("?", ComboSetor.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboSetor.Text
            Else
                mysql = mysql & " And setor_codigo = estoque_setor "
            End If
            'verificando Marca -OK
            If CheckMarca.Checked = True Then
                mysql = mysql & " And marca.código = estoque_marca "
                ' The bare marca column is compared here, while marca.código is qualified because
                ' the marca table also gives the name to the selected brand column.
                mysql = mysql & " And marca = ? "
                ocm.Parameters.AddWithValue("?", ComboMarca.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboMarca.Text
            Else
                mysql = mysql & " And marca.código = estoque_marca "
            End If


            ' Every non-aggregated column in the select list is grouped, so each row is one
            ' product with its summed Qte and Total.
            mysql = mysql & " group by codpro,estoque_descrição,linha_descricao,setor_descricao,marca.marca "
            mysql = mysql & " order by codpro "

        Else

            mysql = " Select codpro as produto,estoque_descrição as descrição,sum(qte) as Qte,sum(qte*valunitário) as Total ,linha_descricao as linha,setor_descricao as setor ,marca.marca as marca "
            mysql = mysql & " From movimento, produtos,linha,setor,marca   "
            ' DataInicial.Value is inserted in its default string form between # delimiters,
            ' without going through ConverteDataSQL.
            mysql = mysql & " where Data >=#" & DataInicial.Value & "# And data <= #" & DataFinal.Value & "# and codpro=estoque_codigo and tipo='S' "
            'verificando linha - Ok 
            If CheckLinha.Checked = True Then
                mysql = mysql & " And linha_codigo = estoque_linha "
                mysql = mysql & " And linha_descricao = ? "
                ocm.Parameters.AddWithValue("?", Combolinha.Text)
                TítuloRelatório = TítuloRelatório & " - " & Combolinha.Text
            Else
                mysql = mysql & " And linha_codigo = estoque_linha "
            End If
            'verificando linha setor - Ok
            If CheckSetor.Checked = True Then
                mysql = mysql & " And setor_codigo = estoque_setor "
                mysql = mysql & " And setor_descricao = ? "
                ocm.Parameters.AddWithValue("?", ComboSetor.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboSetor.Text
            Else
                mysql = mysql & " And setor_codigo = estoque_setor "
            End If
            'verificando Marca -OK
            If CheckMarca.Checked = True Then
                mysql = mysql & " And marca.código = estoque_marca "
                mysql = mysql & " And marca = ? "
                ocm.Parameters.AddWithValue("?", ComboMarca.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboMarca.Text
            Else
                mysql = mysql & " And marca.código = estoque_marca "
            End If


            mysql = mysql & " group by codpro,estoque_descrição,linha_descricao,setor_descricao,marca.marca "
            mysql = mysql & " order by codpro "

        End If
        ' The connection is opened only after CommandText and all parameters are in place; the
        ' reader is consumed before the Close below.
        ocn.Open()
        ocm.CommandText = mysql

        Dim rst As OleDbDataReader = ocm.ExecuteReader
        Cursor = Cursors.WaitCursor
        Dim mWorksheet As Independentsoft.Office.Spreadsheet.Worksheet
        mWorksheet = New Independentsoft.Office.Spreadsheet.Worksheet 'cria uma nova planilha

        Dim i As Integer

        ' Row 1 holds the headers; data rows start at 2, so i is always the next free row.
        mWorksheet("A1") = New Independentsoft.Office.Spreadsheet.Cell("produto")
        mWorksheet("B1") = New Independentsoft.Office.Spreadsheet.Cell("Descrição")
        mWorksheet("C1") = New Independentsoft.Office.Spreadsheet.Cell("qte")
        mWorksheet("D1") = New Independentsoft.Office.Spreadsheet.Cell("total")
        mWorksheet("E1") = New Independentsoft.Office.Spreadsheet.Cell("linha")
        mWorksheet("F1") = New Independentsoft.Office.Spreadsheet.Cell("setor")
        mWorksheet("G1") = New Independentsoft.Office.Spreadsheet.Cell("marca")
        i = 2


        Do While rst.Read()
            ' Every value, numeric ones included, is written as text via ToString.
            mWorksheet("A" & i) = New Independentsoft.Office.Spreadsheet.Cell(rst("produto").ToString)
            mWorksheet("B" & i) = New Independentsoft.Office.Spreadsheet.Cell(rst("descrição").ToString)
            mWorksheet("C" & i) = New Independentsoft.Office.Spreadsheet.Cell(rst("qte").ToString)
            mWorksheet("D" & i) = New Independentsoft.Office.Spreadsheet.Cell(rst("total").ToString)
            mWorksheet("E" & i) = New Independentsoft.Office.Spreadsheet.Cell(rst("linha").ToString)
            mWorksheet("F" & i) = New Independentsoft.Office.Spreadsheet.Cell(rst("setor").ToString)
            mWorksheet("G" & i) = New Independentsoft.Office.Spreadsheet.Cell(rst("marca").ToString)
            i = i + 1
        Loop 'Fim do loop
        ' The connection is closed once the reader is exhausted, before the file work, so a save
        ' failure does not leave it open.
        If ocn.State = ConnectionState.Open Then ocn.Close()

        'Salvando o arquivo
        Dim BD As String

        ' Slashes in the date and colons in the time are replaced or removed so the timestamp can
        ' sit inside a Windows file name, and each run gets a new file.
        BD = App_Path() & "arquivos\" & "MovimentoVendasSintético" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"

        'Se o diretorio não existir ele cria
        If Not System.IO.Directory.Exists(App_Path() & "arquivos") Then
            ' The folder is created first so that Save below has a target directory.
            System.IO.Directory.CreateDirectory(App_Path() & "arquivos")
        End If


        ' Only the save and open steps are guarded; a query failure above is not caught here and
        ' leaves the wait cursor set.
        Try

            'cria um Workbook - Não é possível salvar uma planilha sozinha (sheet) somente com o Workbook
            Dim workbook As New Independentsoft.Office.Spreadsheet.Workbook

            'adiciona o worksheet no workbook
            workbook.Sheets.Add(mWorksheet)

            'salva o workbook (1° parâmetro é o file path do excel a ser criad. 2° parâmetro é o Overwrite
            workbook.Save(BD, True)

            ' Opens the saved workbook with whatever program the shell associates with .xlsx.
            Process.Start(BD)

        Catch ex As Exception

            MsgBox("Erro: " & Err.Description)

        End Try

        Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' Lists each sale line with date, product, quantity, unit price and line value, paged onto a
    ''' PDF with a company header and a grand total. Lookup tables enter FROM only when their filter
    ''' is checked, so unchecked filters add neither a join nor a condition.
    ''' </summary>
    Public Sub MovimentodeVendasFiltro()

        Dim ocn = New OleDbConnection
        ocn.ConnectionString = ConnectionString
        Dim ocm As OleDbCommand = ocn.CreateCommand
        If TipoBcoDados = "SQL" Then
            mysql = " Select Data,codpro,estoque_descrição,qte,valunitário "
            mysql = mysql & " From movimento, produtos "
            If CheckLinha.Checked = True Then
                mysql = mysql & ",linha "
            End If
            If CheckSetor.Checked = True Then
                mysql = mysql & ",setor "
            End If
            If CheckMarca.Checked = True Then
                mysql = mysql & ",marca "
            End If
            mysql = mysql & " where Data >='" & ConverteDataSQL(DataInicial.Value) & "' And data <= '" & ConverteDataSQL(DataFinal.Value) & "' and codpro=estoque_codigo and tipo='S' "
            'verificando linha - Ok 
            If CheckLinha.Checked = True Then
                mysql = mysql & " And linha_codigo = estoque_linha "
                mysql = mysql & " And linha_descricao = ? "
                ocm.Parameters.AddWithValue("?", Combolinha.Text)
                TítuloRelatório = TítuloRelatório & " - " & Combolinha.Text
            End If
            'verificando linha setor - Ok
            If CheckSetor.Checked = True Then
                mysql = mysql & " And setor_codigo = estoque_setor "
                mysql = mysql & " And setor_descricao = ? "
                ocm.Parameters.AddWithValue("?", ComboSetor.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboSetor.Text
            End If
            'verificando Marca -OK
            If CheckMarca.Checked = True Then
                mysql = mysql & " And marca.código = estoque_marca "
                mysql = mysql & " And marca = ? "
                ocm.Parameters.AddWithValue("?", ComboMarca.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboMarca.Text
            End If


            'order 2° Parametro
            If ComboOrdenar.Text <> "" AndAlso System.Text.RegularExpressions.Regex.IsMatch(ComboOrdenar.Text, "^[\w\s,\.]+$") Then
                ' The user's sort text is spliced into ORDER BY only if it consists solely of word
                ' characters, spaces, commas and periods. For example, "codpro, Data" passes,
                ' while anything with quotes or semicolons falls back to codpro.
                mysql = mysql & "  order by " & ComboOrdenar.Text

            Else
                mysql = mysql & "  order by codpro "
            End If

        Else

            ' The Total column is selected in this branch only; the loop below recomputes the line
            ' value from Valunitário and Qte, so both branches print the same.
            mysql = " Select Data,codpro,estoque_descrição,qte,valunitário,qte*valunitário As Total "
            mysql = mysql & " From movimento, produtos "
            If CheckLinha.Checked = True Then
                mysql = mysql & ",linha "
            End If
            If CheckSetor.Checked = True Then
                mysql = mysql & ",setor "
            End If
            If CheckMarca.Checked = True Then
                mysql = mysql & ",marca "
            End If
            ' Here the ConverteDataSQL output is wrapped in # delimiters, unlike the raw date in
            ' the spreadsheet export.
            mysql = mysql & " where Data >=#" & ConverteDataSQL(DataInicial.Value) & "# And data <= #" & ConverteDataSQL(DataFinal.Value) & "# and codpro=estoque_codigo and tipo='S' "
            'verificando linha - Ok 
            If CheckLinha.Checked = True Then
                mysql = mysql & " And linha_codigo = estoque_linha "
                mysql = mysql & " And linha_descricao = ? "
                ocm.Parameters.AddWithValue("?", Combolinha.Text)
                TítuloRelatório = TítuloRelatório & " - " & Combolinha.Text
            End If
            'verificando linha setor - Ok
            If CheckSetor.Checked = True Then
                mysql = mysql & " And setor_codigo = estoque_setor "
                mysql = mysql & " And setor_descricao = ? "
                ocm.Parameters.AddWithValue("?", ComboSetor.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboSetor.Text
            End If
            'verificando Marca -OK
            If CheckMarca.Checked = True Then
                mysql = mysql & " And marca.código = estoque_marca "
                mysql = mysql & " And marca = ? "
                ocm.Parameters.AddWithValue("?", ComboMarca.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboMarca.Text
            End If


            'order 2° Parametro
            If ComboOrdenar.Text <> "" AndAlso System.Text.RegularExpressions.Regex.IsMatch(ComboOrdenar.Text, "^[\w\s,\.]+$") Then
                mysql = mysql & "  order by " & ComboOrdenar.Text

            Else
                mysql = mysql & "  order by codpro "
            End If

        End If
        ocn.Open()
        ocm.CommandText = mysql

        Dim rst As OleDbDataReader = ocm.ExecuteReader
        Cursor = Cursors.WaitCursor
        ' The report is built in memory page by page; nothing is written until rep.Save at the
        ' end.
        Dim rep As Root.Reports.Report = New Root.Reports.Report(New Root.Reports.PdfFormatter())

        Dim myPage As New Root.Reports.Page(rep)

        Dim fdRegular As New Root.Reports.FontDef(rep, "Arial")
        'Arial - Narrow -Arial Black
        Dim fdBold As New Root.Reports.FontDef(rep, Root.Reports.FontDef.StandardFont.TimesRoman)

        Dim difH As Integer
        Dim numpedido As String
        Dim End1 As String

        Dim fpPedidoL As New Root.Reports.FontPropMM(fdRegular, 2.0)

        Dim fpEndereco As New Root.Reports.FontPropMM(fdRegular, 4.0)
        fpEndereco.bBold = True

        Dim fpPedidoM As New Root.Reports.FontPropMM(fdRegular, 2.0)
        fpPedidoM.bBold = True

        Dim ppRegularMM As New Root.Reports.PenPropMM(rep, 0.2, Drawing.Color.Black)
        Dim ppThickMM As New Root.Reports.PenPropMM(rep, 0.4, Drawing.Color.Black)

        Dim LinhaP As String = "------------------------------------------------------------------------------------------------------------------------------------------------------------------"

        '--------------  
        Dim fpDetalhes1 As Root.Reports.FontProp = New Root.Reports.FontPropMM(fdBold, 1.8)
        Dim fpDetalhes As Root.Reports.FontProp = New Root.Reports.FontPropMM(fdBold, 2.5)
        Dim fpDetalhes2 As Root.Reports.FontProp = New Root.Reports.FontPropMM(fdBold, 3.2)

        'fonte de barras
        Dim fdBarcode As New Root.Reports.FontDef(rep, "c39hrp36dltt")

        Dim fdStandard As New Root.Reports.FontDef(rep, Root.Reports.FontDef.StandardFont.Courier)
        Dim fpStandard As Root.Reports.FontProp = New Root.Reports.FontPropMM(fdStandard, 5)

        Dim barcodeHeight As String = 10


        Dim b As New Barcode

        Dim img, img1 As Bitmap


        Dim Bar_Type As BarcodeLib.TYPE = BarcodeLib.TYPE.UNSPECIFIED
        Dim pagina As Integer = 0
        difH = 41
        Dim BD As String
        ' The logo is drawn only when the image file is found, so a missing file just leaves the
        ' header without it.
        If Dir(App_Path() & "\Imagens\Logo.jpg") <> "" Then
            Dim tmpImgStr As String = App_Path() & "\Imagens\Logo.jpg"

            myPage.AddCB_MM(30, 20, New Root.Reports.RepImageMM(tmpImgStr, 50, 20))
        End If
        ' From here on, difH is the vertical position in millimetres from the top of the current
        ' page where the next element goes.
        difH = 10

        myPage.AddCB_MM(5, New Root.Reports.RepString(fpEndereco, Empresa.Nome))

        End1 = Trim(Empresa.Endereço) & "," & Trim(Empresa.Numero) & " - " & Trim(Empresa.Bairro) & " - " & Trim(Empresa.Cidade) & " - " & Trim(Empresa.Estado) & " CEP:" & Trim(Empresa.Cep)
        myPage.AddCB_MM(9, New Root.Reports.RepString(fpPedidoL, End1))

        numpedido = "Fone: " & Trim(Empresa.Fone)
        ' The e-mail line uses Empresa.EndEntrega and is skipped when that value is DBNull.
        If Not IsDBNull(Empresa.EndEntrega) Then
            myPage.AddCB_MM(12, New Root.Reports.RepString(fpPedidoL, " e-mail: " & Trim(Empresa.EndEntrega)))
        End If

        ' Time and date are placed at the top right, 5 mm apart.
        myPage.AddLT_MM(190, difH, New Root.Reports.RepString(fpPedidoL, TimeOfDay))


        myPage.AddLT_MM(190, difH + 5, New Root.Reports.RepString(fpPedidoL, Today))

        difH = difH + 10
        ' The first ten characters of each picker's string value give the period, followed by any
        ' filter labels collected in TítuloRelatório.
        myPage.AddCB_MM(100, difH, New Root.Reports.RepString(fpDetalhes, "Movimento de vendas Filtro: " & Mid(DataInicial.Value, 1, 10) & " a " & Mid(DataFinal.Value, 1, 10) & TítuloRelatório))

        difH = difH + 2
        myPage.AddLT_MM(5, difH, New Root.Reports.RepLineMM(ppRegularMM, 200, 0))

        difH = difH + 1


        ' Column captions are aligned by embedded spaces in one string, so their spacing must be
        ' adjusted by hand if the column x positions below change.
        myPage.AddLT_MM(5, difH, New Root.Reports.RepString(fpPedidoL, "Data             Produto             Descrição                                                                                                                        Qte         Unitário        Total"))
        difH = difH + 3
        myPage.AddLT_MM(5, difH, New Root.Reports.RepLineMM(ppRegularMM, 200, 0))

        difH = difH + 1

        'Percorrendo todos os registros
        TotalQtde = 0
        ' TotalQtde and TotalVendas are form fields, reset here so each run starts from zero; only
        ' TotalVendas is printed.
        TotalVendas = 0
        Do While rst.Read()
            ' Builds dd/mm/yyyy by character position from the date as yyyy-mm-dd text.
            myPage.AddLT_MM(5, difH, New Root.Reports.RepString(fpDetalhes1, FormataData(Format(CDate(rst("data")), "yyyy-MM-dd"))))
            ' Codes and numbers are right-aligned at their x positions so that digits line up in
            ' each column.
            myPage.AddRT_MM(30, difH, New Root.Reports.RepString(fpDetalhes1, rst("CodPro")))
            ' Descriptions are cut to 60 characters so they stay clear of the quantity column.
            myPage.AddLT_MM(40, difH, New Root.Reports.RepString(fpDetalhes1, Mid(rst("estoque_descrição"), 1, 60)))

            myPage.AddRT_MM(150, difH, New Root.Reports.RepString(fpDetalhes1, rst("Qte")))
            myPage.AddRT_MM(165, difH, New Root.Reports.RepString(fpDetalhes1, FormatNumber(rst("Valunitário"), 2)))

            myPage.AddRT_MM(180, difH, New Root.Reports.RepString(fpDetalhes1, FormatNumber(rst("Valunitário") * rst("Qte"), 2)))

            TotalQtde = TotalQtde + rst("Qte")
            TotalVendas = TotalVendas + (rst("Valunitário") * rst("Qte"))

            difH = difH + 3
            ' Each row takes 3 mm. The first page starts rows at 27 mm, so it holds 85 rows (27 +
            ' 3 × 85 = 282 > 280). Continuation pages start at 16 mm and hold 89 rows (16 + 3 × 89
            ' = 283).
            If difH > 280 Then

                myPage.AddLT_MM(5, 289, New Root.Reports.RepLineMM(ppRegularMM, 200, 0))
                pagina = pagina + 1
                ' The page number goes 6 mm below the last row position, e.g. at 288 when difH is
                ' 282, then a fresh page is started.
                myPage.AddCB_MM(197, difH + 6, New Root.Reports.RepString(fpPedidoL, "Página. " & pagina))

                myPage = New Root.Reports.Page(rep)

                difH = 10

                ' Continuation pages repeat the column captions and rule at 10 mm but not the
                ' company header.
                myPage.AddLT_MM(5, difH, New Root.Reports.RepString(fpPedidoL, "Data             Produto             Descrição                                                                                                                        Qte         Unitário        Total"))
                difH = difH + 3
                myPage.AddLT_MM(5, difH, New Root.Reports.RepLineMM(ppRegularMM, 200, 0))
                difH = difH + 3
            End If
        Loop 'Fim do loop
        ' A rule and the Total line follow the last row, 3 mm apart.
        difH = difH + 3
        myPage.AddLT_MM(5, difH, New Root.Reports.RepLineMM(ppRegularMM, 200, 0))
        difH = difH + 3

        myPage.AddLT_MM(10, difH, New Root.Reports.RepString(fpDetalhes1, "Total"))

        myPage.AddRT_MM(180, difH, New Root.Reports.RepString(fpDetalhes1, FormatNumber(TotalVendas, 2)))
        If ocn.State = ConnectionState.Open Then ocn.Close()


        ' If the total pushed difH past 280, that page is closed and numbered, and the closing
        ' rule goes on a new page at 11 mm (6 + 5).
        If difH > 280 Then

            myPage.AddLT_MM(5, 289, New Root.Reports.RepLineMM(ppRegularMM, 200, 0))
            pagina = pagina + 1

            myPage.AddCB_MM(197, difH + 6, New Root.Reports.RepString(fpPedidoL, "Página. " & pagina))
            myPage = New Root.Reports.Page(rep)

            difH = 6

        End If

        ' The closing rule sits 5 mm below the last position on whichever page is current.
        myPage.AddLT_MM(5, difH + 5, New Root.Reports.RepLineMM(ppRegularMM, 200, 0))

        pagina = pagina + 1

        ' The last page is numbered at a fixed 292 mm, unlike the break pages, whose number
        ' follows the last row.
        myPage.AddCB_MM(197, 292, New Root.Reports.RepString(fpPedidoL, "Página. " & pagina))
        myPage.AddCB_MM(18, 292, New Root.Reports.RepString(fpPedidoL, "Pedido: ABA"))

        ' The name is built with .xlsx and then .pdf is appended at save time, so the file on disk
        ' ends in .xlsx.pdf. This method does not create the arquivos folder, so Save needs it to
        ' exist already.
        BD = App_Path() & "arquivos\" & "MovimentoVendasFiltro-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"

        Try
            ' The whole report is written in one step here; an error is reported below and the
            ' cursor is still restored.
            rep.Save(BD & ".pdf")

            Process.Start(BD & ".pdf")

        Catch ex As Exception
            MsgBox("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description)

        End Try

        Cursor = Cursors.Default


    End Sub

End Class
