' Splits the invoice total on this form into payment bills (duplicatas), using the payment
' condition chosen in ComboCondPagto. The amount to split starts from TotalDaNota. The down
' payment in TxtSinal always comes out of it. ValorIcmsST comes out when the
' CobrarIcmsSTNaPrimeiraParcela setting is S, and so does the value of grid rows with cfop 5902 or
' 6902. Each filled term among prazo1 to prazo12 becomes one bill: a cent-rounded equal share, a
' due date counted in days from DataEmissão, and a number built from the note number plus a
' letter. Each bill goes to GravarDuplicatas. Afterwards the valor column of DataGridView2 is
' summed and checked against the expected total, using the form-level fields ValorRetorno and
' ws_totalDuplicatas.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BarcodeLib
Imports Reports
Imports GerarPDFNFe
Imports BllNFe
Imports System.Security.Cryptography.Xml
Imports System.Security.Cryptography.X509Certificates
Imports ValvoDor
Imports System.Web.Services.Protocols
Imports NotaFiscal.Model

Partial Public Class NotaFiscal
    Inherits Form

    ''' <summary>
    ''' Text box values are mixed into arithmetic and converted implicitly, so non-numeric text in
    ''' TotalDaNota, TxtSinal or ValorIcmsST fails at the conversion rather than being treated as
    ''' zero.
    ''' </summary>
    Public Sub CalcularDuplicatas()
        Dim ws_número_Da_NF As String
        ' Holds the due date of the bill being built, not an amount.
        Dim Wk_valor_duplicata As Date
        Dim ws_acumuladuplicata As Decimal
        ' cont_parcela first counts the filled terms and is then counted down so the last bill can
        ' be recognised; ws_letra is the character code of the letter suffix.
        Dim cont_parcela, ws_letra As Integer
        ' NPrimParc is the equal share of every bill except the last one, which is recomputed from
        ' what remains.
        Dim NPrimParc, total_da_nota, ws_núm_nota, ResultadoDividir As Double

        ' In edit mode nothing is recalculated, so the bills already present stay as they are.
        If ws_botão = "Editar" Then
            Exit Sub
        End If

        ' The wait cursor is put back to default only at the end of the main branch below.
        Cursor.Current = Cursors.WaitCursor

        'SE NÃO HÁ CONDIÇÃO DE PAGAMENTO INFORMADA
        If Trim(ComboCondPagto.Text) = "" Then
            ' An empty condition means no bills: the list is cleared and the condition view
            ' refreshed.
            LimpaDuplicatas()
            VisualizarCondiçãoPagto()
            Exit Sub
        End If

        ' The whole calculation depends on ListaPedidos being set; otherwise the method ends here
        ' after setting the wait cursor.
        If ListaPedidos IsNot Nothing Then

            'VERIFICAR SE O VALOR TOTAL DOS PRODUTOS É ZERO
            If Trim(TotalDaNota.Text) = "" OrElse TotalDaNota.Text = 0 Then Exit Sub

            'ACERTOS PARA PARCELAS
            If Trim(NúmeroDaNota.Text) = "" Then
                ' A blank note number becomes 0, which the eight-digit format later turns into
                ' 00000000.
                NúmeroDaNota.Text = 0
            End If

            ws_acumuladuplicata = 0
            LimpaDuplicatas()
            'LIMPAR GRID DE DUPLICATAS
            ValorRetorno = 0
            cont_parcela = 0
            'LETRAS NOS NÚMEROS DE DUPLICATA
            ws_letra = 64
            If Trim(TotalDaNota.Text) = "" Then
                TotalDaNota.Text = 0
            End If
            If Trim(TxtSinal.Text) = "" Then
                ' A blank down payment becomes 0 so the subtractions below can convert it.
                TxtSinal.Text = 0
            End If

            ' With the setting on, the ST value is held out of the split and added in full to the
            ' first bill only; e.g. total 1000, ST 100, no down payment leaves 900 to divide.
            If Fu_le_Meuini("NotaFiscal", "CobrarIcmsSTNaPrimeiraParcela", 3).Trim.ToUpper = "S" Then
                total_da_nota = TotalDaNota.Text - TxtSinal.Text - ValorIcmsST.Text
            Else
                total_da_nota = TotalDaNota.Text - TxtSinal.Text
            End If

            If DataGridView1.Rows.Count > 0 Then
                For Each I In DataGridView1.Rows

                    ' Each row whose cfop is 5902 or 6902 adds valor × qtde to ValorRetorno and
                    ' takes the same amount off the split; e.g. valor 10 and qtde 3 remove 30.
                    If DataGridView1.Rows(I.index).Cells("cfop").Value.ToString = "5902" Or DataGridView1.Rows(I.index).Cells("cfop").Value.ToString = "6902" Then
                        ValorRetorno = ValorRetorno + (DataGridView1.Rows(I.index).Cells("valor").Value * DataGridView1.Rows(I.index).Cells("qtde").Value)
                        total_da_nota = total_da_nota - (DataGridView1.Rows(I.index).Cells("valor").Value * DataGridView1.Rows(I.index).Cells("qtde").Value)

                    End If

                Next
            End If

            NPrimParc = 0

            ' The condition is looked up by its description text, so the combo text must match a
            ' stored description.
            CondPagto = OCondPagto.ConsultarCondiçãoPorDescrição(ComboCondPagto.Text)

            ' prazo1 is required: an empty or DBNull first term shows a message and aborts with
            ' the bills cleared, while the later terms stay optional.
            If CondPagto.prazo1 = "" Or IsDBNull(CondPagto.prazo1) Then
                MsgBox("Verificar Prazo Inválido na Condição de Pagamento: " & CondPagto.descrição, MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1)
                LimpaDuplicatas()
                VisualizarCondiçãoPagto()
                Exit Sub
            Else
                ' ws_condição keeps the condition's Código for use outside this method.
                ws_condição = CondPagto.Código
            End If

            '<<<<<<<<CONTADOR DE PARCELAS>>>>>>>>>
            If Trim(CondPagto.prazo1) <> "" AndAlso Not IsDBNull(CondPagto.prazo1) Then
                ' Every non-blank term counts, gaps included; prazo1 and prazo3 filled give two
                ' bills, lettered A and B, because letters follow only the blocks that run.
                cont_parcela = cont_parcela + 1
            End If

            If Trim(CondPagto.prazo2) <> "" AndAlso Not IsDBNull(CondPagto.prazo2) Then
                cont_parcela = cont_parcela + 1
            End If

            If Trim(CondPagto.prazo3) <> "" AndAlso Not IsDBNull(CondPagto.prazo3) Then
                cont_parcela = cont_parcela + 1
            End If

            If Trim(CondPagto.prazo4) <> "" AndAlso Not IsDBNull(CondPagto.prazo4) Then
                cont_parcela = cont_parcela + 1
            End If

            If Trim(CondPagto.prazo5) <> "" AndAlso Not IsDBNull(CondPagto.prazo5) Then
                cont_parcela = cont_parcela + 1
            End If

            If Trim(CondPagto.prazo6) <> "" AndAlso Not IsDBNull(CondPagto.prazo6) Then
                cont_parcela = cont_parcela + 1
            End If

            If Trim(CondPagto.prazo7) <> "" AndAlso Not IsDBNull(CondPagto.prazo7) Then
                cont_parcela = cont_parcela + 1
            End If

            If Trim(CondPagto.prazo8) <> "" AndAlso Not IsDBNull(CondPagto.prazo8) Then
                cont_parcela = cont_parcela + 1
            End If

            If Trim(CondPagto.prazo9) <> "" AndAlso Not IsDBNull(CondPagto.prazo9) Then
                cont_parcela = cont_parcela + 1
            End If

            If Trim(CondPagto.prazo10) <> "" AndAlso Not IsDBNull(CondPagto.prazo10) Then
                cont_parcela = cont_parcela + 1
            End If

            If Trim(CondPagto.Prazo11) <> "" AndAlso Not IsDBNull(CondPagto.Prazo11) Then
                cont_parcela = cont_parcela + 1
            End If

            If Trim(CondPagto.Prazo12) <> "" AndAlso Not IsDBNull(CondPagto.Prazo12) Then
                cont_parcela = cont_parcela + 1
            End If

            ws_letra = 64
            ' FormatCurrency rounds the share to cents and the text converts back to Double; e.g.
            ' 100 over 3 bills gives 33.33.
            NPrimParc = FormatCurrency(total_da_nota / cont_parcela) 'SOMENTE PARA TER DOIS DECIMAIS DE ACORDO COM A REGRA DA RECEITA

            ' Keeps the cent difference between TotalDaNota and the rounded shares; e.g. 100 - 3 ×
            ' 33.33 = 0.01.
            ResultadoDividir = Format(TotalDaNota.Text - (NPrimParc * cont_parcela), "0.00")

            ' When the note number contains "A", ws_núm_nota is never assigned and stays 0, so
            ' every formatted number starts as 00000000 and is later replaced by the first eight
            ' typed characters.
            If NúmeroDaNota.Text.Contains("A") Then
                ws_número_Da_NF = NúmeroDaNota.Text & Chr(ws_letra)
            Else
                ws_núm_nota = NúmeroDaNota.Text
                ' A plain number is zero-padded to eight digits, e.g. 123 gives 00000123 followed
                ' by Chr(64); each branch below rebuilds this value before any bill is written.
                ws_número_Da_NF = ws_núm_nota.ToString("00000000") & Chr(ws_letra)
            End If

            '<<<<<< PLANEJAR PARA CASO HOUVER VARIAS PARCELAS <<<<<<<<<<<<<

            If cont_parcela > 1 Then

                'NÚMEROS DE DUPLICATAS
                If Not NúmeroDaNota.Text.Contains("A") Then
                    ' ws_núm_nota holds the note number as a Double so the eight-digit format can
                    ' pad it.
                    ws_núm_nota = NúmeroDaNota.Text
                End If

                '<<<<PRIMEIRA PARCELA>>>>
                If Trim(CondPagto.prazo1) <> "" Then

                    ' Counting down the remaining bills; reaching zero marks the last filled term.
                    cont_parcela = cont_parcela - 1

                    ' The last bill takes whatever the earlier shares left, absorbing the
                    ' rounding: 100 over 3 gives 33.33, 33.33 and 33.34.
                    If cont_parcela = 0 Then
                        NPrimParc = total_da_nota - ws_acumuladuplicata
                    End If

                    ' The running sum never includes the ST added to the first bill, so the last
                    ' bill's remainder is taken from total_da_nota alone.
                    ws_acumuladuplicata = ws_acumuladuplicata + NPrimParc
                    ws_letra = ws_letra + 1
                    'CRIAR NOVO NÚMERO DE DV
                    ws_número_Da_NF = ws_núm_nota.ToString("00000000") & Chr(ws_letra)

                    ' Due date is DataEmissão plus Val(prazo1) days, cut to a short date, so any
                    ' time part is dropped; Val("30") gives 30, and text without leading digits
                    ' gives 0, which falls on the issue date.
                    Wk_valor_duplicata = FormatDateTime(DateAdd("d", Val(CondPagto.prazo1), DataEmissão.Value), DateFormat.ShortDate)

                    ' ST goes only into this first bill; in the example of 1000 with 100 ST over
                    ' two terms, A is 550 and B is 450.
                    If Fu_le_Meuini("NotaFiscal", "CobrarIcmsSTNaPrimeiraParcela", 3).Trim.ToUpper = "S" Then

                        If NúmeroDaNota.Text.Contains("A") Then
                            ' E.g. typed "0001234A" turns "00000000A" into "0001234AA".
                            ws_número_Da_NF = ws_número_Da_NF.Replace("00000000", Mid(NúmeroDaNota.Text, 1, 8))
                            GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc + ValorIcmsST.Text)
                        Else
                            GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc + ValorIcmsST.Text)
                        End If
                    Else
                        If NúmeroDaNota.Text.Contains("A") Then
                            ws_número_Da_NF = ws_número_Da_NF.Replace("00000000", Mid(NúmeroDaNota.Text, 1, 8))
                            GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                        Else
                            GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                        End If
                    End If

                End If

                '<<<<SEGUNDA PARCELA>>>>
                If Trim(CondPagto.prazo2) <> "" Then

                    ' Later bills follow the first bill's pattern but never carry the ST amount.
                    cont_parcela = cont_parcela - 1

                    If cont_parcela = 0 Then
                        NPrimParc = total_da_nota - ws_acumuladuplicata
                    End If

                    ws_acumuladuplicata = ws_acumuladuplicata + NPrimParc
                    ws_letra = ws_letra + 1
                    'CRIAR NOVO NÚMERO DE DV
                    ws_número_Da_NF = ws_núm_nota.ToString("00000000") & Chr(ws_letra)
                    ' Each term has its own day offset from the issue date, not from the previous
                    ' bill.
                    Wk_valor_duplicata = FormatDateTime(DateAdd("d", Val(CondPagto.prazo2), DataEmissão.Value), DateFormat.ShortDate)
                    If NúmeroDaNota.Text.Contains("A") Then
                        ws_número_Da_NF = ws_número_Da_NF.Replace("00000000", Mid(NúmeroDaNota.Text, 1, 8))
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    Else
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    End If

                End If

                '<<<<TERCEIRA PARCELA>>>>
                If Trim(CondPagto.prazo3) <> "" Then

                    cont_parcela = cont_parcela - 1

                    If cont_parcela = 0 Then
                        NPrimParc = total_da_nota - ws_acumuladuplicata
                    End If

                    ws_acumuladuplicata = ws_acumuladuplicata + NPrimParc
                    ws_letra = ws_letra + 1
                    'CRIAR NOVO NÚMERO DE DV
                    ws_número_Da_NF = ws_núm_nota.ToString("00000000") & Chr(ws_letra)
                    Wk_valor_duplicata = FormatDateTime(DateAdd("d", Val(CondPagto.prazo3), DataEmissão.Value), DateFormat.ShortDate)
                    If NúmeroDaNota.Text.Contains("A") Then
                        ws_número_Da_NF = ws_número_Da_NF.Replace("00000000", Mid(NúmeroDaNota.Text, 1, 8))
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    Else
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    End If

                End If

                '<<<<QUARTA PARCELA>>>>
                If Trim(CondPagto.prazo4) <> "" Then

                    cont_parcela = cont_parcela - 1

                    If cont_parcela = 0 Then
                        NPrimParc = total_da_nota - ws_acumuladuplicata
                    End If

                    ws_acumuladuplicata = ws_acumuladuplicata + NPrimParc
                    ws_letra = ws_letra + 1
                    'CRIAR NOVO NÚMERO DE DV
                    ws_número_Da_NF = ws_núm_nota.ToString("00000000") & Chr(ws_letra)
                    Wk_valor_duplicata = FormatDateTime(DateAdd("d", Val(CondPagto.prazo4), DataEmissão.Value), DateFormat.ShortDate)
                    If NúmeroDaNota.Text.Contains("A") Then
                        ws_número_Da_NF = ws_número_Da_NF.Replace("00000000", Mid(NúmeroDaNota.Text, 1, 8))
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    Else
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    End If

                End If

                '<<<<QUINTA PARCELA>>>>
                If Trim(CondPagto.prazo5) <> "" Then

                    cont_parcela = cont_parcela - 1

                    If cont_parcela = 0 Then
                        NPrimParc = total_da_nota - ws_acumuladuplicata
                    End If

                    ws_acumuladuplicata = ws_acumuladuplicata + NPrimParc
                    ws_letra = ws_letra + 1
                    'CRIAR NOVO NÚMERO DE DV
                    ws_número_Da_NF = ws_núm_nota.ToString("00000000") & Chr(ws_letra)
                    Wk_valor_duplicata = FormatDateTime(DateAdd("d", Val(CondPagto.prazo5), DataEmissão.Value), DateFormat.ShortDate)
                    If NúmeroDaNota.Text.Contains("A") Then
                        ws_número_Da_NF = ws_número_Da_NF.Replace("00000000", Mid(NúmeroDaNota.Text, 1, 8))
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    Else
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    End If

                End If

                '<<<<SEXTA PARCELA>>>>
                If Trim(CondPagto.prazo6) <> "" Then

                    cont_parcela = cont_parcela - 1

                    If cont_parcela = 0 Then
                        NPrimParc = total_da_nota - ws_acumuladuplicata
                    End If

                    ' Incrementing the letter and accumulating are independent, so their order
                    ' here does not change the result.
                    ws_letra = ws_letra + 1
                    ws_acumuladuplicata = ws_acumuladuplicata + NPrimParc
                    'CRIAR NOVO NÚMERO DE DV
                    ws_número_Da_NF = ws_núm_nota.ToString("00000000") & Chr(ws_letra)
                    Wk_valor_duplicata = FormatDateTime(DateAdd("d", Val(CondPagto.prazo6), DataEmissão.Value), DateFormat.ShortDate)
                    If NúmeroDaNota.Text.Contains("A") Then
                        ws_número_Da_NF = ws_número_Da_NF.Replace("00000000", Mid(NúmeroDaNota.Text, 1, 8))
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    Else
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    End If

                End If

                '<<<<SÉTIMA PARCELA>>>>
                If Trim(CondPagto.prazo7) <> "" Then

                    cont_parcela = cont_parcela - 1

                    If cont_parcela = 0 Then
                        NPrimParc = total_da_nota - ws_acumuladuplicata
                    End If

                    ws_letra = ws_letra + 1
                    ws_acumuladuplicata = ws_acumuladuplicata + NPrimParc

                    'CRIAR NOVO NÚMERO DE DV
                    ws_número_Da_NF = ws_núm_nota.ToString("00000000") & Chr(ws_letra)
                    Wk_valor_duplicata = FormatDateTime(DateAdd("d", Val(CondPagto.prazo7), DataEmissão.Value), DateFormat.ShortDate)
                    If NúmeroDaNota.Text.Contains("A") Then
                        ws_número_Da_NF = ws_número_Da_NF.Replace("00000000", Mid(NúmeroDaNota.Text, 1, 8))
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    Else
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    End If

                End If

                '<<<<OITAVA PARCELA>>>>

                If Trim(CondPagto.prazo8) <> "" Then

                    cont_parcela = cont_parcela - 1

                    If cont_parcela = 0 Then
                        NPrimParc = total_da_nota - ws_acumuladuplicata
                    End If

                    ws_letra = ws_letra + 1
                    ws_acumuladuplicata = ws_acumuladuplicata + NPrimParc

                    'CRIAR NOVO NÚMERO DE DV
                    ws_número_Da_NF = ws_núm_nota.ToString("00000000") & Chr(ws_letra)
                    Wk_valor_duplicata = FormatDateTime(DateAdd("d", Val(CondPagto.prazo8), DataEmissão.Value), DateFormat.ShortDate)
                    If NúmeroDaNota.Text.Contains("A") Then
                        ws_número_Da_NF = ws_número_Da_NF.Replace("00000000", Mid(NúmeroDaNota.Text, 1, 8))
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    Else
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    End If

                End If

                '<<<<NONA PARCELA>>>>
                If Trim(CondPagto.prazo9) <> "" Then

                    cont_parcela = cont_parcela - 1

                    If cont_parcela = 0 Then
                        NPrimParc = total_da_nota - ws_acumuladuplicata
                    End If

                    ws_letra = ws_letra + 1
                    ws_acumuladuplicata = ws_acumuladuplicata + NPrimParc

                    'CRIAR NOVO NÚMERO DE DV
                    ws_número_Da_NF = ws_núm_nota.ToString("00000000") & Chr(ws_letra)
                    Wk_valor_duplicata = FormatDateTime(DateAdd("d", Val(CondPagto.prazo9), DataEmissão.Value), DateFormat.ShortDate)
                    If NúmeroDaNota.Text.Contains("A") Then
                        ws_número_Da_NF = ws_número_Da_NF.Replace("00000000", Mid(NúmeroDaNota.Text, 1, 8))
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    Else
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    End If

                End If

                '<<<<DECIMA PARCELA>>>>
                If Trim(CondPagto.prazo10) <> "" Then

                    cont_parcela = cont_parcela - 1

                    If cont_parcela = 0 Then
                        NPrimParc = total_da_nota - ws_acumuladuplicata
                    End If

                    ws_letra = ws_letra + 1
                    ws_acumuladuplicata = ws_acumuladuplicata + NPrimParc

                    'CRIAR NOVO NÚMERO DE DV
                    ws_número_Da_NF = ws_núm_nota.ToString("00000000") & Chr(ws_letra)
                    Wk_valor_duplicata = FormatDateTime(DateAdd("d", Val(CondPagto.prazo10), DataEmissão.Value), DateFormat.ShortDate)
                    If NúmeroDaNota.Text.Contains("A") Then
                        ws_número_Da_NF = ws_número_Da_NF.Replace("00000000", Mid(NúmeroDaNota.Text, 1, 8))
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    Else
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    End If

                End If

                '<<<<DECIMA PRIMEIRA PARCELA>>>>

                If Trim(CondPagto.Prazo11) <> "" Then

                    cont_parcela = cont_parcela - 1

                    If cont_parcela = 0 Then
                        NPrimParc = total_da_nota - ws_acumuladuplicata
                    End If

                    ws_letra = ws_letra + 1
                    ws_acumuladuplicata = ws_acumuladuplicata + NPrimParc
                    'CRIAR NOVO NÚMERO DE DV
                    ws_número_Da_NF = ws_núm_nota.ToString("00000000") & Chr(ws_letra)
                    Wk_valor_duplicata = FormatDateTime(DateAdd("d", Val(CondPagto.Prazo11), DataEmissão.Value), DateFormat.ShortDate)
                    If NúmeroDaNota.Text.Contains("A") Then
                        ws_número_Da_NF = ws_número_Da_NF.Replace("00000000", Mid(NúmeroDaNota.Text, 1, 8))
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    Else
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    End If

                End If

                '<<<<DECIMA SGUNDA PARCELA>>>>

                If Trim(CondPagto.Prazo12) <> "" Then

                    cont_parcela = cont_parcela - 1

                    If cont_parcela = 0 Then
                        ' With all twelve terms filled, this last block runs with the letter L and
                        ' takes the remainder.
                        NPrimParc = total_da_nota - ws_acumuladuplicata
                    End If

                    ws_letra = ws_letra + 1
                    ws_acumuladuplicata = ws_acumuladuplicata + NPrimParc
                    'CRIAR NOVO NÚMERO DE DV
                    ws_número_Da_NF = ws_núm_nota.ToString("00000000") & Chr(ws_letra)
                    ' Same date rule as the other terms, using Prazo12.
                    Wk_valor_duplicata = FormatDateTime(DateAdd("d", Val(CondPagto.Prazo12), DataEmissão.Value), DateFormat.ShortDate)
                    If NúmeroDaNota.Text.Contains("A") Then
                        ws_número_Da_NF = ws_número_Da_NF.Replace("00000000", Mid(NúmeroDaNota.Text, 1, 8))
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    Else
                        GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                    End If

                End If

            Else

                '<<<<PRIMEIRA PARCELA>>>>
                ws_letra = ws_letra + 1

                'NÚMEROS DE DUPLICATAS
                If Not NúmeroDaNota.Text.Contains("A") Then
                    ' A single bill's number gets no letter suffix: 123 becomes 00000123.
                    ws_núm_nota = NúmeroDaNota.Text
                End If
                ws_número_Da_NF = ws_núm_nota.ToString("00000000")

                'VERIFICAR SE A CONDIÇÃO DE PAGAMENTO EXISTE
                If Not IsDBNull(CondPagto.prazo1) Or (Trim(CondPagto.prazo1)) <> "" Then

                    ' prazo1 was already checked non-blank, so this block always runs here; the
                    ' date rule is the same as for multiple bills.
                    Wk_valor_duplicata = FormatDateTime(DateAdd("d", Val(CondPagto.prazo1), DataEmissão.Value), DateFormat.ShortDate)
                    ' The cash condition is matched on trimmed, upper-cased text. Its bill keeps
                    ' the note number exactly as typed and adds ValorIcmsST back only when the
                    ' setting reads "S", since otherwise the ST is already in the amount.
                    If Trim(UCase(ComboCondPagto.Text)) = "A VISTA" Then
                        GravarDuplicatas(NúmeroDaNota.Text, Wk_valor_duplicata, total_da_nota + If(Fu_le_Meuini("NotaFiscal", "CobrarIcmsSTNaPrimeiraParcela", 3).Trim.ToUpper = "S", CDbl(ValorIcmsST.Text), 0))
                    Else
                        ' With one term, NPrimParc is total_da_nota rounded to cents, so this bill
                        ' carries the whole split amount.
                        If Fu_le_Meuini("NotaFiscal", "CobrarIcmsSTNaPrimeiraParcela", 3).Trim.ToUpper = "S" Then
                            If NúmeroDaNota.Text.Contains("A") Then
                                ' The whole eight-digit zero block is replaced, e.g. typed
                                ' "0001234A" gives bill number "0001234A".
                                ws_número_Da_NF = ws_número_Da_NF.Replace("00000000", Mid(NúmeroDaNota.Text, 1, 8))
                                GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc + ValorIcmsST.Text)
                            Else
                                GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc + ValorIcmsST.Text)
                            End If
                        Else
                            If NúmeroDaNota.Text.Contains("A") Then
                                ws_número_Da_NF = ws_número_Da_NF.Replace("00000000", Mid(NúmeroDaNota.Text, 1, 8))
                                GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                            Else
                                GravarDuplicatas(ws_número_Da_NF, Wk_valor_duplicata, NPrimParc)
                            End If
                        End If
                    End If
                End If

            End If

            'SOMAR DUPLICATAS
            If DataGridView2.Rows.Count > 0 Then
                ' The bills computed above add up to total_da_nota plus any ST added to the first
                ' bill, which equals TotalDaNota minus TxtSinal minus ValorRetorno, the figure
                ' tested below.
                ws_totalDuplicatas = 0    'VARIÁVEL DE SOMA DAS DUPLICATAS
                For Each I In DataGridView2.Rows
                    ' Each grid value is rounded to two decimals before summing, so the check
                    ' compares cent amounts.
                    ws_totalDuplicatas += FormatNumber(DataGridView2.Rows(I.index).Cells("valor").Value, 2)
                Next
                ' The bills are checked against the invoice total minus the down payment and
                ' returned goods. The warning is shown only when ws_cfop2 is Nothing.
                If ws_totalDuplicatas <> TotalDaNota.Text - TxtSinal.Text - ValorRetorno Then

                    If ws_cfop2 = Nothing Then
                        MsgBox("Atenção!! Verificar Total da Nota e Somatória das Duplicatas!", MsgBoxStyle.Critical)
                    End If

                End If

            End If

            ' Refreshes the condition view after the bills and restores the cursor set to waiting
            ' on entry.
            VisualizarCondiçãoPagto()
            Cursor.Current = Cursors.Default

        End If

    End Sub

End Class
