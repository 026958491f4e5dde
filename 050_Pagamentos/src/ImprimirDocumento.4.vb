' Prints one page of a payments report each time it is called, laying the page out in one of five
' ways (Completo, Lista, Simples, Fluxo Caixa, Planilha) chosen by the text of cbTipoRelatorio.
' Row data comes from the reader MyDR and the company name from MyDR2. Neither reader is rewound
' here, so each page picks up at the row after the last one the previous page read. The running
' sums, the current group key, ContadorMax and the page number are class fields, so they carry
' from one page to the next. Line usage on the page is counted in count and compared with
' linesPerPage to decide whether another page follows.
Partial Public Class ImprimirDocumento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Vertical layout works in Arial 9 line heights: a row's y is topMargin plus count times that
    ''' height, and every heading sits at a fixed absolute y. Each layout branch prints its
    ''' headings, then rows until the page is full or MyDR runs out, then its closing totals if
    ''' there is room.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        ' The left and right limits are pushed 75 units past the printer margins on each side,
        ' giving the wide span that column offsets up to +770 rely on. The top limit moves 100
        ' down so rows start below the heading block, which is drawn between y 60 and 175.
        Dim leftMargin As Single = e.MarginBounds.Left - 75
        Dim topMargin As Single = e.MarginBounds.Top + 100
        Dim rightMargin As Single = e.MarginBounds.Right + 75
        Dim bottomMargin As Single = e.MarginBounds.Bottom
        ' The pen and fonts are created afresh for each page and disposed at the end of this
        ' handler, so none of them lives between calls.
        Dim myPen As New Pen(Color.Black, 1)
        Dim Fonte_Arial9_Bold As New Font("Arial", 9, FontStyle.Bold)
        Dim Fonte_Arial15_Bold As New Font("Arial", 15, FontStyle.Bold)
        Dim Fonte_Arial12_Bold As New Font("Arial", 12, FontStyle.Bold)
        Dim Fonte_Arial8 As New Font("Arial", 8)
        Dim Fonte_Arial9 As New Font("Arial", 9)
        ' count restarts at zero on every page. It drives both the row positions and the
        ' page-break test at the end.
        count = 0
        ' The heading rule and titles use fixed y values rather than MarginBounds.Top, so they
        ' land in the same place on every page.
        e.Graphics.DrawLine(myPen, leftMargin, 60, rightMargin, 60)
        ' MyDR2 is read again on each page. When it has no further row, EmpresaRPT keeps the name
        ' set on an earlier page, so later pages still show it. A DBNull company prints as a blank
        ' title.
        If MyDR2.Read Then
            If IsDBNull(MyDR2("Empresa")) = True Then
                EmpresaRPT = ""
            Else
                EmpresaRPT = MyDR2("Empresa")
            End If
        End If
        e.Graphics.DrawString(EmpresaRPT, Fonte_Arial15_Bold, Brushes.Blue, leftMargin + 0, 60, New StringFormat)
        ' Report title, then the two filter lines at y 110 and 125. The column headings below
        ' start at 145 or 160, depending on the layout.
        e.Graphics.DrawString(RelatorioTitulo, Fonte_Arial12_Bold, Brushes.Black, leftMargin + 290, 85, New StringFormat)
        e.Graphics.DrawString(FiltrosRelatorio1, Fonte_Arial9_Bold, Brushes.Blue, leftMargin + 0, 110, New StringFormat)
        e.Graphics.DrawString(FiltrosRelatorio2, Fonte_Arial9_Bold, Brushes.Blue, leftMargin + 0, 125, New StringFormat)
        ' In Completo each record spans three printed lines: document and bank data, then
        ' supplier, dates and amount, then the observation. The three heading rows at y 145, 160
        ' and 175 mirror that.
        If cbTipoRelatorio.Text = "Completo" Then
            e.Graphics.DrawString("Número & Tipo de Documento".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 0, 145, New StringFormat)
            e.Graphics.DrawString("Numero Banco".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 240, 145, New StringFormat)
            e.Graphics.DrawString("Banco".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 350, 145, New StringFormat)
            e.Graphics.DrawString("Agência".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 430, 145, New StringFormat)
            e.Graphics.DrawString("Conta/Contábil".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 515, 145, New StringFormat)
            e.Graphics.DrawString("Centro Custo".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 620, 145, New StringFormat)

            e.Graphics.DrawString("Fornecedor".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 0, 160, New StringFormat)
            e.Graphics.DrawString("Pagamento".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 505, 160, New StringFormat)
            e.Graphics.DrawString("Vencimento".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 610, 160, New StringFormat)
            e.Graphics.DrawString("Valor".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 715, 160, New StringFormat)

            e.Graphics.DrawString("Observação".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 0, 175, New StringFormat)

            ' Division binds tighter than subtraction, so this is the number of lines in the
            ' margin height minus 9. Example: a margin height of 900 with a 15-unit line gives 60
            ' - 9 = 51. CInt rounds a fractional result to the nearest integer.
            linesPerPage = CInt(e.MarginBounds.Height / Fonte_Arial9.GetHeight(e.Graphics) - 9)
            ' AndAlso stops MyDR.Read from being called once the page is full. The row that would
            ' not fit is therefore not consumed here and stays for the next page.
            While (count < linesPerPage) AndAlso MyDR.Read()
                ' ContadorMax is counted down once per row read, across all pages. The
                ' closing-totals block after the loop depends on where it ends up.
                ContadorMax -= 1

                ' The label chosen here goes into the subtotal text. It also decides whether the
                ' group key prints as it is (supplier) or as a short date (day).
                If OrdemRPT = "IDFornecedor" Then
                    DiaFornecedor = "Fornecedor"
                Else
                    DiaFornecedor = "Dia"
                End If

                ' The first row seeds DataComparação with its own key, so it never triggers a
                ' subtotal. Because DataComparação is a field, a group that straddles a page break
                ' keeps accumulating into the same subtotal.
                If DataComparação = Nothing Then DataComparação = MyDR(OrdemRPT)

                ' A change in the key column named by OrdemRPT closes the previous group. Its
                ' subtotal is printed on one reserved line before this row, the sum is reset and
                ' the new key is stored. Example: keys 01/03, 01/03, 02/03 — the third row first
                ' prints the 01/03 total with the sum of the first two rows, then starts a new
                ' sum.
                If DataComparação <> MyDR(OrdemRPT) Then
                    count += 1
                    Dim format1 As New StringFormat
                    ' DirectionRightToLeft makes each amount end at the given x and grow leftward.
                    ' This right-aligns the subtotal with the row amounts drawn at the same +760
                    ' position.
                    format1.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    ' A group whose sum is still "0" prints no subtotal, although its key is still
                    ' replaced below.
                    If SomaValorDia <> "0" Then
                        ' yPos is still 0 when no row has been placed on this page yet, meaning
                        ' the group changed right at the top of a new page. The subtotal then goes
                        ' at a fixed y of 202, just under the headings, instead of 30 below the
                        ' previous row's position.
                        If yPos >= 0 And yPos <= 100 Then
                            e.Graphics.DrawString("Total do " & DiaFornecedor & " " & If(DiaFornecedor = "Fornecedor", DataComparação, FormatDateTime(DataComparação, DateFormat.ShortDate)) & ":".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 450, yPos + 202, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 760, yPos + 202, format1)
                        Else
                            e.Graphics.DrawString("Total do " & DiaFornecedor & " " & If(DiaFornecedor = "Fornecedor", DataComparação, FormatDateTime(DataComparação, DateFormat.ShortDate)) & ":".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 450, yPos + 30, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 760, yPos + 30, format1)
                        End If
                    End If

                    SomaValorDia = "0"
                    DataComparação = MyDR(OrdemRPT)
                End If
                ' Recomputed after the possible extra line, so this record's first line falls
                ' below the subtotal.
                yPos = topMargin + (count * Fonte_Arial9.GetHeight(e.Graphics))

                ' Traz os DOCUMENTOS
                If IsDBNull(MyDR("Tipo")) = False Then
                    If Trim(MyDR("Tipo")) <> "" Then

                        ' The trimmed type code is stored in TipoDocumentoRPT, then
                        ' VerificaCódigoTipoDocumento runs. What is printed is whatever that field
                        ' holds after the call. A null or blank Tipo prints nothing in this cell,
                        ' including the document number.
                        TipoDocumentoRPT = ""
                        TipoDocumentoRPT = Trim(MyDR("Tipo"))


                        VerificaCódigoTipoDocumento()

                        ' The document number is cut to 20 characters and the type text to 22.
                        ' Like every first-line cell, it sits 15 below yPos.
                        e.Graphics.DrawString(Mid(MyDR("NumeroTitulo"), 1, 20) & ",  " & Mid(TipoDocumentoRPT, 1, 22).ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 0, yPos + 15, New StringFormat)
                    End If
                End If

                ' Traz os BANCOS
                If IsDBNull(MyDR("NumTitulo")) = False Then
                    Dim format1 As New StringFormat
                    format1.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    ' The bank number is right-aligned to end at +330, just left of the Banco
                    ' column at +350, and is cut to 15 characters.
                    e.Graphics.DrawString(Mid(MyDR("NumTitulo"), 1, 15).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 330, yPos + 15, format1)
                End If

                If IsDBNull(MyDR("Banco")) = False Then
                    e.Graphics.DrawString(Mid(MyDR("Banco"), 1, 15).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 350, yPos + 15, New StringFormat)
                End If

                If IsDBNull(MyDR("Agencia")) = False Then
                    e.Graphics.DrawString(Mid(MyDR("Agencia"), 1, 15).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 430, yPos + 15, New StringFormat)
                End If

                If IsDBNull(MyDR("Conta")) = False Then
                    e.Graphics.DrawString(Mid(MyDR("Conta"), 1, 15).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 515, yPos + 15, New StringFormat)
                End If

                ' Traz os CENTRO de CUSTOS
                If (IsDBNull(MyDR("CCusto")) = True) Then
                    e.Graphics.DrawString("".ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 620, yPos + 15, New StringFormat)
                ElseIf Trim(MyDR("CCusto")) = "" Then
                    e.Graphics.DrawString("".ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 620, yPos + 15, New StringFormat)
                Else
                    ' A null or blank cost centre leaves the cell empty. Otherwise the trimmed
                    ' code passes through VerificaCódigoCCusto, and the resulting CCustoRPT text
                    ' is printed, cut to 15 characters.
                    CCustoRPT = ""
                    CCustoRPT = Trim(MyDR("CCusto"))

                    VerificaCódigoCCusto()

                    e.Graphics.DrawString(Mid(CCustoRPT, 1, 15).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 620, yPos + 15, New StringFormat)
                End If

                ' Advancing count and yPos moves the supplier, dates and amount onto the record's
                ' second line.
                count += 1
                yPos = topMargin + (count * Fonte_Arial9.GetHeight(e.Graphics))

                ' Traz o Fornecedor

                FornecedorRPT = ""
                FornecedorRPT = Trim(MyDR("IDFornecedor"))

                VerificaCódigoFornecedor()

                ' Prints the text left in FornecedorRPT by VerificaCódigoFornecedor, followed by
                ' the first 6 characters of the raw supplier id in parentheses.
                e.Graphics.DrawString(FornecedorRPT & "  (" & Mid(MyDR("IDFornecedor"), 1, 6) & ") ".ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 0, yPos + 15, New StringFormat)

                ' Traz o VALOR
                If IsDBNull(MyDR("Valor")) = False Then
                    Dim format1 As New StringFormat
                    format1.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    e.Graphics.DrawString(Format(MyDR("Valor"), "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 760, yPos + 15, format1)
                    ' The value added to SomaValorTotal and SomaValorDia is the same "###,##0.00"
                    ' formatted amount that is printed beside it, not the raw column value.
                    SomaValorTotal = SomaValorTotal + Format(MyDR("Valor"), "###,##0.00")
                    SomaValorDia = SomaValorDia + Format(MyDR("Valor"), "###,##0.00")
                End If

                ' Traz o PAGAMENTO
                If IsDBNull(MyDR("Pagamento")) = False Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Pagamento"), DateFormat.ShortDate).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 505, yPos + 15, New StringFormat)
                End If
                ' Traz o VENCIMENTO
                If IsDBNull(MyDR("Vencimento")) = False Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Vencimento"), DateFormat.ShortDate).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 610, yPos + 15, New StringFormat)
                End If


                ' Traz o FINAL!!
                count += 1
                ' The third line holds the observation, cut to 130 characters. A null observation
                ' draws an empty string but still uses up the line.
                If IsDBNull(MyDR("OBS")) = True Then
                    yPos = topMargin + (count * Fonte_Arial9.GetHeight(e.Graphics))
                    e.Graphics.DrawString("".ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 0, yPos + 15, New StringFormat)
                Else
                    yPos = topMargin + (count * Fonte_Arial9.GetHeight(e.Graphics))
                    e.Graphics.DrawString(Mid(MyDR("OBS"), 1, 130).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 0, yPos + 15, New StringFormat)
                End If

                ' From y 200 on, a rule is drawn 26 units above this record's last line position
                ' and two more lines are skipped, so the record takes five lines instead of three.
                ' With MarginBounds.Top at 100, topMargin is 200 and every record meets this test.
                If yPos >= 200 Then

                    e.Graphics.DrawLine(myPen, leftMargin, yPos - 26, rightMargin, yPos - 26)
                    count += 2
                End If

            End While

            ' The closing totals appear only once ContadorMax has been counted down to zero or
            ' below. That can happen on the same page as the last rows.
            If ContadorMax <= "0" Then
                linesPerPage = CInt(e.MarginBounds.Height / Fonte_Arial9.GetHeight(e.Graphics) - 9)
                ' This loop runs at most once, because it ends by setting SomaValorTotal to "0".
                ' It needs free lines and non-zero sums. If the page is already full, nothing is
                ' drawn and the sums are kept. The footer increment then pushes count past
                ' linesPerPage, so another page is requested, and there this block can run again
                ' with the sums intact.
                While (count < linesPerPage) AndAlso SomaValorDia <> "0" And SomaValorTotal <> "0"

                    ' Three lines of space separate the last row from the final group subtotal and
                    ' the period total.
                    count += 3

                    Dim format1 As New StringFormat
                    format1.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    If SomaValorDia <> "0" Then
                        ' The same first-on-page placement rule as the in-loop subtotal applies,
                        ' with a fixed y of 205 instead of 202.
                        If yPos >= 0 And yPos <= 100 Then
                            e.Graphics.DrawString("Total do " & DiaFornecedor & " " & If(DiaFornecedor = "Fornecedor", DataComparação, FormatDateTime(DataComparação, DateFormat.ShortDate)) & ":".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 450, yPos + 205, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 760, yPos + 205, format1)
                        Else
                            e.Graphics.DrawString("Total do " & DiaFornecedor & " " & If(DiaFornecedor = "Fornecedor", DataComparação, FormatDateTime(DataComparação, DateFormat.ShortDate)) & ":".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 450, yPos + 30, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 760, yPos + 30, format1)
                        End If
                        ' When the subtotal follows rows, a rule is drawn 46 below yPos to
                        ' separate it from the period total.
                        If yPos >= 200 Then
                            e.Graphics.DrawLine(myPen, leftMargin, yPos + 46, rightMargin, yPos + 46)
                        End If
                    End If

                    SomaValorDia = "0"

                    ' The period total goes 40 below the recomputed line position. Zeroing
                    ' SomaValorTotal ends the loop and keeps the total from printing again on a
                    ' later page.
                    yPos = topMargin + (count * Fonte_Arial9.GetHeight(e.Graphics))
                    e.Graphics.DrawString("Total do Periodo:".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 530, yPos + 40, New StringFormat)
                    e.Graphics.DrawString(Format(SomaValorTotal, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 760, yPos + 40, format1)
                    SomaValorTotal = "0"
                End While
            End If

        ElseIf cbTipoRelatorio.Text = "Lista" Then
            ' Lista prints one line per record with no group subtotals, only a period total. The
            ' heading rule sits at y 175.
            e.Graphics.DrawString("Código".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 0, 160, New StringFormat)
            e.Graphics.DrawString("Despesas".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 50, 160, New StringFormat)
            e.Graphics.DrawString("Documento".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 360, 160, New StringFormat)
            e.Graphics.DrawString("Valor".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 720, 160, New StringFormat)
            ' Checking CheckEmAberto hides only the Pagamento heading. A row's payment date is
            ' still printed at +540 whenever the row has one.
            If CheckEmAberto.Checked = False Then
                e.Graphics.DrawString("Pagamento".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 540, 160, New StringFormat)
            End If
            e.Graphics.DrawString("Vencimento".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 620, 160, New StringFormat)

            e.Graphics.DrawLine(myPen, leftMargin, 175, rightMargin, 175)
            linesPerPage = CInt(e.MarginBounds.Height / Fonte_Arial9.GetHeight(e.Graphics) - 9)

            While (count < linesPerPage) AndAlso MyDR.Read()
                ' Rows here use yPos directly, without the +15 offset used in Completo.
                yPos = topMargin + (count * Fonte_Arial9.GetHeight(e.Graphics))
                ' The raw supplier id is printed at +0. The text VerificaCódigoFornecedor leaves
                ' in FornecedorRPT is printed at +50, cut to 40 characters.
                e.Graphics.DrawString(MyDR("IDFornecedor").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 0, yPos, New StringFormat)
                FornecedorRPT = ""
                FornecedorRPT = MyDR("IDFornecedor")

                VerificaCódigoFornecedor()

                e.Graphics.DrawString(Mid(FornecedorRPT, 1, 40).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 50, yPos, New StringFormat)
                e.Graphics.DrawString(Mid(MyDR("NumeroTitulo"), 1, 22).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 360, yPos, New StringFormat)
                If IsDBNull(MyDR("Pagamento")) = False Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Pagamento"), DateFormat.ShortDate).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 540, yPos, New StringFormat)
                End If
                If IsDBNull(MyDR("Vencimento")) = False Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Vencimento"), DateFormat.ShortDate).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 620, yPos, New StringFormat)
                End If

                If IsDBNull(MyDR("Valor")) = False Then
                    Dim format1 As New StringFormat
                    format1.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    e.Graphics.DrawString(Format(MyDR("Valor"), "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 750, yPos, format1)
                    ' Only the period sum grows here. Lista neither tracks groups nor counts
                    ' ContadorMax down.
                    SomaValorTotal = SomaValorTotal + Format(MyDR("Valor"), "###,##0.00")
                End If
                count += 1
            End While

            ' The period total prints on whichever page first has room after the rows run out. The
            ' inner loop runs at most once because it zeroes the sum, and it leaves one blank line
            ' before the total.
            If SomaValorTotal <> "0" Then
                linesPerPage = CInt(e.MarginBounds.Height / Fonte_Arial9.GetHeight(e.Graphics) - 9)
                While (count < linesPerPage) AndAlso SomaValorTotal <> "0"
                    count += 1
                    Dim format1 As New StringFormat
                    format1.FormatFlags = StringFormatFlags.DirectionRightToLeft

                    yPos = topMargin + (count * Fonte_Arial9.GetHeight(e.Graphics))
                    e.Graphics.DrawString("Total do Periodo:".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 570, yPos + 40, New StringFormat)
                    e.Graphics.DrawString(Format(SomaValorTotal, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 750, yPos + 40, format1)
                    SomaValorTotal = "0"
                End While
            End If

        ElseIf cbTipoRelatorio.Text = "Simples" Then
            ' Simples prints one line per record and shows group subtotals like Completo. Here
            ' each subtotal takes a three-line band and is drawn at x +560.
            e.Graphics.DrawString("Código".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 0, 160, New StringFormat)
            e.Graphics.DrawString("Despesas".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 50, 160, New StringFormat)
            e.Graphics.DrawString("Número Titulo".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 360, 160, New StringFormat)
            e.Graphics.DrawString("Valor".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 740, 160, New StringFormat)
            e.Graphics.DrawString("Pagamento".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 550, 160, New StringFormat)
            e.Graphics.DrawString("Vencimento".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 630, 160, New StringFormat)
            e.Graphics.DrawLine(myPen, leftMargin, 175, rightMargin, 175)
            linesPerPage = CInt(e.MarginBounds.Height / Fonte_Arial9.GetHeight(e.Graphics) - 9)

            While (count < linesPerPage) AndAlso MyDR.Read()
                ' ContadorMax is counted down per row for the closing-totals test after the loop.
                ContadorMax -= 1
                If OrdemRPT = "IDFornecedor" Then
                    DiaFornecedor = "Fornecedor"
                Else
                    DiaFornecedor = "Dia"
                End If

                ' A DBNull key does not seed DataComparação. It stays unset until a row with a
                ' non-null key arrives.
                If DataComparação = Nothing Then
                    If IsDBNull(MyDR(OrdemRPT)) = False Then
                        DataComparação = MyDR(OrdemRPT)
                    End If
                End If

                ' A key change reserves three lines for the previous group's subtotal before this
                ' row is placed.
                If DataComparação <> MyDR(OrdemRPT) Then
                    count += 3
                    Dim format1 As New StringFormat
                    format1.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    If SomaValorDia <> "0" Then
                        ' The top-of-page case applies when yPos is still 0, i.e. no row has been
                        ' drawn on this page yet.
                        If yPos >= 0 And yPos <= 100 Then
                            e.Graphics.DrawString("Total do " & DiaFornecedor & " " & If(DiaFornecedor = "Fornecedor", DataComparação, FormatDateTime(DataComparação, DateFormat.ShortDate)) & ":".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 560, yPos + 205, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 750, yPos + 205, format1)
                        Else
                            e.Graphics.DrawString("Total do " & DiaFornecedor & " " & If(DiaFornecedor = "Fornecedor", DataComparação, FormatDateTime(DataComparação, DateFormat.ShortDate)) & ":".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 560, yPos + 30, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 750, yPos + 30, format1)
                        End If
                    End If
                    SomaValorDia = "0"
                    DataComparação = MyDR(OrdemRPT)
                End If
                ' Row position after any subtotal gap. Example: count 10 plus a 3-line break puts
                ' the row at topMargin + 13 line heights.
                yPos = topMargin + (count * Fonte_Arial9.GetHeight(e.Graphics))
                e.Graphics.DrawString(MyDR("IDFornecedor").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 0, yPos, New StringFormat)
                FornecedorRPT = ""
                FornecedorRPT = MyDR("IDFornecedor")

                VerificaCódigoFornecedor()

                e.Graphics.DrawString(Mid(FornecedorRPT, 1, 40).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 50, yPos, New StringFormat)
                ' The title number is cut to 16 characters so it stays clear of the Pagamento
                ' column at +550.
                e.Graphics.DrawString(Mid(MyDR("NumeroTitulo"), 1, 16).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 360, yPos, New StringFormat)
                If IsDBNull(MyDR("Pagamento")) = False Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Pagamento"), DateFormat.ShortDate).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 550, yPos, New StringFormat)
                End If
                If IsDBNull(MyDR("Vencimento")) = False Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Vencimento"), DateFormat.ShortDate).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 630, yPos, New StringFormat)
                End If

                If IsDBNull(MyDR("Valor")) = False Then
                    Dim format1 As New StringFormat
                    format1.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    e.Graphics.DrawString(Format(MyDR("Valor"), "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 750, yPos, format1)
                    SomaValorTotal = SomaValorTotal + Format(MyDR("Valor"), "###,##0.00")
                    ' As in Completo, the printed formatted amount is what gets added to both the
                    ' day sum and the period sum.
                    SomaValorDia = SomaValorDia + Format(MyDR("Valor"), "###,##0.00")
                End If
                count += 1
            End While

            ' In this layout the closing totals require ContadorMax to equal zero exactly.
            If ContadorMax = "0" Then
                linesPerPage = CInt(e.MarginBounds.Height / Fonte_Arial9.GetHeight(e.Graphics) - 9)
                ' This loop is a single pass guarded by free space and non-zero sums. It ends by
                ' zeroing SomaValorTotal.
                While (count < linesPerPage) AndAlso SomaValorDia <> "0" And SomaValorTotal <> "0"

                    count += 3

                    Dim format1 As New StringFormat
                    format1.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    If SomaValorDia <> "0" Then
                        If yPos >= 0 And yPos <= 100 Then
                            e.Graphics.DrawString("Total do " & DiaFornecedor & " " & If(DiaFornecedor = "Fornecedor", DataComparação, FormatDateTime(DataComparação, DateFormat.ShortDate)) & ":".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 560, yPos + 205, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 750, yPos + 205, format1)
                        Else
                            e.Graphics.DrawString("Total do " & DiaFornecedor & " " & If(DiaFornecedor = "Fornecedor", DataComparação, FormatDateTime(DataComparação, DateFormat.ShortDate)) & ":".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 560, yPos + 30, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 750, yPos + 30, format1)
                        End If
                    End If

                    SomaValorDia = "0"
                    yPos = topMargin + (count * Fonte_Arial9.GetHeight(e.Graphics))
                    e.Graphics.DrawString("Total do Periodo:".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 580, yPos + 40, New StringFormat)
                    e.Graphics.DrawString(Format(SomaValorTotal, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 750, yPos + 40, format1)
                    SomaValorTotal = "0"
                End While
            End If

        ElseIf cbTipoRelatorio.Text = "Fluxo Caixa" Then
            ' Fluxo Caixa rows carry a description, year, month and a summed value (soma). Rows
            ' are grouped by the Mês column whatever OrdemRPT says.
            e.Graphics.DrawString("Centro de Custo".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 0, 160, New StringFormat)
            e.Graphics.DrawString("Ano".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 500, 160, New StringFormat)
            e.Graphics.DrawString("Mês".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 550, 160, New StringFormat)
            e.Graphics.DrawString("Valor".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 740, 160, New StringFormat)
            e.Graphics.DrawLine(myPen, leftMargin, 175, rightMargin, 175)
            linesPerPage = CInt(e.MarginBounds.Height / Fonte_Arial9.GetHeight(e.Graphics) - 9)

            While (count < linesPerPage) AndAlso MyDR.Read()
                ContadorMax -= 1
                ' Here OrdemRPT only changes the subtotal label, "Fornecedor" or "Mês". The
                ' grouping key stays Mês.
                If OrdemRPT = "IDFornecedor" Then
                    DiaFornecedor = "Fornecedor"
                Else
                    DiaFornecedor = "Mês"
                End If

                ' The first row seeds the month key, as in the other grouped layouts.
                If DataComparação = Nothing Then DataComparação = MyDR("Mês")

                ' A month change takes one line. A printed subtotal adds three more, so it
                ' reserves four lines, while a change with an empty sum reserves one. The key
                ' prints unformatted: month 3 gives "Total do Mês 3:".
                If DataComparação <> MyDR("Mês") Then
                    count += 1
                    Dim format1 As New StringFormat
                    format1.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    If SomaValorDia <> "0" Then
                        If yPos >= 0 And yPos <= 100 Then
                            e.Graphics.DrawString("Total do " & DiaFornecedor & " " & DataComparação & ":".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 560, yPos + 205, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 770, yPos + 205, format1)
                            count += 3
                        Else
                            e.Graphics.DrawString("Total do " & DiaFornecedor & " " & DataComparação & ":".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 560, yPos + 30, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 770, yPos + 30, format1)
                            count += 3
                        End If
                    End If
                    SomaValorDia = "0"
                    DataComparação = MyDR("Mês")
                End If

                ' The row position includes any subtotal lines reserved above.
                yPos = topMargin + (count * Fonte_Arial9.GetHeight(e.Graphics))
                e.Graphics.DrawString(MyDR("Descrição").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 0, yPos, New StringFormat)
                e.Graphics.DrawString(MyDR("Ano").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 500, yPos, New StringFormat)
                e.Graphics.DrawString(MyDR("Mês").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 560, yPos, New StringFormat)

                If IsDBNull(MyDR("soma")) = False Then
                    Dim format1 As New StringFormat
                    format1.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    ' The soma amount is right-aligned ending at +770 and is added, in formatted
                    ' form, to both sums.
                    e.Graphics.DrawString(Format(MyDR("soma"), "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 770, yPos, format1)
                    SomaValorTotal = SomaValorTotal + Format(MyDR("soma"), "###,##0.00")
                    SomaValorDia = SomaValorDia + Format(MyDR("soma"), "###,##0.00")
                End If
                count += 1
            End While

            ' In this layout the closing totals run while ContadorMax is still above zero after
            ' this page's rows.
            If ContadorMax > "0" Then
                linesPerPage = CInt(e.MarginBounds.Height / Fonte_Arial9.GetHeight(e.Graphics) - 9)
                ' A single guarded pass, like the other closing blocks. Its final subtotal and
                ' period total use the same +560/+580 and +770 positions.
                While (count < linesPerPage) AndAlso SomaValorDia <> "0" And SomaValorTotal <> "0"

                    count += 3

                    Dim format1 As New StringFormat
                    format1.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    If SomaValorDia <> "0" Then
                        If yPos >= 0 And yPos <= 100 Then
                            e.Graphics.DrawString("Total do " & DiaFornecedor & " " & DataComparação & ":".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 560, yPos + 205, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 770, yPos + 205, format1)
                        Else
                            e.Graphics.DrawString("Total do " & DiaFornecedor & " " & DataComparação & ":".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 560, yPos + 30, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 770, yPos + 30, format1)
                        End If
                    End If

                    SomaValorDia = "0"
                    yPos = topMargin + (count * Fonte_Arial9.GetHeight(e.Graphics))
                    e.Graphics.DrawString("Total do Periodo:".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 580, yPos + 40, New StringFormat)
                    e.Graphics.DrawString(Format(SomaValorTotal, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 770, yPos + 40, format1)
                    SomaValorTotal = "0"
                End While
            End If

        ElseIf cbTipoRelatorio.Text = "Planilha" Then

            ' Planilha prints one line per record, or two when the history text wraps, followed by
            ' a period total.
            e.Graphics.DrawString("Código".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 0, 160, New StringFormat)
            e.Graphics.DrawString("Despesas".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 50, 160, New StringFormat)
            e.Graphics.DrawString("Vencimento".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 350, 160, New StringFormat)
            e.Graphics.DrawString("Valor".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 450, 160, New StringFormat)
            e.Graphics.DrawString("Histórico".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 550, 160, New StringFormat)

            e.Graphics.DrawLine(myPen, leftMargin, 175, rightMargin, 175)
            linesPerPage = CInt(e.MarginBounds.Height / Fonte_Arial9.GetHeight(e.Graphics) - 9)

            While (count < linesPerPage) AndAlso MyDR.Read()

                yPos = topMargin + (count * Fonte_Arial9.GetHeight(e.Graphics))

                ' The raw supplier id is printed at +0. The text from VerificaCódigoFornecedor is
                ' printed at +50, cut to 35 characters so it ends before Vencimento at +350.
                e.Graphics.DrawString(MyDR("IDFornecedor").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 0, yPos, New StringFormat)
                FornecedorRPT = ""
                FornecedorRPT = MyDR("IDFornecedor")

                VerificaCódigoFornecedor()

                e.Graphics.DrawString(Mid(FornecedorRPT, 1, 35).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 50, yPos, New StringFormat)


                If IsDBNull(MyDR("Vencimento")) = False Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Vencimento"), DateFormat.ShortDate).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 350, yPos, New StringFormat)
                End If

                If IsDBNull(MyDR("Valor")) = False Then
                    Dim format1 As New StringFormat
                    format1.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    ' The amount is right-aligned to end at +500, just before the history text
                    ' that starts at +505.
                    e.Graphics.DrawString(Format(MyDR("Valor"), "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 500, yPos, format1)
                    SomaValorTotal = SomaValorTotal + Format(MyDR("Valor"), "###,##0.00")
                End If

                If IsDBNull(MyDR("obs")) = False Then
                    e.Graphics.DrawString(Mid(MyDR("obs"), 1, 45).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 505, yPos, New StringFormat)

                    ' History longer than 45 characters wraps once. For example, a 100-character
                    ' text prints characters 1–45 on the row line and 46–90 on the next, while
                    ' 91–100 do not appear. The wrap uses one extra line of count.
                    If Len(MyDR("obs")) > 45 Then
                        count += 1
                        yPos = topMargin + (count * Fonte_Arial9.GetHeight(e.Graphics))

                        e.Graphics.DrawString(Mid(MyDR("obs"), 46, 45).ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 505, yPos, New StringFormat)

                    End If
                End If

                count += 1

            End While

            ' Same single-pass period total as Lista, at +570 with the amount ending at +760.
            If SomaValorTotal <> "0" Then
                linesPerPage = CInt(e.MarginBounds.Height / Fonte_Arial9.GetHeight(e.Graphics) - 9)
                While (count < linesPerPage) AndAlso SomaValorTotal <> "0"
                    count += 1
                    Dim format1 As New StringFormat
                    format1.FormatFlags = StringFormatFlags.DirectionRightToLeft

                    yPos = topMargin + (count * Fonte_Arial9.GetHeight(e.Graphics))
                    e.Graphics.DrawString("Total do Periodo:".ToString(), Fonte_Arial9_Bold, Brushes.Black, leftMargin + 570, yPos + 40, New StringFormat)
                    e.Graphics.DrawString(Format(SomaValorTotal, "###,##0.00").ToString(), Fonte_Arial9, Brushes.Black, leftMargin + 760, yPos + 40, format1)
                    SomaValorTotal = "0"
                End While
            End If
        End If

        ' The footer sits 38 below the bottom margin: a rule, the current date and time on the
        ' left, and the page number near the right edge.
        e.Graphics.DrawLine(myPen, leftMargin, bottomMargin + 38, rightMargin, bottomMargin + 38)
        e.Graphics.DrawString(DateTime.Now.ToString(), Fonte_Arial8, Brushes.Black, leftMargin, bottomMargin + 38, New StringFormat)
        ' The footer adds one to count, so the page-break test below asks for another page only
        ' when this page reached linesPerPage.
        count += 1
        ' paginaAtual is printed and then incremented, so the next call shows the following
        ' number. It is not reset in this handler.
        e.Graphics.DrawString("Página: " & paginaAtual, Fonte_Arial8, Brushes.Black, rightMargin - 55, (bottomMargin + 38), New StringFormat)
        paginaAtual = paginaAtual + 1
        ' Disposing the pen and fonts here frees them before the next page creates new ones.
        myPen.Dispose()
        Fonte_Arial9_Bold.Dispose()
        Fonte_Arial15_Bold.Dispose()
        Fonte_Arial12_Bold.Dispose()
        Fonte_Arial8.Dispose()
        Fonte_Arial9.Dispose()
        ' Example with linesPerPage 51: a full Lista page leaves count at 51, the footer makes it
        ' 52, and another page is requested. If the rows ran out at 30, the total brings count to
        ' 31, the footer to 32, and printing stops. Completo records can push count beyond
        ' linesPerPage, which also requests another page.
        If count > linesPerPage Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            Return
        End If
    End Sub

End Class
