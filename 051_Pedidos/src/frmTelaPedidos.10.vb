' Draws the closing part of an order receipt onto a print page: the totals block, the optional
' salesperson and note lines, and a footer of configurable lines. Before drawing anything it
' checks that the accumulated totals TCompra and TDesconto agree with the total shown in
' lblTotalPedido, and returns without drawing if they do not. Vertical placement relies on the
' shared PosicaoDaLinha field, which keeps growing from wherever earlier drawing left it. The
' handler also zeroes TCompra and TDesconto, so these must be filled again before the next receipt
' is drawn.
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Print-page handler for the summary section. It draws at fixed x positions (5 for left text,
    ''' about 145 for centered rules, 245 to 286 for right-aligned amounts) and reads and advances
    ''' PosicaoDaLinha for every row it draws.
    ''' </summary>
    Private Sub imprimecupom_PrintPageResumo(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        If cboxOperacaoTB1.Text = "Venda" Or cboxOperacaoTB1.Text = "Orçamento" Then
            ' For sales and quotes, the discounted total is rounded to two places and compared
            ' with the displayed order total. A mismatch stops printing only when the order counts
            ' more than one item; with zero or one item the summary is still drawn.
            If Not (CDbl(FormatNumber(System.Convert.ToDouble(TCompra - TDesconto), 2)) = CDbl(lblTotalPedido.Text)) Then
                If ContaItensDoPedido <= 1 Then
                Else
                    Exit Sub
                End If
            End If
        Else
            ' Gift operations skip the total check entirely. Every other operation is checked
            ' here, with a separate path for negative totals.
            If cboxOperacaoTB1.Text.ToUpper = "PRESENTE" Then
            Else
                ' With a negative displayed total the discount is first added back into TCompra.
                ' The comparison then amounts to checking the original TCompra against the negated
                ' label. Example: label -45.00, TCompra 45, TDesconto 5 gives TCompra 50 and (50 -
                ' 5) * -1 = -45, so printing continues. TCompra stays changed afterwards.
                If lblTotalPedido.Text < 0 Then
                    TCompra = TCompra + TDesconto
                    If (CDbl(FormatNumber(System.Convert.ToDouble(TCompra - TDesconto) * -1, 2)) = CDbl(lblTotalPedido.Text)) Then
                    Else
                        Exit Sub
                    End If
                Else
                    If (CDbl(FormatNumber(System.Convert.ToDouble(TCompra - TDesconto), 2)) = CDbl(lblTotalPedido.Text)) Then
                    Else
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' Margins, pen and fonts are created for each page call. All of them are disposed at the
        ' end of the method.
        Dim Margemesq As Single = e.MarginBounds.Left
        Dim margem As Single = e.MarginBounds.Top
        Dim Margemdir As Single = e.MarginBounds.Right
        Dim Margeminf As Single = e.MarginBounds.Bottom
        Dim MyStringFormatcenter As New Drawing.StringFormat(StringFormat.GenericDefault)
        MyStringFormatcenter.Alignment = StringAlignment.Center
        Dim MyStringFormatesq As New Drawing.StringFormat(StringFormat.GenericDefault)
        MyStringFormatesq.Alignment = StringAlignment.Near
        Dim MyStringFormatDir As New Drawing.StringFormat(StringFormat.GenericDefault)
        MyStringFormatDir.Alignment = StringAlignment.Far
        Dim MyPen As New Pen(Drawing.Color.Black, 1)
        Dim Lucidasmall As New Font("Arial", 7, FontStyle.Bold)
        Dim Lucidainfoenpresa As New Font("Arial", 10, FontStyle.Bold)
        Dim LucidafontEmpresa As New Font("Arial", 7, FontStyle.Bold)
        Dim LucidasmallPrecoBold As New Font("Arial", 6)
        Dim LucidasmallBold As New Font("Arial", 7)
        Dim LucidasmallBoldcomp As New Font("Lucida Sans Unicode", 8)
        Dim LucidaNumerodoproduto As New Font("Lucida Sans Unicode", 7)
        Dim LucidaPrecocomprado As New Font("Lucida Sans Unicode", 10)
        Dim Traco As String = "--------------------------------------------"
        ' A dashed rule opens the summary 15 units below the last line drawn before this handler.
        PosicaoDaLinha += 15
        e.Graphics.DrawString(Traco, LucidasmallBoldcomp, System.Drawing.Brushes.Black, 145, PosicaoDaLinha, MyStringFormatcenter)

        ' Amounts are left out for gift orders, or when Fu_le_Meuini returns "S" for ("pedido",
        ' "NaoimprimirValor").
        If cboxOperacaoTB1.Text.ToUpper = "PRESENTE" Or Fu_le_Meuini("pedido", "NaoimprimirValor", 3).Trim.ToUpper = "S" Then
        Else
            ' With no discount, only a single TOTAL row is printed, showing the item count and
            ' TCompra - TDesconto.
            If System.Convert.ToDouble(TDesconto) = "0,00" Then
                PosicaoDaLinha += 12
                e.Graphics.DrawString("TOTAL  " & lblTotalItens.Text & " Itens", LucidaPrecocomprado, System.Drawing.Brushes.Black, 5, PosicaoDaLinha)
                e.Graphics.DrawString(Format$(TCompra - TDesconto, "###,##0.00"), LucidaPrecocomprado, System.Drawing.Brushes.Black, 245, PosicaoDaLinha, MyStringFormatDir)
                TCompra = 0.0
                PosicaoDaLinha += 12
            Else
                PosicaoDaLinha += 12
                e.Graphics.DrawString("Sub Total", LucidaPrecocomprado, System.Drawing.Brushes.Black, 5, PosicaoDaLinha)
                ' Negative purchase total: the subtotal shown is TCompra - TDesconto and the final
                ' total is TCompra itself. Example: TCompra -40, TDesconto 5 prints -45.00, 5.00,
                ' -40.00.
                If TCompra < 0 Then
                    e.Graphics.DrawString((Format$(TCompra + (TDesconto * -1), "###,##0.00")), LucidaPrecocomprado, System.Drawing.Brushes.Black, 284, PosicaoDaLinha, MyStringFormatDir)
                    PosicaoDaLinha += 12
                    e.Graphics.DrawString("Desconto Total", LucidaPrecocomprado, System.Drawing.Brushes.Black, 5, PosicaoDaLinha)
                    e.Graphics.DrawString((Format$(TDesconto, "###,##0.00")), LucidaNumerodoproduto, System.Drawing.Brushes.Black, 284, PosicaoDaLinha, MyStringFormatDir)
                    PosicaoDaLinha += 12
                    e.Graphics.DrawString("TOTAL  " & lblTotalItens.Text & " Itens", LucidaPrecocomprado, System.Drawing.Brushes.Black, 5, PosicaoDaLinha)
                    e.Graphics.DrawString((Format$(TCompra, "###,##0.00")), LucidaPrecocomprado, System.Drawing.Brushes.Black, 286, PosicaoDaLinha, MyStringFormatDir)
                    TCompra = 0.0
                    PosicaoDaLinha += 12
                Else
                    ' Positive path: the discount is forced positive, then printed with a minus
                    ' sign and subtracted. Example: TCompra 100, TDesconto -10 prints 100.00,
                    ' -10.00, 90.00.
                    If TDesconto < 0 Then TDesconto = TDesconto * -1
                    e.Graphics.DrawString((Format$(TCompra, "###,##0.00")), LucidaPrecocomprado, System.Drawing.Brushes.Black, 284, PosicaoDaLinha, MyStringFormatDir)
                    PosicaoDaLinha += 12
                    e.Graphics.DrawString("Desconto Total", LucidaPrecocomprado, System.Drawing.Brushes.Black, 5, PosicaoDaLinha)
                    e.Graphics.DrawString((Format$(-TDesconto, "###,##0.00")), LucidaPrecocomprado, System.Drawing.Brushes.Black, 284, PosicaoDaLinha, MyStringFormatDir)
                    PosicaoDaLinha += 12
                    e.Graphics.DrawString("TOTAL  " & lblTotalItens.Text & " Itens", LucidaPrecocomprado, System.Drawing.Brushes.Black, 5, PosicaoDaLinha)
                    e.Graphics.DrawString(Format$(TCompra - TDesconto, "###,##0.00"), LucidaPrecocomprado, System.Drawing.Brushes.Black, 284, PosicaoDaLinha, MyStringFormatDir)
                    TCompra = 0.0
                    PosicaoDaLinha += 12
                End If
            End If
        End If

        ' The salesperson line depends on the ImprimeVendedorINI flag holding "S".
        If ImprimeVendedorINI = "S" Then
            PosicaoDaLinha += 12
            e.Graphics.DrawString("Vendedor(a) :  " & cboxVendedorTB1.Text, LucidasmallBoldcomp, System.Drawing.Brushes.Black, 5, PosicaoDaLinha)
        End If
        ' Both totals are cleared here whichever branch ran above, including the branches that
        ' skip amounts. The next receipt therefore accumulates from zero.
        TDesconto = 0.0
        TCompra = 0.0
        PosicaoDaLinha += 12
        e.Graphics.DrawString(Traco, LucidasmallBoldcomp, System.Drawing.Brushes.Black, 145, PosicaoDaLinha, MyStringFormatcenter)

        ' The note printed is always taken from the first entry of ListadePedidos.
        If Fu_le_Meuini("pedido", "ImprimirObsdoPedido", 3).Trim.ToUpper = "S" Then
            PosicaoDaLinha += 12
            e.Graphics.DrawString("Obs: " & ListadePedidos(0).obs.Trim, LucidasmallBoldcomp, System.Drawing.Brushes.Black, 5, PosicaoDaLinha)
        End If

        'imprimir o rodape do Meuini do Pedido 
        If cboxOperacaoTB1.Text.ToUpper = "PRESENTE" Then
            ' Gift orders use up to four RodPresente lines; other operations use up to five CabRod
            ' lines. Each key is read once to test for blank text and again to draw it. Blank
            ' lines are skipped without using vertical space.
            If Fu_le_Meuini("Pedido", "RodPresente1", 50).Trim <> "" Then
                PosicaoDaLinha += 15
                e.Graphics.DrawString(Fu_le_Meuini("Pedido", "RodPresente1", 50), LucidasmallBoldcomp, System.Drawing.Brushes.Black, 5, PosicaoDaLinha, MyStringFormatesq)
            End If
            If Fu_le_Meuini("Pedido", "RodPresente2", 50).Trim <> "" Then
                PosicaoDaLinha += 15
                e.Graphics.DrawString(Fu_le_Meuini("Pedido", "RodPresente2", 50), LucidasmallBoldcomp, System.Drawing.Brushes.Black, 5, PosicaoDaLinha, MyStringFormatesq)
            End If
            If Fu_le_Meuini("Pedido", "RodPresente3", 50).Trim <> "" Then
                PosicaoDaLinha += 15
                e.Graphics.DrawString(Fu_le_Meuini("Pedido", "RodPresente3", 50), LucidasmallBoldcomp, System.Drawing.Brushes.Black, 5, PosicaoDaLinha, MyStringFormatesq)
            End If
            If Fu_le_Meuini("Pedido", "RodPresente4", 50).Trim <> "" Then
                PosicaoDaLinha += 15
                e.Graphics.DrawString(Fu_le_Meuini("Pedido", "RodPresente4", 50), LucidasmallBoldcomp, System.Drawing.Brushes.Black, 5, PosicaoDaLinha, MyStringFormatesq)
            End If
        Else
            If Fu_le_Meuini("Pedido", "CabRod1", 50).Trim <> "" Then
                PosicaoDaLinha += 15
                e.Graphics.DrawString(Fu_le_Meuini("Pedido", "CabRod1", 50), LucidasmallBoldcomp, System.Drawing.Brushes.Black, 5, PosicaoDaLinha, MyStringFormatesq)
            End If
            If Fu_le_Meuini("Pedido", "CabRod2", 50).Trim <> "" Then
                PosicaoDaLinha += 15
                e.Graphics.DrawString(Fu_le_Meuini("Pedido", "CabRod2", 50), LucidasmallBoldcomp, System.Drawing.Brushes.Black, 5, PosicaoDaLinha, MyStringFormatesq)
            End If
            If Fu_le_Meuini("Pedido", "CabRod3", 50).Trim <> "" Then
                PosicaoDaLinha += 15
                e.Graphics.DrawString(Fu_le_Meuini("Pedido", "CabRod3", 50), LucidasmallBoldcomp, System.Drawing.Brushes.Black, 5, PosicaoDaLinha, MyStringFormatesq)
            End If
            If Fu_le_Meuini("Pedido", "CabRod4", 50).Trim <> "" Then
                PosicaoDaLinha += 15
                e.Graphics.DrawString(Fu_le_Meuini("Pedido", "CabRod4", 50), LucidasmallBoldcomp, System.Drawing.Brushes.Black, 5, PosicaoDaLinha, MyStringFormatesq)
            End If
            If Fu_le_Meuini("Pedido", "CabRod5", 50).Trim <> "" Then
                PosicaoDaLinha += 15
                e.Graphics.DrawString(Fu_le_Meuini("Pedido", "CabRod5", 50), LucidasmallBoldcomp, System.Drawing.Brushes.Black, 5, PosicaoDaLinha, MyStringFormatesq)
            End If
        End If
        ' A closing dashed rule is drawn 15 units below the last footer line.
        PosicaoDaLinha += 15
        e.Graphics.DrawString(Traco, LucidasmallBoldcomp, System.Drawing.Brushes.Black, 145, PosicaoDaLinha, MyStringFormatcenter)
        ' Disposing each GDI object here releases its handle promptly instead of waiting for
        ' finalization. This matters because the handler runs on every printed page.
        MyStringFormatcenter.Dispose()
        MyStringFormatesq.Dispose()
        MyStringFormatDir.Dispose()
        MyPen.Dispose()
        Lucidasmall.Dispose()
        Lucidainfoenpresa.Dispose()
        LucidafontEmpresa.Dispose()
        LucidasmallPrecoBold.Dispose()
        LucidasmallBold.Dispose()
        LucidasmallBoldcomp.Dispose()
        LucidaNumerodoproduto.Dispose()
        LucidaPrecocomprado.Dispose()
    End Sub

    Private Sub ImpressãoEpsonLX()

    End Sub

End Class
