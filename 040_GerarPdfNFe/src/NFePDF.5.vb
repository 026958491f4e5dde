' Draws the bottom trailer of the DANFE page: a left box headed "DADOS ADICIONAIS" and a right box
' headed "RESERVADO AO FISCO". The left box holds one line per receivable instalment, followed by
' the complementary notes. trailerDanfe reads the instalments and notes from nfexml, appends the
' notes to Fatura.Obs, and draws everything on the shared page at fixed millimetre positions. It
' relies on class fields set elsewhere in the partial class (page, fonts, Fatura, nfexml), and it
' writes counters, ws_erro and LeituraAtual back to shared fields. The number of instalments
' decides how many note lines fit below them.
Imports Root.Reports
Imports GerarPdfNFe.Model

Partial Public Class NFePDF

    ''' <summary>
    ''' Fills the trailer area, which runs from y 254.5 to 290 mm. Any exception is shown in a
    ''' message box and the rest of the drawing is skipped, so the page can be left with a partial
    ''' trailer, but the method itself never throws.
    ''' </summary>
    Private Sub trailerDanfe()
        Try
            'Região do Trailer Danfe'
            FonteMédia.bBold = True
            page.AddLT_MM(10, 254.5, New RepString(FonteMédia, "DADOS ADICIONAIS"))
            FonteMédia.bBold = False

            ws_erro = 0

            LeituraAtual = "OBS"

            ListaDocRecebimentos.Clear()
            ' Replaces the shared list with the instalments read from the XML. If the result is
            ' Nothing, TotalRecebimentos keeps whatever value it held before.
            ListaDocRecebimentos = nfexml.getRecebimento

            Contador = 0
            TotalItens = 0

            If Not IsNothing(ListaDocRecebimentos) Then
                TotalRecebimentos = ListaDocRecebimentos.Count
            End If

            ' Vertical cursor in millimetres. Every drawn line below advances it by 3, so
            ' instalment and note lines stack from 262 down towards the box's bottom edge at 290.
            AumentaLinhaValores = 262

            ' Left box: top and bottom edges 96 mm wide at 258.7 and 290, plus a 31.2 mm left
            ' edge.
            page.AddLT_MM(9, 258.7, New RepLineMM(LinhaPreta, 96, 0))
            page.AddLT_MM(9, 290, New RepLineMM(LinhaPreta, 96, 0))
            page.AddLT_MM(9, 258.7, New RepLineMM(LinhaPreta, 0, 31.2))
            page.AddLT_MM(10, 259.7, New RepString(FonteMenor, "INFORMAÇÕES COMPLEMENTARES"))
            ContadorDadosAdicionais = 0
            Dim ComNovaAlteracao As String = ""

            ' tpAmb "2" is the NF-e homologation environment; only then is the notice added to the
            ' notes.
            If Fatura.ideNfe.tpAmb = "2" Then
                ComNovaAlteracao = "- SEM VALOR FISCAL"
            End If

            ' Appends to Fatura.Obs itself rather than to a local copy, so each call adds the
            ' complementary information again.
            Fatura.Obs = Fatura.Obs & " - " & nfexml.getInfComplementares & " - " 'Observação que esta dentro da Tag Informações Complementares"


            Do While TotalRecebimentos > Contador
                LinhaOBS = ""
                LinhaOBS = "Duplicata - Num.: " & Trim(ListaDocRecebimentos(Contador).NumeroTitulo & ", Venc.:" & Trim(ListaDocRecebimentos(Contador).Vencimento)) & ""
                LinhaOBS = LinhaOBS & ", Valor: " & Format(Convert.ToDouble(Trim(ListaDocRecebimentos(Contador).Valor)), "#,##0.00") & ""
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(LinhaOBS), 1, 70)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                Contador = Contador + 1
            Loop

            ' Zero or one instalment leaves ContadorDadosAdicionais at 0, so both use the
            ' eight-line layout. With one instalment the notes start at 265 and end at 286.
            If Contador > 1 Then
                ContadorDadosAdicionais = Contador
            End If

            ' The test notice goes at the very end of the notes, cut to what the slices below draw,
            ' so it lands in the last slice drawn.
            Dim Cabe As Integer = If(ContadorDadosAdicionais = 3, 330, If(ContadorDadosAdicionais > 3, 65 * (9 - ContadorDadosAdicionais), 536))
            ' Cabe equals the characters the chosen branch draws: 8×67=536 for 0 or 2, 6×55=330
            ' for 3, and 65×(9−n) for n from 4 to 8. For example, four instalments in homologation
            ' give 325 minus the 18-character notice, leaving 307 note characters, so the notice
            ' fills positions 308 to 325 of the fifth slice. Math.Max keeps Mid's length from
            ' going negative when the count is 9 or more.
            Fatura.Obs = Mid(LTrim(Fatura.Obs), 1, Math.Max(Cabe - Len(ComNovaAlteracao), 0)) & ComNovaAlteracao

            ' With the counter left at 0 (no instalment or one), eight slices of 67 characters are
            ' drawn, starting at 1, 68, 135, … 470. Slices past the end come out as empty strings.
            If ContadorDadosAdicionais = 0 Then

                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 1, 67)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 68, 67)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 135, 67)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 202, 67)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 269, 67)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 336, 67)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 403, 67)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 470, 67)))

            ElseIf ContadorDadosAdicionais = 2 Then

                ' Two instalments push the notes to start at 268, so the eighth slice lands at
                ' 289, just above the bottom edge at 290.
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 1, 67)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 68, 67)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 135, 67)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 202, 67)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 269, 67)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 336, 67)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 403, 67)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 470, 67)))

            ElseIf ContadorDadosAdicionais = 3 Then

                ' Three instalments switch to six 55-character slices at positions 1, 56, 111,
                ' 166, 221 and 276, ending at y 286.
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 1, 55)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 56, 55)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 111, 55)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 166, 55)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 221, 55)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 276, 55)))

            ElseIf ContadorDadosAdicionais = 4 Then

                ' From four instalments on, slices are 65 characters and each extra instalment
                ' drops one note line, so the last line stays at y 286. Four instalments give five
                ' lines starting at 274.
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 1, 65)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 66, 65)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 131, 65)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 196, 65)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 261, 65)))

            ElseIf ContadorDadosAdicionais = 5 Then

                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 1, 65)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 66, 65)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 131, 65)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 196, 65)))

            ElseIf ContadorDadosAdicionais = 6 Then

                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 1, 65)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 66, 65)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 131, 65)))

            ElseIf ContadorDadosAdicionais = 7 Then
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 1, 65)))
                AumentaLinhaValores = AumentaLinhaValores + 3
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 66, 65)))

            ElseIf ContadorDadosAdicionais = 8 Then
                ' Eight instalments leave room for one 65-character note line at 286. With nine or
                ' more no branch matches and no note line is drawn, though the instalment lines
                ' still are.
                page.AddLT_MM(10, AumentaLinhaValores, New RepString(FonteMédia, Mid(Trim(Fatura.Obs), 1, 65)))

            End If


            ' Right box: edges 95 mm wide from x 105 at 258.7 and 290, with 31 mm verticals at x
            ' 121 and 200.
            page.AddLT_MM(105, 258.7, New RepLineMM(LinhaPreta, 95, 0))
            page.AddLT_MM(105, 290, New RepLineMM(LinhaPreta, 95, 0))
            page.AddLT_MM(121, 258.7, New RepLineMM(LinhaPreta, 0, 31))
            page.AddLT_MM(200, 258.7, New RepLineMM(LinhaPreta, 0, 31))
            page.AddLT_MM(122, 259.7, New RepString(FonteMenor, "RESERVADO AO FISCO"))

        Catch ex As Exception
            ' Shows the error instead of rethrowing it, so the caller carries on building the PDF.
            MsgBox("(Trailer Danfe)Erro: " & ex.Message, MsgBoxStyle.Information, "Garmevio. !!!")
        End Try

    End Sub

End Class
