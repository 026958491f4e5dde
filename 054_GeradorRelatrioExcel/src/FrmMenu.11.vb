' Builds a sales summary report for the date range picked on the form, optionally filtered and
' grouped by line, sector and brand, and saves it as a PDF that is then opened. The SQL text is
' assembled in one of two dialects, chosen by TipoBcoDados, with the combo box values bound as
' positional parameters. The rows are then drawn onto Root.Reports pages using a running vertical
' position in millimetres, and a new page starts whenever that position passes 280. The method
' shares the form-level fields mysql, TítuloRelatório, TotalQtde and TotalVendas with the rest of
' the form.
Imports System.Data.OleDb
Imports BarcodeLib
Imports Independentsoft.Office.Odf
Imports Root.Reports

Partial Public Class FrmMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each filter check box affects both the query and the grouping breaks in the print loop, so
    ''' the two must stay consistent.
    ''' </summary>
    Public Sub MovimentodeVendasLinhaSetorMarcaSintético()
        Dim Con As New OleDbConnection
        Con.ConnectionString = ConnectionString
        Dim cmd As OleDbCommand = Con.CreateCommand
        ' In the SQL dialect, a table and its description column are joined only when its filter
        ' is checked.
        If TipoBcoDados = "SQL" Then
            mysql = " Select codpro,estoque_descrição,sum(qte) as Qte,sum(qte*valunitário) as Total "
            ' Every description column added here must also be added to the group by below,
            ' because non-aggregated select columns have to be grouped.
            If CheckLinha.Checked = True Then mysql = mysql & ",linha_descricao"
            If CheckSetor.Checked = True Then mysql = mysql & ",setor_descricao"
            If CheckMarca.Checked = True Then mysql = mysql & ",marca.marca"
            mysql = mysql & " From movimento, produtos "

            If CheckLinha.Checked = True Then mysql = mysql & ",linha"
            If CheckSetor.Checked = True Then mysql = mysql & ",setor"
            If CheckMarca.Checked = True Then mysql = mysql & ",marca"

            ' Only movement rows whose tipo is 'S' and whose date falls inside the inclusive range
            ' are summed.
            mysql = mysql & " where Data >='" & ConverteDataSQL(DataInicial.Value) & "' And data <= '" & ConverteDataSQL(DataFinal.Value) & "' and codpro=estoque_codigo and tipo='S' "
            If CheckLinha.Checked = True Then
                mysql = mysql & " And linha_codigo = estoque_linha "
                ' OLE DB binds ? placeholders by position and ignores the parameter names, so the
                ' AddWithValue calls must follow the order of the ? markers: line, then sector,
                ' then brand.
                mysql = mysql & " And linha_descricao = ? "
                cmd.Parameters.AddWithValue("@linha", Combolinha.Text)
                ' TítuloRelatório is only appended to in this method, never cleared, and it is
                ' printed in the report heading.
                TítuloRelatório = TítuloRelatório & " - " & Combolinha.Text
            End If
            If CheckSetor.Checked = True Then
                mysql = mysql & " And setor_codigo = estoque_setor "
                mysql = mysql & " And setor_descricao = ? "
                cmd.Parameters.AddWithValue("@setor", ComboSetor.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboSetor.Text
            End If
            If CheckMarca.Checked = True Then
                mysql = mysql & " And marca.código = estoque_marca "
                mysql = mysql & " And marca = ? "
                cmd.Parameters.AddWithValue("@marca", ComboMarca.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboMarca.Text
            End If
            mysql = mysql & " group by codpro,estoque_descrição"
            If CheckLinha.Checked = True Then mysql = mysql & ",linha_descricao"
            If CheckSetor.Checked = True Then mysql = mysql & ",setor_descricao"
            If CheckMarca.Checked = True Then mysql = mysql & ",marca.marca"
        Else
            ' This dialect always selects and groups all three descriptions, so the tables are
            ' always joined.
            mysql = " Select codpro,estoque_descrição,sum(qte) as Qte,sum(qte*valunitário) as Total ,linha_descricao,setor_descricao,marca.marca"
            mysql = mysql & " From movimento, produtos,linha,setor,marca   "
            ' The dates are written as #-delimited literals from the picker values' string form,
            ' not passed as parameters.
            mysql = mysql & " where Data >=#" & DataInicial.Value & "# And data <= #" & DataFinal.Value & "# And codpro=estoque_codigo and tipo='S' "

            If CheckLinha.Checked = True Then
                mysql = mysql & " And linha_codigo = estoque_linha "
                mysql = mysql & " And linha_descricao = ? "
                cmd.Parameters.AddWithValue("@linha", Combolinha.Text)
                TítuloRelatório = TítuloRelatório & " - " & Combolinha.Text
            Else
                ' The join condition is still added when the filter is off, so the extra table in
                ' the from list doesn't multiply the rows.
                mysql = mysql & " And linha_codigo = estoque_linha "
            End If
            If CheckSetor.Checked = True Then
                mysql = mysql & " And setor_codigo = estoque_setor "
                mysql = mysql & " And setor_descricao = ? "
                cmd.Parameters.AddWithValue("@setor", ComboSetor.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboSetor.Text
            Else
                mysql = mysql & " And setor_codigo = estoque_setor "
            End If
            If CheckMarca.Checked = True Then
                mysql = mysql & " And marca.código = estoque_marca "
                mysql = mysql & " And marca = ? "
                cmd.Parameters.AddWithValue("@marca", ComboMarca.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboMarca.Text
            Else
                mysql = mysql & " And marca.código = estoque_marca "
            End If
            mysql = mysql & " group by codpro,estoque_descrição,linha_descricao,setor_descricao,marca.marca "
            'Alterado
            mysql = mysql & " order by codpro "
        End If
        ' The connection opens only after the query text and every parameter are ready, and
        ' parameters are bound when the command executes.
        Con.Open()
        cmd.CommandText = mysql
        Dim dr2 As OleDbDataReader = cmd.ExecuteReader()
        Cursor = Cursors.WaitCursor
        ' Each Page is created against rep and becomes part of the saved document. The AddXX_MM
        ' calls take positions in millimetres.
        Dim rep As Root.Reports.Report = New Root.Reports.Report(New PdfFormatter())
        Dim page As Root.Reports.Page = New Root.Reports.Page(rep)
        Dim ArialFontDef As FontDef = New FontDef(rep, "Arial")
        Dim ArialFontDef12 As FontDef = New FontDef(rep, FontDef.StandardFont.TimesRoman)
        Dim ArialFontProp As FontProp = New Root.Reports.FontPropMM(ArialFontDef, 2)
        Dim GrandeArialFontProp As FontProp = New Root.Reports.FontPropMM(ArialFontDef, 4)
        GrandeArialFontProp.bBold = True
        Dim GrandeArialFontPropNegrito As FontProp = New Root.Reports.FontPropMM(ArialFontDef, 2) ' Impresso Negrito Arial 2
        GrandeArialFontPropNegrito.bBold = True
        Dim pen As PenProp = New PenPropMM(rep, 0.2, System.Drawing.Color.Black) ' Caneta para as linhas
        Dim Pen2 As PenProp = New PenPropMM(rep, 0.4, System.Drawing.Color.Black) ' Caneta para as linhas
        Dim Linha As String = "------------------------------------------------------------------------------------------------------------------------------------------------------------------"
        Dim TimesRoman8 As FontProp = New Root.Reports.FontPropMM(ArialFontDef12, 1.8)
        Dim TimesRoman10 As FontProp = New Root.Reports.FontPropMM(ArialFontDef12, 2.5)
        Dim TimesRoman12 As FontProp = New Root.Reports.FontPropMM(ArialFontDef12, 3.2)
        Dim Tipo_Barcode39 As FontDef = New FontDef(rep, "c39hrp36dltt")
        Dim Arial18 As FontDef = New FontDef(rep, FontDef.StandardFont.Courier)
        Dim Arial20 As FontProp = New Root.Reports.FontPropMM(Arial18, 5)
        Dim OrderNumber As String = 10
        Dim b As BarcodeLib.Barcode = New Barcode
        Dim eTipo As BarcodeLib.TYPE = BarcodeLib.TYPE.UNSPECIFIED
        Dim imgBarCode, imgBarCode2 As Bitmap
        Dim Numpage = 0
        ' y is the current vertical print position in millimetres. Every row and heading advances
        ' it.
        Dim y = 41
        'Alterado
        If Dir(App_Path() & "\Imagens\Logo.jpg") <> "" Then
            Dim image As String = App_Path() & "\Imagens\Logo.jpg"
            Dim img As RepImageMM
            img = New RepImageMM(image, 50, 20)
            page.AddCB_MM(30, 20, img)
        End If
        y = 10
        ' The company lines are centred at the fixed heights 5, 9 and 12 mm. The time and date go
        ' to the right at 190 mm.
        page.AddCB_MM(5, New Root.Reports.RepString(GrandeArialFontProp, Empresa.Nome))
        Dim Linha1 As String = Trim(Empresa.Endereço) & "," & Trim(Empresa.Numero) & " - " & Trim(Empresa.Bairro) & " - " & Trim(Empresa.Cidade) & " - " & Trim(Empresa.Estado) & " CEP:" & Trim(Empresa.Cep)
        page.AddCB_MM(9, New Root.Reports.RepString(ArialFontProp, Linha1))
        Dim Linha2 As String = "Fone: " & Trim(Empresa.Fone)
        ' The e-mail line is skipped when EndEntrega holds DBNull.
        If Not IsDBNull(Empresa.EndEntrega) Then page.AddCB_MM(12, New Root.Reports.RepString(ArialFontProp, " e-mail: " & Trim(Empresa.EndEntrega)))
        page.AddLT_MM(190, y, New Root.Reports.RepString(ArialFontProp, TimeOfDay))
        page.AddLT_MM(190, y + 5, New Root.Reports.RepString(ArialFontProp, Today))
        y = y + 10

        ' Mid keeps the first 10 characters of each date's text, which is the date part in the
        ' usual dd/MM/yyyy form.
        page.AddCB_MM(100, y, New Root.Reports.RepString(TimesRoman10, "Movimento de vendas Filtro: " & Mid(DataInicial.Value, 1, 10) & " a " & Mid(DataFinal.Value, 1, 10) & TítuloRelatório))
        y = y + 2
        page.AddLT_MM(5, y, New Root.Reports.RepLineMM(pen, 200, 0))
        y = y + 1
        page.AddLT_MM(5, y, New Root.Reports.RepString(ArialFontProp, "                 Produto             Descrição                                                                                                                             Qtde                      Total"))
        y = y + 3
        page.AddLT_MM(5, y, New Root.Reports.RepLineMM(pen, 200, 0))
        y = y + 1
        ' These form-level accumulators are reset so that totals from a previous run don't carry
        ' over.
        TotalQtde = 0
        TotalVendas = 0
        Dim NomeLinha As String = ""
        Dim NomeSetor As String = ""
        Dim NomeMarca As String = ""
        Dim Totaldalinha As Decimal = 0
        Dim TotalodoSetor As Decimal = 0
        Dim TotaldaMarca As Decimal = 0
        Dim Total As Decimal = 0
        Do While dr2.Read = True
            'alterado
            If CheckLinha.Checked = True Then
                ' An empty NomeLinha means no row has been read yet. The first row prints its line
                ' heading and starts the line subtotal.
                If NomeLinha = "" Then
                    y = y + 3
                    page.AddLT_MM(5, y, New Root.Reports.RepString(TimesRoman8, dr2.Item("Linha_descricao")))
                    y = y + 5
                    NomeLinha = dr2.Item("Linha_descricao")
                    Totaldalinha = 0
                End If
            End If
            If CheckSetor.Checked = True Then
                If NomeSetor = "" Then
                    y = y + 3
                    page.AddLT_MM(5, y, New Root.Reports.RepString(TimesRoman8, dr2.Item("setor_descricao")))
                    y = y + 5
                    NomeSetor = dr2.Item("setor_descricao")
                    TotalodoSetor = 0
                End If
            End If
            If CheckMarca.Checked = True Then
                If NomeMarca = "" Then
                    y = y + 3
                    page.AddLT_MM(5, y, New Root.Reports.RepString(TimesRoman8, dr2.Item("marca")))
                    y = y + 5
                    NomeMarca = dr2.Item("marca")
                    TotaldaMarca = 0
                End If
            End If
            If CheckLinha.Checked = True Then
                ' When the line changes, the sector, brand and line subtotals are printed stacked
                ' at 180 mm, and then the new line heading. Only the line total is reset here. The
                ' sector and brand totals are reset by their own blocks below, and only if their
                ' values also change. For example, with line values A, A, B, the third row prints
                ' A's totals before heading B.
                If NomeLinha <> dr2.Item("Linha_descricao") Then
                    y = y + 3
                    page.AddRT_MM(180, y, New Root.Reports.RepString(TimesRoman8, FormatNumber(TotalodoSetor, 2)))
                    y = y + 3
                    page.AddRT_MM(180, y, New Root.Reports.RepString(TimesRoman8, FormatNumber(TotaldaMarca, 2)))
                    y = y + 3
                    page.AddRT_MM(180, y, New Root.Reports.RepString(TimesRoman8, FormatNumber(Totaldalinha, 2)))
                    Totaldalinha = 0
                    y = y + 5
                    page.AddLT_MM(5, y, New Root.Reports.RepString(TimesRoman8, dr2.Item("Linha_descricao")))
                    y = y + 5
                    NomeLinha = dr2.Item("Linha_descricao")
                End If
            End If
            If CheckSetor.Checked = True Then
                ' A sector change prints the sector subtotal and an indented heading at 20 mm. A
                ' brand change below indents to 40 mm.
                If NomeSetor <> dr2.Item("setor_descricao") Then
                    y = y + 2
                    page.AddRT_MM(180, y, New Root.Reports.RepString(TimesRoman8, FormatNumber(TotalodoSetor, 2)))
                    TotalodoSetor = 0
                    y = y + 5
                    page.AddLT_MM(20, y, New Root.Reports.RepString(TimesRoman8, dr2.Item("setor_descricao")))
                    y = y + 5
                    NomeSetor = dr2.Item("setor_descricao")
                End If
            End If
            If CheckMarca.Checked = True Then
                If NomeMarca <> dr2.Item("marca") Then
                    y = y + 2
                    page.AddRT_MM(180, y, New Root.Reports.RepString(TimesRoman8, FormatNumber(TotaldaMarca, 2)))
                    TotaldaMarca = 0
                    y = y + 5
                    page.AddLT_MM(40, y, New Root.Reports.RepString(TimesRoman8, dr2.Item("marca")))
                    y = y + 5
                    NomeMarca = dr2.Item("marca")
                End If
            End If

            ' The row columns are the code right-aligned at 30 mm, the description left-aligned at
            ' 40 mm and cut to 60 characters, the quantity right-aligned at 150 mm and the total
            ' right-aligned at 180 mm.
            page.AddRT_MM(30, y, New Root.Reports.RepString(TimesRoman8, dr2.Item("CodPro"))) 'Impressão dos Valores
            page.AddLT_MM(40, y, New Root.Reports.RepString(TimesRoman8, Mid(dr2.Item("estoque_descrição"), 1, 60)))
            page.AddRT_MM(150, y, New Root.Reports.RepString(TimesRoman8, dr2.Item("Qte")))
            ' A null quantity is printed but left out of the quantity total.
            If Not IsDBNull(dr2.Item("Qte")) Then TotalQtde = TotalQtde + CDec(dr2.Item("Qte"))
            ' The row total is formatted to two decimals and converted back to Decimal. The
            ' subtotals and the grand total therefore add up the rounded values the reader sees.
            Total = FormatNumber(dr2.Item("total"), 2)
            page.AddRT_MM(180, y, New Root.Reports.RepString(TimesRoman8, FormatNumber(Total, 2)))
            ' Each row adds to the line, sector and brand subtotals and to the grand total,
            ' whichever filters are active.
            Totaldalinha = Totaldalinha + Total 'Alterado
            TotalodoSetor = TotalodoSetor + Total
            TotaldaMarca = TotaldaMarca + Total

            TotalVendas = TotalVendas + Total
            y = y + 3
            ' Rows advance y by 3, so a page breaks on the first row that pushes y past 280. That
            ' page gets a closing rule at 289 mm and its page number, and the new page repeats the
            ' column header, so its first row prints at 16 mm.
            If y > 280 Then
                page.AddLT_MM(5, 289, New Root.Reports.RepLineMM(pen, 200, 0))
                Numpage = Numpage + 1
                page.AddCB_MM(197, y + 6, New Root.Reports.RepString(ArialFontProp, "Página. " & Numpage))
                page = New Root.Reports.Page(rep)
                y = 10
                page.AddLT_MM(5, y, New Root.Reports.RepString(ArialFontProp, "                 Produto             Descrição                                                                                                                             Qtde                      Total"))
                y = y + 3
                page.AddLT_MM(5, y, New Root.Reports.RepLineMM(pen, 200, 0))
                y = y + 3
            End If
        Loop
        ' The grand total row goes below a rule, with the quantity total at 150 mm and the value
        ' total at 180 mm.
        y = y + 3
        page.AddLT_MM(5, y, New Root.Reports.RepLineMM(pen, 200, 0))
        y = y + 3
        page.AddLT_MM(10, y, New Root.Reports.RepString(TimesRoman8, "Total"))
        page.AddRT_MM(150, y, New Root.Reports.RepString(TimesRoman8, TotalQtde))
        page.AddRT_MM(180, y, New Root.Reports.RepString(TimesRoman8, FormatNumber(TotalVendas, 2)))
        ' The connection is closed only after the reader has been fully consumed by the loop.
        If Con.State = ConnectionState.Open Then
            Con.Close()
        End If
        ' If the totals pushed y past 280, the page is finished and a new one begins at 6 mm, so
        ' the closing rule and footer fit.
        If y > 280 Then
            page.AddLT_MM(5, 289, New Root.Reports.RepLineMM(pen, 200, 0)) 'Faz uma Linha Na página anterior
            Numpage = Numpage + 1
            page.AddCB_MM(197, y + 6, New Root.Reports.RepString(ArialFontProp, "Página. " & Numpage))
            page = New Root.Reports.Page(rep)
            y = 6
        End If
        page.AddLT_MM(5, y + 5, New Root.Reports.RepLineMM(pen, 200, 0))
        Numpage = Numpage + 1
        ' The last page number goes at the bottom, at 292 mm, in line with the fixed label at the
        ' left.
        page.AddCB_MM(197, 292, New Root.Reports.RepString(ArialFontProp, "Página. " & Numpage))
        page.AddCB_MM(18, 292, New Root.Reports.RepString(ArialFontProp, "Pedido: ABA"))

        ' The slashes in the date and the colons in the time are removed because Windows file
        ' names cannot contain them. The timestamp keeps each run's file separate.
        Dim Arquivos As String = App_Path() & "arquivos\" & "MovimentoVendas-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"

        Try
            ' ".pdf" is appended to the built name, and the saved file is opened with the program
            ' associated with that extension.
            rep.Save(Arquivos & ".pdf")
            System.Diagnostics.Process.Start(Arquivos & ".pdf")
        Catch ex As Exception
            ' Any failure while saving or opening shows this message with Err.Description, and the
            ' method goes on to restore the cursor.
            MsgBox("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try

        ' The wait cursor is set only after the query runs, and it is restored here on both the
        ' success path and the error path.
        Cursor = Cursors.Default
    End Sub

End Class
