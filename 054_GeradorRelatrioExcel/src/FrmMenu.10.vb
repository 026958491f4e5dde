' Builds a PDF report of sales movements for the chosen date range, optionally filtered and
' grouped by linha, setor and marca, then opens it. The method first writes SQL text that differs
' by TipoBcoDados and binds the combo-box filter values as positional parameters. It then reads
' the rows with an OleDbDataReader and places them on report pages by millimetre coordinates,
' keeping the current vertical position in N. Group headings and subtotals are printed when a
' checked grouping column changes value, and the form-level TotalQtde and TotalVendas hold the
' grand totals. The finished report is saved under the application's arquivos folder and opened
' with the system's default handler.
Imports System.Data.OleDb
Imports Root.Reports
Imports BarcodeLib
Imports BarcodeLib.Barcode
Imports System.IO
Imports Independentsoft.Office.Spreadsheet
Imports Independentsoft.Office.Crypt
Partial Public Class FrmMenu
    Inherits System.Windows.Forms.Form

    Public Sub MovimentodeVendasLinhaSetorMarca()

        Dim Con = New OleDbConnection
        Con.ConnectionString = ConnectionString

        Dim cmd As OleDbCommand = Con.CreateCommand()
        ' In this branch, the grouping columns and their tables are added to the select and from
        ' lists only when their check box is set, and the dates are passed through ConverteDataSQL
        ' as quoted text.
        If TipoBcoDados = "SQL" Then
            mysql = " Select Data,codpro,estoque_descrição,qte,valunitário,qte*valunitário As Total "
            If CheckLinha.Checked Then
                mysql = mysql & ",linha_descricao"
            End If
            If CheckSetor.Checked Then
                mysql = mysql & ",setor_descricao"
            End If
            If CheckMarca.Checked Then
                mysql = mysql & ",marca"
            End If
            mysql = mysql & " From movimento, produtos  "
            If CheckLinha.Checked Then
                mysql = mysql & ",linha"
            End If
            If CheckSetor.Checked Then
                mysql = mysql & ",setor"
            End If
            If CheckMarca.Checked Then
                mysql = mysql & ",marca"
            End If
            ' Only rows with tipo='S' whose codpro matches a product's estoque_codigo are kept,
            ' between the two picker dates inclusive.
            mysql = mysql & " where Data >='" & ConverteDataSQL(DataInicial.Value) & "' And data <= '" & ConverteDataSQL(DataFinal.Value) & "' and codpro=estoque_codigo and tipo='S' "
            If CheckLinha.Checked Then
                mysql = mysql & " And linha_codigo = estoque_linha "
                mysql = mysql & " And linha_descricao = ? "
                ' OleDb binds "?" placeholders by position, not by name, so parameters must be
                ' added in the same order the placeholders are appended: linha, then setor, then
                ' marca. Any new filter has to keep that order in both branches.
                cmd.Parameters.AddWithValue("?", Combolinha.Text)
                ' Each active filter appends " - value" to TítuloRelatório, which is printed later
                ' in the report heading.
                TítuloRelatório = TítuloRelatório & " - " & Combolinha.Text
            End If
            If CheckSetor.Checked Then
                mysql = mysql & " And setor_codigo = estoque_setor "
                mysql = mysql & " And setor_descricao = ? "
                cmd.Parameters.AddWithValue("?", ComboSetor.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboSetor.Text
            End If
            If CheckMarca.Checked Then
                mysql = mysql & " And marca.código = estoque_marca "
                mysql = mysql & " And marca = ? "
                cmd.Parameters.AddWithValue("?", ComboMarca.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboMarca.Text
            End If


        Else
            ' This branch always selects and joins all three lookup tables. An unchecked filter
            ' still adds its join condition, so the cross product reduces to one row per movement.
            mysql = " Select Data,codpro,estoque_descrição,qte,valunitário,qte*valunitário As Total,linha_descricao,setor_descricao,marca "
            mysql = mysql & " From movimento, produtos    ,linha,setor,marca"
            ' Here the dates are wrapped in # delimiters and inserted as the picker values' text.
            mysql = mysql & " where Data >=#" & DataInicial.Value & "# And data <= #" & DataFinal.Value & "# and codpro=estoque_codigo and tipo='S' "
            If CheckLinha.Checked Then
                mysql = mysql & " And linha_codigo = estoque_linha "
                mysql = mysql & " And linha_descricao = ? "
                cmd.Parameters.AddWithValue("?", Combolinha.Text)
                TítuloRelatório = TítuloRelatório & " - " & Combolinha.Text
            Else
                mysql = mysql & " And linha_codigo = estoque_linha "
            End If
            If CheckSetor.Checked Then
                mysql = mysql & " And setor_codigo = estoque_setor "
                mysql = mysql & " And setor_descricao = ? "
                cmd.Parameters.AddWithValue("?", ComboSetor.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboSetor.Text
            Else
                mysql = mysql & " And setor_codigo = estoque_setor "
            End If
            If CheckMarca.Checked Then
                mysql = mysql & " And marca.código = estoque_marca "
                mysql = mysql & " And marca = ? "
                cmd.Parameters.AddWithValue("?", ComboMarca.Text)
                TítuloRelatório = TítuloRelatório & " - " & ComboMarca.Text
            Else
                mysql = mysql & " And marca.código = estoque_marca "
            End If

            ' Sorting by the group columns keeps equal values next to each other, which the change
            ' detection in the read loop depends on.
            mysql = mysql & " order by linha_descricao,setor_descricao,marca.marca  "
        End If
        ' The connection stays open from here until after the read loop, because the reader
        ' streams rows from it.
        Con.Open()
        cmd.CommandText = mysql
        Dim dr2 As OleDbDataReader = cmd.ExecuteReader
        Me.Cursor = Cursors.WaitCursor
        ' Pages attach to this PDF report as they are created. All positions below are in
        ' millimetres, with y measured from the top of the page.
        Dim Report As New Report(New PdfFormatter)

        Dim Page1 As New Page(Report)

        Dim FontDefArial As New FontDef(Report, "Arial")

        Dim FontDefTimes = New FontDef(Report, FontDef.StandardFont.TimesRoman)
        Dim N As Integer
        Dim strEndereço As String
        Dim PropFont As New FontPropMM(FontDefArial, 2)
        Dim PropFont4 As New FontPropMM(FontDefArial, 4)

        PropFont4.bBold = True
        Dim PropFont2 As New FontPropMM(FontDefArial, 2)
        PropFont2.bBold = True
        Dim lineP2 As New PenPropMM(Report, 0.2, System.Drawing.Color.Black)
        Dim lineP3 As New PenPropMM(Report, 0.4, System.Drawing.Color.Black)
        Dim strTraço As String = "------------------------------------------------------------------------------------------------------------------------------------------------------------------"


        Dim PPFont As FontProp = New FontPropMM(FontDefTimes, 1.8)

        Dim PPFont2 As FontProp = New FontPropMM(FontDefTimes, 2.5)

        Dim PPFont3 As FontProp = New FontPropMM(FontDefTimes, 3.2)
        Dim FontDefDiagBar = New FontDef(Report, "c39hrp36dltt")



        Dim FontDefArial3 As New FontDef(Report, FontDef.StandardFont.Courier)

        Dim PPFont10 As FontProp = New FontPropMM(FontDefArial3, 5)

        Dim strTamanhoEtiqueta As String = 10
        Dim bcode As New Barcode()

        Dim myBitmapInverte As Bitmap
        Dim myBitmapBrasilia As Bitmap
        Dim FBarcode As BarcodeLib.TYPE = BarcodeLib.TYPE.UNSPECIFIED
        Dim NTotalDePagina As Integer = 0
        N = 41

        ' Dir returns an empty string when the file is absent, so the logo is optional and the
        ' header lays out the same without it.
        If Dir(App_Path() & "\Imagens\Logo.jpg") <> "" Then
            Dim imageLogo As String = App_Path() & "\Imagens\Logo.jpg"


            Page1.AddCB_MM(30, 20, New RepImageMM(imageLogo, 50, 20))

        End If
        N = 10
        Page1.AddCB_MM(5, New RepString(PropFont4, Empresa.Nome))
        strEndereço = Trim(Empresa.Endereço) & "," & Trim(Empresa.Numero) & " - " & Trim(Empresa.Bairro) & " - " & Trim(Empresa.Cidade) & " - " & Trim(Empresa.Estado) & " CEP:" & Trim(Empresa.Cep)

        Page1.AddCB_MM(9, New RepString(PropFont, strEndereço))

        Dim strFone = "Fone: " & Trim(Empresa.Fone)
        If IsDBNull(Empresa.EndEntrega) = False Then
            Page1.AddCB_MM(12, New RepString(PropFont, " e-mail: " & Trim(Empresa.EndEntrega)))
        End If
        ' Time and date are placed at the right side at y 10 and 15, and N then moves to 20 for
        ' the title.
        Page1.AddLT_MM(190, N, New RepString(PropFont, TimeOfDay))
        Page1.AddLT_MM(190, N + 5, New RepString(PropFont, Today))
        N = N + 10


        ' Mid keeps the first ten characters of each picker's text, so only the date part appears
        ' in the title.
        Page1.AddCB_MM(100, N, New RepString(PPFont2, "Movimento de vendas Filtro: " & Mid(DataInicial.Value, 1, 10) & " a " & Mid(DataFinal.Value, 1, 10) & TítuloRelatório))
        N = N + 2
        Page1.AddLT_MM(5, N, New RepLineMM(lineP2, 200, 0))
        N = N + 1
        ' Column captions are aligned with spaces, so their positions only roughly match the x
        ' positions used for the detail values below.
        Page1.AddLT_MM(5, N, New RepString(PropFont, "Data             Produto             Descrição                                                                                                                        Qte         Unitário        Total"))
        N = N + 3
        Page1.AddLT_MM(5, N, New RepLineMM(lineP2, 200, 0))
        N = N + 1


        ' The class-level totals are reset so that a previous run does not carry over.
        TotalQtde = 0
        TotalVendas = 0
        Dim linha As String = ""
        Dim setor As String = ""
        Dim Marca As String = ""
        Dim TotalLinha As Decimal = 0.0
        Dim TotalSetor As Decimal = 0.0
        Dim TotalMarca As Decimal = 0.0
        Dim Total As Decimal = 0.0
        ' For each row, the loop opens the first headings, closes any group that changed, prints
        ' the detail line, accumulates totals and breaks the page when needed.
        While dr2.Read
            If CheckLinha.Checked = True Then
                ' An empty string means no heading has been printed yet, so this runs on the first
                ' row.
                If linha = "" Then
                    N = N + 3
                    Page1.AddLT_MM(5, N, New RepString(PPFont, dr2("Linha_descricao")))
                    N = N + 5
                    linha = dr2("Linha_descricao")
                    TotalLinha = 0.0
                End If
            End If
            If CheckSetor.Checked = True Then

                If setor = "" Then
                    N = N + 3
                    Page1.AddLT_MM(5, N, New RepString(PPFont, dr2("setor_descricao")))
                    N = N + 5
                    setor = dr2("setor_descricao")
                    TotalSetor = 0.0
                End If

            End If
            If CheckMarca.Checked = True Then

                If Marca = "" Then
                    N = N + 3
                    Page1.AddLT_MM(5, N, New RepString(PPFont, dr2("marca")))
                    N = N + 5
                    Marca = dr2("marca")
                    TotalMarca = 0.0
                End If

            End If

            If CheckLinha.Checked = True Then
                ' When linha changes, the setor, marca and linha subtotals are printed 3 mm apart
                ' in that order, and only TotalLinha is reset here. The setor and marca blocks
                ' below reset their own subtotals when their values also change.
                If linha <> dr2("Linha_descricao") Then
                    N = N + 3
                    Page1.AddRT_MM(180, N, New RepString(PPFont, FormatNumber(TotalSetor, 2)))

                    N = N + 3
                    Page1.AddRT_MM(180, N, New RepString(PPFont, FormatNumber(TotalMarca, 2)))

                    N = N + 3
                    Page1.AddRT_MM(180, N, New RepString(PPFont, FormatNumber(TotalLinha, 2)))

                    TotalLinha = 0.0
                    N = N + 5
                    Page1.AddLT_MM(5, N, New RepString(PPFont, dr2("Linha_descricao")))
                    N = N + 5
                    linha = dr2("Linha_descricao")

                End If

            End If
            If CheckSetor.Checked = True Then
                ' A setor change prints its subtotal and resets it, then prints the new heading
                ' indented to x 20. Marca headings go to x 40, so the three levels read as nested.
                If setor <> dr2("setor_descricao") Then
                    N = N + 2
                    Page1.AddRT_MM(180, N, New RepString(PPFont, FormatNumber(TotalSetor, 2)))
                    TotalSetor = 0.0
                    N = N + 5
                    Page1.AddLT_MM(20, N, New RepString(PPFont, dr2("setor_descricao")))
                    N = N + 5
                    setor = dr2("setor_descricao")


                End If
            End If

            If CheckMarca.Checked = True Then
                If Marca <> dr2("marca") Then
                    N = N + 2
                    Page1.AddRT_MM(180, N, New RepString(PPFont, FormatNumber(TotalMarca, 2)))
                    TotalMarca = 0.0
                    N = N + 5
                    Page1.AddLT_MM(40, N, New RepString(PPFont, dr2("marca")))
                    N = N + 5
                    Marca = dr2("marca")


                End If
            End If

            ' The date, as yyyy-mm-dd text, is rearranged to dd/mm/yyyy.
            Page1.AddLT_MM(5, N, New RepString(PPFont, FormataData(Format(CDate(dr2("data")), "yyyy-MM-dd"))))
            Page1.AddRT_MM(30, N, New RepString(PPFont, dr2("CodPro")))
            Page1.AddLT_MM(40, N, New RepString(PPFont, Mid(dr2("estoque_descrição"), 1, 60)))
            ' Quantity, unit price and line total are right-aligned at x 150, 165 and 180, and the
            ' subtotals use the same 180 edge.
            Page1.AddRT_MM(150, N, New RepString(PPFont, dr2("Qte")))
            Page1.AddRT_MM(165, N, New RepString(PPFont, FormatNumber(dr2("Valunitário"), 2)))
            ' FormatNumber rounds the product to two decimals, and the result is converted back to
            ' Decimal. For example, Qte 3 × 2.5 gives 7.50. Every subtotal and TotalVendas adds
            ' this rounded amount.
            Total = FormatNumber(dr2("Qte") * dr2("valunitário"), 2)
            Page1.AddRT_MM(180, N, New RepString(PPFont, FormatNumber(Total, 2)))
            TotalLinha += Total
            TotalSetor += Total
            TotalMarca += Total
            TotalQtde = TotalQtde + dr2("Qte")
            TotalVendas += Total
            N = N + 3
            ' Rows advance 3 mm each. Once N passes 280, a closing rule is drawn at 289, the page
            ' number is printed, and a new page starts with the column header repeated. Detail
            ' rows then resume at N 16.
            If N > 280 Then
                Page1.AddLT_MM(5, 289, New RepLineMM(lineP2, 200, 0))
                NTotalDePagina = NTotalDePagina + 1

                Page1.AddCB_MM(197, N + 6, New RepString(PropFont, "Página. " & NTotalDePagina))

                Page1 = New Page(Report)
                N = 10
                Page1.AddLT_MM(5, N, New RepString(PropFont, "Data             Produto             Descrição                                                                                                                        Qte         Unitário        Total"))
                N = N + 3
                Page1.AddLT_MM(5, N, New RepLineMM(lineP2, 200, 0))
                N = N + 3

            End If
        End While

        ' The grand total row shows the summed quantity under the Qte column and the summed value
        ' under Total.
        N = N + 3
        Page1.AddLT_MM(5, N, New RepLineMM(lineP2, 200, 0))
        N = N + 3
        Page1.AddLT_MM(10, N, New RepString(PPFont, "Total"))
        Page1.AddRT_MM(150, N, New RepString(PPFont, TotalQtde))
        Page1.AddRT_MM(180, N, New RepString(PPFont, FormatNumber(TotalVendas, 2)))

        If Con.State = ConnectionState.Open Then
            Con.Close()
        End If


        ' If the total row pushed N past 280, a fresh page is started at N 6 so the closing rule
        ' and page number fit.
        If N > 280 Then
            Page1.AddLT_MM(5, 289, New RepLineMM(lineP2, 200, 0))
            NTotalDePagina = NTotalDePagina + 1

            Page1.AddCB_MM(197, N + 6, New RepString(PropFont, "Página. " & NTotalDePagina))

            Page1 = New Page(Report)
            N = 6
        End If


        Page1.AddLT_MM(5, N + 5, New RepLineMM(lineP2, 200, 0))
        ' The last page's number is printed at y 292, near the bottom edge, whatever N is.
        NTotalDePagina = NTotalDePagina + 1
        Page1.AddCB_MM(197, 292, New RepString(PropFont, "Página. " & NTotalDePagina))

        Page1.AddCB_MM(18, 292, New RepString(PropFont, "Pedido: ABA"))

        ' The file name uses today's date with "/" replaced by "-" and the time with ":" removed,
        ' so it has no path-illegal characters. The report is saved as this ".xlsx" name with
        ' ".pdf" appended.
        Dim File = App_Path() & "arquivos\MovimentoVendas-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"

        ' If saving or opening fails, Err.Description is shown in a message box. Either way, the
        ' wait cursor set before the layout is restored afterwards.
        Try
            Report.Save(File & ".pdf")
            Process.Start(File & ".pdf")
        Catch ex As Exception
            MsgBox(("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description))

        End Try
        Me.Cursor = Cursors.Default


    End Sub

End Class
