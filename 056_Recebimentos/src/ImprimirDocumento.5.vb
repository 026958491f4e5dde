' Renders one page of the receipts report each time PrintPage is raised, choosing the Completo,
' Lista or Simples layout from cbTipoRelatorio. Rows come from the reader MyDR, which stays
' positioned between calls, so each page resumes at the first unread row; the company name comes
' from MyDR2. Running state kept outside the handler (group key DataComparação, subtotals
' SomaValorDia and SomaValorTotal, the countdown ContadorMax and the page number paginaAtual)
' carries from page to page, so its values when a job starts decide the first page's grouping and
' totals. Each page counts its text lines in ContPagina against a budget and sets HasMorePages
' from that count.
Imports System.Drawing.Printing
Imports Recebimentos.RecebimentosModulo

Partial Public Class ImprimirDocumento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws a fixed heading block at absolute y positions 60 to 190, then places rows on a line
    ''' grid: grid line n sits at TopMargin + n × the FontTexto line height. ContPagina is that line
    ''' counter and restarts at 0 on every page.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(sender As Object, e As PrintPageEventArgs)

        ' Despite its name, PagesToPrint holds the number of text lines that fit on this page, not
        ' a page count.
        Dim PagesToPrint As Single = 0
        Dim yPos As Single = 0
        Dim ContPagina As Integer = 0

        ' The band is widened 75 units past each side margin. With 1-inch margins on Letter paper
        ' (Left 100, Right 750), LeftMargin is 25 and rMargin is 825. TopMargin sits 100 below the
        ' margin top so rows start under the heading block.
        Dim LeftMargin As Single = e.MarginBounds.Left - 75
        Dim TopMargin As Single = e.MarginBounds.Top + 100
        Dim rMargin As Single = e.MarginBounds.Right + 75
        ' The footer is drawn 38 units below this bottom margin.
        Dim bMargin As Single = e.MarginBounds.Bottom

        Dim myPen As Pen = New Pen(Drawing.Color.Black, 1)
        Dim FontTitulo As Font = New Font("Arial", 9, FontStyle.Bold)
        Dim FontCabecalho As Font = New Font("Arial", 15, FontStyle.Bold)
        Dim FontTituloRelatorio As Font = New Font("Arial", 12, FontStyle.Bold)
        Dim FontFixo As Font = New Font("Arial", 8)
        Dim FontTexto As Font = New Font("Arial", 9)

        ContPagina = 0

        e.Graphics.DrawLine(myPen, LeftMargin, 60, rMargin, 60)
        ' MyDR2 advances one row per page. When Read returns False, EmpresaRPT keeps the value
        ' from an earlier page. A DBNull company prints as blank.
        If MyDR2.Read = True Then
            If IsDBNull(MyDR2.Item("Empresa")) = True Then
                EmpresaRPT = ""
            Else
                EmpresaRPT = MyDR2.Item("Empresa")
            End If
        End If

        ' Heading strings use fixed page coordinates, so they don't move with MarginBounds.Top the
        ' way the rows do.
        e.Graphics.DrawString(EmpresaRPT, FontCabecalho, Brushes.Blue, LeftMargin + 0, 60, New StringFormat)
        e.Graphics.DrawString(RelatorioTitulo, FontTituloRelatorio, Brushes.Black, LeftMargin + 290, 82, New StringFormat)
        e.Graphics.DrawString(FiltrosRelatorio1, FontTitulo, Brushes.Blue, LeftMargin + 0, 100, New StringFormat)
        e.Graphics.DrawString(FiltrosRelatorio2, FontTitulo, Brushes.Blue, LeftMargin + 0, 115, New StringFormat)
        e.Graphics.DrawString(FiltrosRelatorio3, FontTitulo, Brushes.Blue, LeftMargin + 0, 130, New StringFormat)

        'Imprimir Cabeçalho
        If cbTipoRelatorio.Text = "Completo" Then
            ' In the Completo layout each record spans four printed lines, and these four heading
            ' rows (y 145 to 190) label those lines column by column.
            e.Graphics.DrawString("Número & Tipo de Documento".ToString, FontTitulo, Brushes.Black, LeftMargin + 0, 145, New StringFormat)
            e.Graphics.DrawString("Numero Banco".ToString, FontTitulo, Brushes.Black, LeftMargin + 240, 145, New StringFormat)
            e.Graphics.DrawString("Banco".ToString, FontTitulo, Brushes.Black, LeftMargin + 350, 145, New StringFormat)
            e.Graphics.DrawString("Agência".ToString, FontTitulo, Brushes.Black, LeftMargin + 430, 145, New StringFormat)
            e.Graphics.DrawString("Conta/Contábil".ToString, FontTitulo, Brushes.Black, LeftMargin + 515, 145, New StringFormat)
            e.Graphics.DrawString("Centro Custo".ToString, FontTitulo, Brushes.Black, LeftMargin + 620, 145, New StringFormat)

            e.Graphics.DrawString("Cliente".ToString, FontTitulo, Brushes.Black, LeftMargin + 0, 160, New StringFormat)
            e.Graphics.DrawString("Emissão".ToString, FontTitulo, Brushes.Black, LeftMargin + 430, 160, New StringFormat)
            e.Graphics.DrawString("Pagamento".ToString, FontTitulo, Brushes.Black, LeftMargin + 515, 160, New StringFormat)
            e.Graphics.DrawString("Vencimento".ToString, FontTitulo, Brushes.Black, LeftMargin + 620, 160, New StringFormat)
            e.Graphics.DrawString("Valor".ToString, FontTitulo, Brushes.Black, LeftMargin + 735, 160, New StringFormat)

            e.Graphics.DrawString("Vendedor".ToString, FontTitulo, Brushes.Black, LeftMargin + 0, 175, New StringFormat)
            e.Graphics.DrawString("Comissão".ToString, FontTitulo, Brushes.Black, LeftMargin + 240, 175, New StringFormat)
            e.Graphics.DrawString("Representante".ToString, FontTitulo, Brushes.Black, LeftMargin + 350, 175, New StringFormat)
            e.Graphics.DrawString("Comissão".ToString, FontTitulo, Brushes.Black, LeftMargin + 620, 175, New StringFormat)

            e.Graphics.DrawString("Observação".ToString, FontTitulo, Brushes.Black, LeftMargin + 0, 190, New StringFormat)

            ' The line budget is the margin height divided by the FontTexto line height, less 9
            ' lines. For example, a 900-unit area with a 15-unit line gives 900 / 15 − 9 = 51.
            PagesToPrint = CInt(e.MarginBounds.Height / FontTexto.GetHeight(e.Graphics) - 9)
            ' AndAlso stops MyDR.Read from running once the budget is used, so no row is consumed
            ' and lost at a page end; the next page reads it instead. The check comes only before
            ' a record starts, so a record begun with one line left still draws all of its lines.
            While ContPagina < PagesToPrint AndAlso MyDR.Read()
                ' Counts down one per row read. The closing totals after the loop print only when
                ' it reaches zero.
                ContadorMax = ContadorMax - 1
                ' OrdemRPT names the column that rows are grouped by. Grouping by IdCliente labels
                ' subtotals per customer; any other column labels them per day, with the key
                ' formatted as a short date.
                If OrdemRPT = "IdCliente" Then
                    DiaCliente = "Cliente"
                Else
                    DiaCliente = "Dia"
                End If

                ' The first row seeds the group key so that it doesn't count as a group change.
                If DataComparação = Nothing Then
                    DataComparação = MyDR(OrdemRPT)
                End If

                ' A new key closes the previous group: its subtotal is printed before the new row,
                ' one extra line is reserved, and then the key and subtotal restart from this row.
                If DataComparação <> MyDR(OrdemRPT) Then
                    ContPagina += 1
                    Dim alinhaDireita As New StringFormat()
                    alinhaDireita.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    ' SomaValorDia equal to "0" means nothing has been accumulated for the group,
                    ' so no subtotal line is drawn.
                    If SomaValorDia <> "0" Then
                        ' yPos is 0 until a row is placed on this page, and after that it is at
                        ' least TopMargin. With a positive top margin, this branch is a break that
                        ' comes before the first row of the page. The subtotal then goes at a
                        ' fixed height under the headings instead of 40 below the previous row.
                        If yPos >= 0 And yPos <= +100 Then
                            e.Graphics.DrawString("Total do " & DiaCliente & " " & If(DiaCliente = "Cliente", DataComparação, FormatDateTime(DataComparação, DateFormat.ShortDate)) & ":".ToString, FontTitulo, Brushes.Black, LeftMargin + 460, yPos + 212, New StringFormat)
                            ' DirectionRightToLeft makes the x coordinate the right end of the
                            ' text, so amounts line up on their last digit at LeftMargin + 770.
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 770, yPos + 212, alinhaDireita)
                        Else
                            e.Graphics.DrawString("Total do " & DiaCliente & " " & If(DiaCliente = "Cliente", DataComparação, FormatDateTime(DataComparação, DateFormat.ShortDate)) & ":".ToString, FontTitulo, Brushes.Black, LeftMargin + 460, yPos + 40, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 770, yPos + 40, alinhaDireita)

                        End If
                    End If

                    SomaValorDia = "0"
                    DataComparação = MyDR(OrdemRPT)
                End If

                yPos = TopMargin + (ContPagina * FontTexto.GetHeight(e.Graphics))
                If Not IsDBNull(MyDR("Tipo")) Then
                    If Trim(MyDR("Tipo")) <> "" Then
                        ' VerificaCódigoTipoDocumento is called with TipoDocumentoRPT holding the
                        ' trimmed code, and the text printed is whatever TipoDocumentoRPT holds
                        ' after the call. The cost center, customer, seller and representative
                        ' cells below follow the same pattern with their own variables.
                        TipoDocumentoRPT = ""
                        TipoDocumentoRPT = Trim(MyDR("Tipo"))
                        VerificaCódigoTipoDocumento()
                        ' Mid keeps at most the first 20 characters of the number and 22 of the
                        ' type, so long values stay inside their column.
                        e.Graphics.DrawString(Mid(MyDR("NumeroTitulo"), 1, 20) & ",  " & Mid(TipoDocumentoRPT, 1, 22).ToString, FontTitulo, Brushes.Black, LeftMargin + 0, yPos + 15, New StringFormat)
                    End If
                End If
                If Not IsDBNull(MyDR("NumOrigem")) Then
                    Dim alinhaDireita As New StringFormat()
                    alinhaDireita.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    e.Graphics.DrawString(Mid(MyDR("NumOrigem"), 1, 15).ToString, FontTexto, Brushes.Black, LeftMargin + 330, yPos + 15, alinhaDireita)
                End If
                If Not IsDBNull(MyDR("Banco")) Then
                    e.Graphics.DrawString(Mid(MyDR("Banco"), 1, 15).ToString, FontTexto, Brushes.Black, LeftMargin + 350, yPos + 15, New StringFormat)
                End If
                If Not IsDBNull(MyDR("Agencia")) Then
                    e.Graphics.DrawString(Mid(MyDR("Agencia"), 1, 15).ToString, FontTexto, Brushes.Black, LeftMargin + 430, yPos + 15, New StringFormat)
                End If
                If Not IsDBNull(MyDR("descrição")) Then
                    e.Graphics.DrawString(Mid(MyDR("descrição"), 1, 15).ToString, FontTexto, Brushes.Black, LeftMargin + 515, yPos + 15, New StringFormat)
                End If
                ' A DBNull or blank cost center prints as an empty string; only a non-blank code
                ' goes through VerificaCódigoCCusto.
                If IsDBNull(MyDR("CCusto")) Then
                    e.Graphics.DrawString("".ToString, FontTexto, Brushes.Black, LeftMargin + 620, yPos + 15, New StringFormat)
                ElseIf Trim(MyDR("CCusto")) = "" Then
                    e.Graphics.DrawString("".ToString, FontTexto, Brushes.Black, LeftMargin + 620, yPos + 15, New StringFormat)
                Else
                    CCustoRPT = ""
                    CCustoRPT = MyDR("CCusto")
                    VerificaCódigoCCusto()
                    e.Graphics.DrawString(Mid(CCustoRPT, 1, 15).ToString, FontTexto, Brushes.Black, LeftMargin + 620, yPos + 15, New StringFormat)
                End If

                'Inicio Celula 2
                ContPagina += 1
                yPos = TopMargin + (ContPagina * FontTexto.GetHeight(e.Graphics))

                ClienteRPT = ""
                ClienteRPT = Trim(MyDR("IDCliente"))
                VerificaCódigoCliente()
                ' The looked-up customer text is followed by the first 6 characters of the raw
                ' IDCliente in parentheses.
                e.Graphics.DrawString(ClienteRPT & "  (" & Mid(MyDR("IDCliente"), 1, 6) & ") ".ToString, FontTexto, Brushes.Black, LeftMargin + 0, yPos + 15, New StringFormat)
                If Not IsDBNull(MyDR("Valor")) Then
                    Dim alinhaDireita As New StringFormat()
                    alinhaDireita.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    e.Graphics.DrawString(Format(MyDR("Valor"), "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 770, yPos + 15, alinhaDireita)
                    ' Each non-null Valor is added, in its formatted form, to both the period
                    ' total and the current group's subtotal.
                    SomaValorTotal = SomaValorTotal + Format(MyDR("Valor"), "###,##0.00")
                    SomaValorDia = SomaValorDia + Format(MyDR("Valor"), "###,##0.00")
                End If
                If Not IsDBNull(MyDR("Emissao")) Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Emissao"), DateFormat.ShortDate).ToString, FontTexto, Brushes.Black, LeftMargin + 430, yPos + 15, New StringFormat)
                End If
                If Not IsDBNull(MyDR("Pagamento")) Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Pagamento"), DateFormat.ShortDate).ToString, FontTexto, Brushes.Black, LeftMargin + 515, yPos + 15, New StringFormat)
                End If
                If Not IsDBNull(MyDR("Vencimento")) Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Vencimento"), DateFormat.ShortDate).ToString, FontTexto, Brushes.Black, LeftMargin + 620, yPos + 15, New StringFormat)
                End If

                'Inicio Celula 3
                ContPagina += 1
                yPos = TopMargin + (ContPagina * FontTexto.GetHeight(e.Graphics))

                If IsDBNull(MyDR("Vendedor")) Then
                    e.Graphics.DrawString("".ToString, FontTexto, Brushes.Black, LeftMargin + 0, yPos + 15, New StringFormat)
                ElseIf MyDR("Vendedor") = "0" Then
                    e.Graphics.DrawString("".ToString, FontTexto, Brushes.Black, LeftMargin + 0, yPos + 15, New StringFormat)
                ElseIf Trim(MyDR("Vendedor")) = "" Then
                    e.Graphics.DrawString("".ToString, FontTexto, Brushes.Black, LeftMargin + 0, yPos + 15, New StringFormat)
                Else
                    VendedorRPT = ""
                    VendedorRPT = Trim(MyDR("Vendedor"))
                    VerificaCódigoVendedor()
                    e.Graphics.DrawString(Mid(VendedorRPT, 1, 30).ToString, FontTexto, Brushes.Black, LeftMargin + 0, yPos + 15, New StringFormat)
                End If
                If IsDBNull(MyDR("ComissVend")) Then
                    e.Graphics.DrawString("".ToString, FontTexto, Brushes.Black, LeftMargin + 240, yPos + 15, New StringFormat)
                ElseIf MyDR("ComissVend") = "0,0000" Then
                    e.Graphics.DrawString("".ToString, FontTexto, Brushes.Black, LeftMargin + 240, yPos + 15, New StringFormat)
                Else
                    Dim alinhaDireita As New StringFormat()
                    alinhaDireita.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    ' The commission is right-aligned to end at LeftMargin + 300, inside the
                    ' column whose heading starts at 240.
                    e.Graphics.DrawString(Format(MyDR("ComissVend"), "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 300, yPos + 15, alinhaDireita)
                End If
                If IsDBNull(MyDR("CodRepres")) Then
                    e.Graphics.DrawString("".ToString, FontTexto, Brushes.Black, LeftMargin + 350, yPos + 15, New StringFormat)
                ElseIf MyDR("CodRepres") = "0" Then
                    e.Graphics.DrawString("".ToString, FontTexto, Brushes.Black, LeftMargin + 350, yPos + 15, New StringFormat)
                ElseIf Trim(MyDR("CodRepres")) = "" Then
                    e.Graphics.DrawString("".ToString, FontTexto, Brushes.Black, LeftMargin + 350, yPos + 15, New StringFormat)
                Else
                    RepresentanteRPT = ""
                    RepresentanteRPT = MyDR("CodRepres")
                    VerificaCódigoRepresentante()
                    e.Graphics.DrawString(Mid(RepresentanteRPT, 1, 30).ToString, FontTexto, Brushes.Black, LeftMargin + 350, yPos + 15, New StringFormat)
                End If

                If IsDBNull(MyDR("ComissRepres")) Then
                    e.Graphics.DrawString("".ToString, FontTexto, Brushes.Black, LeftMargin + 620, yPos + 15, New StringFormat)
                ElseIf MyDR("ComissRepres") = "0,0000" Then
                    e.Graphics.DrawString("".ToString, FontTexto, Brushes.Black, LeftMargin + 620, yPos + 15, New StringFormat)
                Else
                    Dim alinhaDireita As New StringFormat()
                    alinhaDireita.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    e.Graphics.DrawString(Format(MyDR("ComissRepres"), "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 690, yPos + 15, alinhaDireita)
                End If


                'Inicio Celula 4
                ContPagina += 1
                If IsDBNull(MyDR("OBS")) Then
                    yPos = TopMargin + (ContPagina * FontTexto.GetHeight(e.Graphics))
                    e.Graphics.DrawString("".ToString, FontTexto, Brushes.Black, LeftMargin + 0, yPos + 15, New StringFormat)
                Else
                    yPos = TopMargin + (ContPagina * FontTexto.GetHeight(e.Graphics))
                    e.Graphics.DrawString(Mid(MyDR("OBS"), 1, 130).ToString, FontTexto, Brushes.Black, LeftMargin + 0, yPos + 15, New StringFormat)
                End If
                ' Once yPos reaches 200, a rule is drawn 32 units above the observation line and
                ' two more lines are reserved. A record then takes five grid lines: four printed
                ' and one left blank.
                If yPos >= 200 Then
                    e.Graphics.DrawLine(myPen, LeftMargin, yPos - 32, rMargin, yPos - 32)
                    ContPagina = ContPagina + 2
                End If
            End While

            ' ContadorMax is compared with the text "0". The While runs at most once, because its
            ' body sets SomaValorTotal to "0". If no budget is left it is skipped and HasMorePages
            ' becomes True. On the next page Read returns no row, ContadorMax is still zero, and
            ' the totals print there.
            If ContadorMax = "0" Then
                PagesToPrint = CInt(e.MarginBounds.Height / FontTexto.GetHeight(e.Graphics) - 9)
                While ContPagina < PagesToPrint AndAlso SomaValorTotal <> "0"
                    ' Three lines are reserved for the last group's subtotal and the period total.
                    ContPagina = ContPagina + 3
                    Dim alinhaDireita As New StringFormat()
                    alinhaDireita.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    If SomaValorDia <> "0" Then
                        If yPos >= 0 And yPos <= +100 Then
                            e.Graphics.DrawString("Total do " & DiaCliente & " " & If(DiaCliente = "Cliente", DataComparação, FormatDateTime(DataComparação, DateFormat.ShortDate)) & ":".ToString, FontTitulo, Brushes.Black, LeftMargin + 460, yPos + 205, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 770, yPos + 205, alinhaDireita)
                        Else
                            e.Graphics.DrawString("Total do " & DiaCliente & " " & If(DiaCliente = "Cliente", DataComparação, FormatDateTime(DataComparação, DateFormat.ShortDate)) & ":".ToString, FontTitulo, Brushes.Black, LeftMargin + 460, yPos + 30, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 770, yPos + 30, alinhaDireita)

                        End If
                        ' A rule is drawn under the last subtotal, but only when the rows have
                        ' reached y 200.
                        If yPos >= 200 Then
                            e.Graphics.DrawLine(myPen, LeftMargin, yPos + 44, rMargin, yPos + 44)
                        End If
                    End If

                    SomaValorDia = "0"

                    ' The period total is placed from the advanced line counter, 40 units below
                    ' its grid line.
                    yPos = TopMargin + (ContPagina * FontTexto.GetHeight(e.Graphics))
                    e.Graphics.DrawString("Total do Periodo:".ToString, FontTitulo, Brushes.Black, LeftMargin + 580, yPos + 40, New StringFormat)
                    e.Graphics.DrawString(Format(SomaValorTotal, "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 770, yPos + 40, alinhaDireita)
                    ' Setting it to "0" ends the loop and keeps a later page from printing the
                    ' total again.
                    SomaValorTotal = "0"
                End While
            End If

        ElseIf cbTipoRelatorio.Text = "Lista" Then

            ' The Lista layout has one line per record with customer code and name, title number,
            ' dates and value. It does no grouping and never touches ContadorMax.
            e.Graphics.DrawString("Código".ToString, FontTitulo, Brushes.Black, LeftMargin + 0, 160, New StringFormat)
            e.Graphics.DrawString("Cliente".ToString, FontTitulo, Brushes.Black, LeftMargin + 50, 160, New StringFormat)
            e.Graphics.DrawString("Número Titulo".ToString, FontTitulo, Brushes.Black, LeftMargin + 370, 160, New StringFormat)
            e.Graphics.DrawString("Valor".ToString, FontTitulo, Brushes.Black, LeftMargin + 740, 160, New StringFormat)
            e.Graphics.DrawString("Emissão".ToString, FontTitulo, Brushes.Black, LeftMargin + 480, 160, New StringFormat)
            e.Graphics.DrawString("Pagamento".ToString, FontTitulo, Brushes.Black, LeftMargin + 560, 160, New StringFormat)
            e.Graphics.DrawString("Vencimento".ToString, FontTitulo, Brushes.Black, LeftMargin + 640, 160, New StringFormat)
            e.Graphics.DrawLine(myPen, LeftMargin, 175, rMargin, 175)

            PagesToPrint = CInt(e.MarginBounds.Height / FontTexto.GetHeight(e.Graphics) - 9)
            ' The same AndAlso rule applies here. Rows are drawn on the grid line itself rather
            ' than 15 units below it, and each row advances the counter by exactly one.
            While ContPagina < PagesToPrint AndAlso MyDR.Read()

                yPos = TopMargin + (ContPagina * FontTexto.GetHeight(e.Graphics))

                e.Graphics.DrawString(MyDR("IdCliente").ToString, FontTexto, Brushes.Black, LeftMargin + 0, yPos, New StringFormat)
                ClienteRPT = ""
                ClienteRPT = MyDR("IDCliente")
                VerificaCódigoCliente()
                ' The raw customer id is printed at the left. The name column shows up to 40
                ' characters of ClienteRPT as it stands after VerificaCódigoCliente.
                e.Graphics.DrawString(Mid(ClienteRPT, 1, 40).ToString, FontTexto, Brushes.Black, LeftMargin + 50, yPos, New StringFormat)
                e.Graphics.DrawString(Mid(MyDR("NumeroTitulo"), 1, 16).ToString, FontTexto, Brushes.Black, LeftMargin + 370, yPos, New StringFormat)
                If Not IsDBNull(MyDR("Emissao")) Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Emissao"), DateFormat.ShortDate).ToString, FontTexto, Brushes.Black, LeftMargin + 480, yPos, New StringFormat)
                End If
                If Not IsDBNull(MyDR("Pagamento")) Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Pagamento"), DateFormat.ShortDate).ToString, FontTexto, Brushes.Black, LeftMargin + 560, yPos, New StringFormat)
                End If
                If Not IsDBNull(MyDR("Vencimento")) Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Vencimento"), DateFormat.ShortDate).ToString, FontTexto, Brushes.Black, LeftMargin + 640, yPos, New StringFormat)
                End If

                If Not IsDBNull(MyDR("Valor")) Then
                    Dim alinhaDireita As New StringFormat()
                    alinhaDireita.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    e.Graphics.DrawString(Format(MyDR("Valor"), "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 770, yPos, alinhaDireita)
                    ' Only the period total accumulates; this layout keeps no group subtotal.
                    SomaValorTotal = SomaValorTotal + Format(MyDR("Valor"), "###,##0.00")
                End If

                ContPagina += 1
            End While

            ' The total loop needs spare lines, and the read loop only stops with spare lines when
            ' MyDR has no more rows. So the period total appears after the last row, or at the top
            ' of the next page if the last page was exactly full.
            If SomaValorTotal <> "0" Then
                PagesToPrint = CInt(e.MarginBounds.Height / FontTexto.GetHeight(e.Graphics) - 9)
                While ContPagina < PagesToPrint AndAlso SomaValorTotal <> "0"
                    ContPagina += 1
                    Dim alinhaDireita As New StringFormat()
                    alinhaDireita.FormatFlags = StringFormatFlags.DirectionRightToLeft

                    yPos = TopMargin + (ContPagina * FontTexto.GetHeight(e.Graphics))
                    e.Graphics.DrawString("Total do Periodo:".ToString, FontTitulo, Brushes.Black, LeftMargin + 580, yPos + 40, New StringFormat)

                    e.Graphics.DrawString(Format(SomaValorTotal, "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 770, yPos + 40, alinhaDireita)
                    SomaValorTotal = "0"
                End While
            End If

        ElseIf cbTipoRelatorio.Text = "Simples" Then

            ' The Simples layout uses the same one-line rows and headings as Lista, plus
            ' per-customer or per-day subtotals as in Completo.
            e.Graphics.DrawString("Código".ToString, FontTitulo, Brushes.Black, LeftMargin + 0, 160, New StringFormat)
            e.Graphics.DrawString("Cliente".ToString, FontTitulo, Brushes.Black, LeftMargin + 50, 160, New StringFormat)
            e.Graphics.DrawString("Número Titulo".ToString, FontTitulo, Brushes.Black, LeftMargin + 370, 160, New StringFormat)
            e.Graphics.DrawString("Valor".ToString, FontTitulo, Brushes.Black, LeftMargin + 740, 160, New StringFormat)
            e.Graphics.DrawString("Emissão".ToString, FontTitulo, Brushes.Black, LeftMargin + 480, 160, New StringFormat)
            e.Graphics.DrawString("Pagamento".ToString, FontTitulo, Brushes.Black, LeftMargin + 560, 160, New StringFormat)
            e.Graphics.DrawString("Vencimento".ToString, FontTitulo, Brushes.Black, LeftMargin + 640, 160, New StringFormat)
            e.Graphics.DrawLine(myPen, LeftMargin, 175, rMargin, 175)

            PagesToPrint = CInt(e.MarginBounds.Height / FontTexto.GetHeight(e.Graphics) - 9)
            While ContPagina < PagesToPrint AndAlso MyDR.Read()
                ContadorMax = ContadorMax - 1
                If OrdemRPT = "IdCliente" Then
                    DiaCliente = "Cliente"
                Else
                    DiaCliente = "Dia"
                End If

                If DataComparação = Nothing Then
                    ' A DBNull key is skipped when seeding, so the first group starts at the first
                    ' row that has a value.
                    If Not IsDBNull(MyDR(OrdemRPT)) Then
                        DataComparação = MyDR(OrdemRPT)
                    End If
                End If

                If DataComparação <> MyDR(OrdemRPT) Then
                    ' A group break reserves three lines: the subtotal is drawn 30 units below the
                    ' previous row, and the new row starts three grid lines further down.
                    ContPagina = ContPagina + 3
                    Dim alinhaDireita As New StringFormat()
                    alinhaDireita.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    If SomaValorDia <> "0" Then
                        If yPos >= 0 And yPos <= +100 Then
                            e.Graphics.DrawString("Total do " & DiaCliente & " " & If(DiaCliente = "Cliente", DataComparação, FormatDateTime(DataComparação, DateFormat.ShortDate)) & ":".ToString, FontTitulo, Brushes.Black, LeftMargin + 460, yPos + 205, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 770, yPos + 205, alinhaDireita)
                        Else
                            e.Graphics.DrawString("Total do " & DiaCliente & " " & If(DiaCliente = "Cliente", DataComparação, FormatDateTime(DataComparação, DateFormat.ShortDate)) & ":".ToString, FontTitulo, Brushes.Black, LeftMargin + 460, yPos + 30, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 770, yPos + 30, alinhaDireita)

                        End If
                    End If

                    SomaValorDia = "0"
                    DataComparação = MyDR(OrdemRPT)
                End If


                ' Unlike Completo, the row is drawn on the grid line itself and uses one line
                ' before the counter advances.
                yPos = TopMargin + (ContPagina * FontTexto.GetHeight(e.Graphics))

                e.Graphics.DrawString(MyDR("IdCliente").ToString, FontTexto, Brushes.Black, LeftMargin + 0, yPos, New StringFormat)
                ClienteRPT = ""
                ClienteRPT = MyDR("IDCliente")
                VerificaCódigoCliente()
                e.Graphics.DrawString(Mid(ClienteRPT, 1, 40).ToString, FontTexto, Brushes.Black, LeftMargin + 50, yPos, New StringFormat)
                e.Graphics.DrawString(Mid(MyDR("NumeroTitulo"), 1, 16).ToString, FontTexto, Brushes.Black, LeftMargin + 370, yPos, New StringFormat)
                If Not IsDBNull(MyDR("Emissao")) Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Emissao"), DateFormat.ShortDate).ToString, FontTexto, Brushes.Black, LeftMargin + 480, yPos, New StringFormat)
                End If
                If Not IsDBNull(MyDR("Pagamento")) Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Pagamento"), DateFormat.ShortDate).ToString, FontTexto, Brushes.Black, LeftMargin + 560, yPos, New StringFormat)
                End If
                If Not IsDBNull(MyDR("Vencimento")) Then
                    e.Graphics.DrawString(FormatDateTime(MyDR("Vencimento"), DateFormat.ShortDate).ToString, FontTexto, Brushes.Black, LeftMargin + 640, yPos, New StringFormat)
                End If

                If Not IsDBNull(MyDR("Valor")) Then
                    Dim alinhaDireita As New StringFormat()
                    alinhaDireita.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    e.Graphics.DrawString(Format(MyDR("Valor"), "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 770, yPos, alinhaDireita)
                    ' Each non-null Valor feeds both the period total and the group subtotal
                    ' printed at the next key change.
                    SomaValorTotal = SomaValorTotal + Format(MyDR("Valor"), "###,##0.00")
                    SomaValorDia = SomaValorDia + Format(MyDR("Valor"), "###,##0.00")
                End If

                ContPagina += 1
            End While
            ' This follows the same rule as the Completo closing block: it prints only after the
            ' countdown reaches zero, runs at most once, and moves to the next page when no lines
            ' remain.
            If ContadorMax = "0" Then
                PagesToPrint = CInt(e.MarginBounds.Height / FontTexto.GetHeight(e.Graphics) - 9)
                While ContPagina < PagesToPrint AndAlso SomaValorTotal <> "0"
                    ContPagina = ContPagina + 3
                    Dim alinhaDireita As New StringFormat()
                    alinhaDireita.FormatFlags = StringFormatFlags.DirectionRightToLeft
                    If SomaValorDia <> "0" Then
                        If yPos >= 0 And yPos <= +100 Then
                            ' The closing subtotal label uses DataComparação as it stands, without
                            ' the short-date formatting used at group breaks, and starts at
                            ' LeftMargin + 560.
                            e.Graphics.DrawString("Total do " & DiaCliente & " " & DataComparação & ":".ToString, FontTitulo, Brushes.Black, LeftMargin + 560, yPos + 205, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 770, yPos + 205, alinhaDireita)
                        Else
                            e.Graphics.DrawString("Total do " & DiaCliente & " " & DataComparação & ":".ToString, FontTitulo, Brushes.Black, LeftMargin + 560, yPos + 30, New StringFormat)
                            e.Graphics.DrawString(Format(SomaValorDia, "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 770, yPos + 30, alinhaDireita)

                        End If
                    End If

                    SomaValorDia = "0"

                    yPos = TopMargin + (ContPagina * FontTexto.GetHeight(e.Graphics))
                    e.Graphics.DrawString("Total do Periodo:".ToString, FontTitulo, Brushes.Black, LeftMargin + 580, yPos + 40, New StringFormat)

                    e.Graphics.DrawString(Format(SomaValorTotal, "###,##0.00").ToString, FontTexto, Brushes.Black, LeftMargin + 770, yPos + 40, alinhaDireita)
                    SomaValorTotal = "0"
                End While
            End If

        End If

        ' The footer has a rule, the current date and time at the left, and the page number near
        ' the right edge. All sit at bMargin + 38, so they print below the bottom margin.
        e.Graphics.DrawLine(myPen, LeftMargin, bMargin + 38, rMargin, bMargin + 38)
        e.Graphics.DrawString(Date.Now.ToString, FontFixo, Brushes.Black, LeftMargin, bMargin + 38, New StringFormat)
        ' The footer counts as one more line. A page whose loop stopped with the budget exactly
        ' used goes over it and requests another page. For example, with a budget of 51, stopping
        ' at 51 gives 52 > 51 and HasMorePages is True. Running out of rows at 30 gives 31, and
        ' the job ends.
        ContPagina = ContPagina + 1
        e.Graphics.DrawString("Página: " & paginaAtual, FontFixo, Brushes.Black, rMargin - 55, bMargin + 38, New StringFormat)
        ' paginaAtual lives outside the handler, so numbering continues from page to page and
        ' starts wherever it was last left.
        paginaAtual = paginaAtual + 1


        If ContPagina > PagesToPrint Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If

        ' The pen and fonts are created anew for every page and released here, after all drawing
        ' for the page is done.
        myPen.Dispose()
        FontTitulo.Dispose()
        FontCabecalho.Dispose()
        FontTituloRelatorio.Dispose()
        FontFixo.Dispose()
        FontTexto.Dispose()

    End Sub

End Class
