' Computes the destination-state ICMS substitution or difference amounts for one product line of
' the invoice form, and stores them in the form's shared ws_, v and p fields instead of returning
' them. Control splits three ways. Final consumers are handed to CalcularDiferençaIcms, or have
' the difference fields zeroed. Products with neither an ANP description nor a CEST get a plain
' CFOP and zeroed difference fields. All others go through freight apportioning and a gross-up,
' where the substitution base is the net value divided by one minus the destination rate. Fuel
' items then overwrite those results with fixed per-state rates, while other items take FCP from
' the state table. Callers must set Endereço, Cliente, Produto, ws_sitTribNfe, ws_PercIcms,
' AliqInterna and ws_ValorProdutos before each call.
Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' valorProduto is this line's product value. The freight share and all results are kept in
    ''' form-level fields, so they are still there for whatever reads them after this call,
    ''' including on the early exits.
    ''' </summary>
    Public Sub calcular_Icms_ST_Difal_PorDentro(valorProduto As Decimal)

        ' Estado is looked up by the destination address's state code. Estado being Nothing is
        ' handled again further down, where it counts as an FCP rate of 0.
        Estado = OEstados.ConsultarEstadoPorsigla(Endereço.Estado)
        If Estado Is Nothing Then
            ' The message box blocks until it is closed. Execution then continues rather than
            ' stopping, so the branches below still run.
            MsgBox("Estado não localizado na tabela estados.", MsgBoxStyle.Critical)

            ' Gross-up without FCP. It uses ws_rateioFrete as left by an earlier call, because
            ' this call's apportioning further down has not run yet. Example: 100 value, 0
            ' freight, 12% origin, 18% internal rate gives origin 12.00, base 88.00, substitution
            ' base 88/0.82 = 107.32, then 19.32 - 12.00 = 7.32.
            ws_ICMSOrigem = FormatNumber(((valorProduto + ws_rateioFrete) * ws_PercIcms) / 100, 2)
            ws_BaseIcms = FormatNumber((valorProduto + ws_rateioFrete) - ws_ICMSOrigem, 2)
            ws_baseIcmsSubst = FormatNumber(ws_BaseIcms / ((100 - AliqInterna) / 100), 2)
            ws_valorIcmsSubst = FormatNumber(ws_baseIcmsSubst * AliqInterna / 100, 2)
            ws_valorIcmsSubst = FormatNumber(ws_valorIcmsSubst - ws_ICMSOrigem, 2)

        End If

        ' Individuals and lines flagged as final consumer never reach the substitution logic
        ' below; every path inside this block exits the sub.
        If Cliente.Pessoa = "F" Or CheckConsumidorFinal.Checked = True Then

            If ws_PercIcms > 0 Then
                ' With a positive origin rate, the difference calculation is delegated, passing
                ' the form's total products text alongside this line's value.
                CalcularDiferençaIcms(valorProduto, ValorProdutos.Text)
                Exit Sub
            Else
                ' With no origin rate there is no difference to share, so the destination and
                ' sender difference fields and the destination FCP are zeroed.
                ws_dificms = 0.0
                ws_dificms = 0.0
                vBCUFDest = 0.0
                vICMSUFDest = 0.0
                vICMSUFRemet = 0.0
                vFCPUFDest = 0.0
                Exit Sub
            End If

        Else
            '*** Venda de Combustível - Trtiutado Monofásica ***********************************
            If Produto.DescANP.Trim = "" AndAlso Produto.CEST.Trim = "" Then  'Não é igual a combustível
                ' The CFOP depends only on whether the destination state differs from the issuing
                ' company's state. Both branches keep the first character of the situation code
                ' and force the rest to "00".
                If Endereço.Estado.Trim <> Empresas.Estado.Trim Then
                    ws_cfop = "6102"
                    ws_sitTribNfe = Mid(ws_sitTribNfe, 1, 1) & "00"
                Else
                    ws_cfop = "5102"
                    ws_sitTribNfe = Mid(ws_sitTribNfe, 1, 1) & "00"
                End If
                ws_dificms = 0.0
                ws_dificms = 0.0
                vBCUFDest = 0.0
                vICMSUFDest = 0.0
                vICMSUFRemet = 0.0
                vFCPUFDest = 0.0
                Exit Sub
            End If

            ' AndAlso keeps empty freight text from being converted to a number. The comparison
            ' with 0 relies on implicit string-to-number conversion.
            If Frete.Text.Trim <> "" AndAlso Frete.Text > 0 Then
                ' The freight share is apportioned by value. The line's percentage of the products
                ' total is rounded to two decimals first. Example: 250 of 1000 gives 25.00, and
                ' freight 40 then gives 40 * 25 / 100 = 10.00.
                ws_rateioFrete = Format((valorProduto / ws_ValorProdutos) * 100, "##0.00")
                ws_rateioFrete = Format(Frete.Text * ws_rateioFrete / 100, "###,##0.00")
            Else
                ws_rateioFrete = 0
            End If

            ' When the situation code starts with 1, 2 or 3, the origin rate is overwritten with 4
            ' before any amount below is computed.
            If Mid(ws_sitTribNfe, 1, 1) = "1" Or Mid(ws_sitTribNfe, 1, 1) = "2" Or Mid(ws_sitTribNfe, 1, 1) = "3" Then
                ws_PercIcms = 4.0
            End If

            ' For fuel, the situation code is rebuilt from the product's own first character plus
            ' "10". For non-fuel, companies whose code ends in "00" leave here with nothing
            ' computed.
            If Produto.DescANP.Trim <> "" Then
                ws_sitTribNfe = Mid(Produto.SitTributária, 1, 1) & "10"
            ElseIf Mid(ws_sitTribNfe, 2, 2) = "00" And Cliente.Pessoa = "J" Then
                Exit Sub
            End If

            If Not (Mid(ws_sitTribNfe, 2, 2) = "00" And Cliente.Pessoa = "J") Then
                ws_ICMSOrigem = FormatNumber(((valorProduto + ws_rateioFrete) * ws_PercIcms) / 100, 2)
                ws_BaseIcms = FormatNumber((valorProduto + ws_rateioFrete) - ws_ICMSOrigem, 2)
                ws_baseIcmsSubst = FormatNumber(ws_BaseIcms / ((100 - (AliqInterna + If(Estado Is Nothing, 0, Estado.FCP))) / 100), 2)
                ws_valorIcmsSubst = FormatNumber(ws_baseIcmsSubst * AliqInterna / 100, 2)
                ' The reported substitution rate stays AliqInterna even on the fuel path, where
                ' the per-state cases use their own hard-coded rates.
                ws_PercIcmsSubst = AliqInterna
                ws_valorIcmsSubst = FormatNumber(ws_valorIcmsSubst - ws_ICMSOrigem, 2)

                ' Fuel lines discard the generic results. Own ICMS base and value are zeroed, and
                ' the substitution figures are recomputed per destination state with a fixed
                ' origin rate (7%, or 12% for RJ and RS).
                If Produto.DescANP.Trim <> "" Then
                    ws_cfop = "6656"
                    ws_BaseIcms = 0.00
                    ws_ValIcms = 0.00
                    Select Case Trim(Endereço.Estado)
                        ' Each case follows one pattern: origin amount at the fixed rate, net
                        ' base, gross-up by a divisor, destination rate on that base, then minus
                        ' the origin amount. Example for AC: 100 gives 7.00, 93.00, 93/0.75 =
                        ' 124.00, 124 * 25% = 31.00, minus 7.00 = 24.00.
                        Case "AC"

                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.75), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 25) / 100, 2)
                            ' Both operands are already rounded to two places, so this final
                            ' subtraction needs no FormatNumber.
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal

                        Case "AP"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.75), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 25) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal
                        Case "BA"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.82), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 18) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal


                        Case "CE"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.82), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 18) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal

                        Case "DF"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.72), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 28) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal

                        Case "ES"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.83), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 17) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal

                        Case "MA"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.82), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 18) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal


                        Case "PA"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.83), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 17) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal

                        Case "PB"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.82), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 18) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal

                        Case "PE"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.82), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 18) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal

                        Case "PI"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.82), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 18) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal

                            ' Only PI and RJ set FCP fields here. The other listed states leave
                            ' those fields at whatever values they held before. Ending "60" fills
                            ' the retained fields; endings "10", "30" and "70" fill the
                            ' substitution ones. Example: base 124.00 at 1% gives 1.24.
                            If Mid(ws_sitTribNfe, 2, 2) = "60" Then
                                vBCFCPSTRet = Format(ws_baseIcmsSubst, "0.00")
                                pFCPSTRet = 1.0
                                vFCPSTRet = Format(ws_baseIcmsSubst * 1 / 100, "0.00")
                                pFCPUFDest = 1.0
                            ElseIf Mid(ws_sitTribNfe, 2, 2) = "10" Or Mid(ws_sitTribNfe, 2, 2) = "30" Or Mid(ws_sitTribNfe, 2, 2) = "70" Then
                                vBCFCPST = Format(ws_baseIcmsSubst, "0.00")
                                pFCPST = 1.0
                                vFCPST = Format(ws_baseIcmsSubst * 1 / 100, "0.00")
                                pFCPUFDest = 1.0
                            End If

                        Case "RJ"
                            Dim icms_normal As Decimal = 0.00
                            ' RJ and RS start from a 12% origin amount. Unlike the 18% states,
                            ' whose divisor is 0.82, RJ divides by 0.8.
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 12) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.8), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 18) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal
                            ' Same split as PI, at 2%. Example: substitution base 110.00 gives an
                            ' FCP of 2.20.
                            If Mid(ws_sitTribNfe, 2, 2) = "60" Then
                                vBCFCPSTRet = Format(ws_baseIcmsSubst, "0.00")
                                pFCPSTRet = 2.0
                                vFCPSTRet = Format(ws_baseIcmsSubst * 2 / 100, "0.00")
                                pFCPUFDest = 2.0
                            ElseIf Mid(ws_sitTribNfe, 2, 2) = "10" Or Mid(ws_sitTribNfe, 2, 2) = "30" Or Mid(ws_sitTribNfe, 2, 2) = "70" Then
                                vBCFCPST = Format(ws_baseIcmsSubst, "0.00")
                                pFCPST = 2.0
                                vFCPST = Format(ws_baseIcmsSubst * 2 / 100, "0.00")
                                pFCPUFDest = 2.0
                            End If

                        Case "RN"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.82), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 18) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal

                        Case "RS"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 12) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.825), 2)
                            ' RS takes the destination rate from AliqInterna rather than a fixed
                            ' number, while its divisor of 0.825 stays fixed.
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * AliqInterna) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal


                        Case "RO"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.825), 2)
                            ' RO applies 17.5% against a divisor of 0.825, so the base grows by
                            ' the same 17.5% it is charged at.
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 17.5) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal
                        Case "RR"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.83), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 17) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal

                        Case "SE"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.82), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 18) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal


                        Case "TO"
                            Dim icms_normal As Decimal = 0.00
                            icms_normal = FormatNumber(((valorProduto + ws_rateioFrete) * 7) / 100, 2)

                            ws_BaseIcms = FormatNumber(((valorProduto + ws_rateioFrete) - icms_normal), 2)
                            ws_baseIcmsSubst = FormatNumber((ws_BaseIcms) / (0.82), 2)
                            ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * 18) / 100, 2)
                            ws_valorIcmsSubst = ws_valorIcmsSubst - icms_normal
                        ' For states not listed, only FCP fields are cleared. The substitution
                        ' base and value keep the generic figures from above, while own base and
                        ' ICMS stay zeroed from the start of the fuel branch.
                        Case Else

                            pFCPUFDest = 0.00
                            vFCPUFDest = 0.00
                            vBCFCPSTRet = 0.00
                            pFCPSTRet = 0.00
                            vFCPSTRet = 0.00

                    End Select
                    ' The fuel path ends here, so the state-table FCP logic below applies only to
                    ' non-fuel items.
                    Exit Sub
                Else
                    ' FCP comes from the state table and is applied only when positive. Its base
                    ' is the grossed-up substitution base. Example: 110.00 at 2% gives 2.20.
                    If Estado IsNot Nothing AndAlso Estado.FCP > 0 Then
                        ' Situation endings other than "60", "10", "30" and "70" leave all FCP
                        ' fields untouched.
                        If Mid(ws_sitTribNfe, 2, 2) = "60" Then
                            vBCFCPSTRet = Format(ws_baseIcmsSubst, "0.00")
                            pFCPSTRet = Estado.FCP
                            vFCPSTRet = Format(ws_baseIcmsSubst * Estado.FCP / 100, "0.00")
                            pFCPUFDest = Estado.FCP
                        ElseIf Mid(ws_sitTribNfe, 2, 2) = "10" Or Mid(ws_sitTribNfe, 2, 2) = "30" Or Mid(ws_sitTribNfe, 2, 2) = "70" Then
                            vBCFCPST = Format(ws_baseIcmsSubst, "0.00")
                            pFCPST = Estado.FCP
                            vFCPST = Format(ws_baseIcmsSubst * Estado.FCP / 100, "0.00")
                            pFCPUFDest = Estado.FCP
                        End If
                    End If

                End If
            End If
        End If

    End Sub

End Class
