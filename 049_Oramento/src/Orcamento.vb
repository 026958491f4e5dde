' Works out, for one product line of a quote, the freight share and the substitution or
' destination-state ICMS amounts for the state held in estado. Results go into form-level fields,
' and the ST value is added into ws_TotalvalorIcmsSubst. Both methods read freight and total from
' txtFrete and lbltotal, so those must hold numbers, and the total must differ from the freight.
' calcular_Icms_ST_Difal picks a formula by state sigla, while the PorDentro variant first
' branches on the customer type. Each step is rounded to two decimals through Format or
' FormatNumber.
Partial Public Class Orcamento
    Inherits System.Windows.Forms.Form


    Sub calcular_Icms_ST_Difal(ByVal valorProduto As Decimal)
        If Val(txtFrete.Text) > 0 Then
            ' The product's percentage of the goods total is found first, then applied to the
            ' freight: product 200, total 1050, freight 50 gives 200/1000 = 20.00%, then 50 ×
            ' 20/100 = 10.00.
            ws_rateioFrete = Format((valorProduto / (lbltotal.Text - txtFrete.Text) * 100), "##0.00")
            ws_rateioFrete = Format((txtFrete.Text * ws_rateioFrete / 100), "###,##0.00")
        Else
            ws_rateioFrete = 0
        End If
        Select Case Trim(estado.Sigla)
            Case "MG"
                ' MG, PR and RS use the same formula: with product 100, no freight, internal rate
                ' 18 and ws_PercIcms 12, origin is 6.00, base is 94/0.82 = 114.63, and ST is 20.63
                ' − 6 = 14.63.
                ws_ICMSOrigem = Format(((valorProduto + ws_rateioFrete) * (estado.AliqInterna - ws_PercIcms)) / 100, "0.00")
                ws_baseIcmsSubst = Format((valorProduto + ws_rateioFrete - ws_ICMSOrigem) / 0.82, "0.00")
                ws_valorIcmsSubst = Format((((ws_baseIcmsSubst * (estado.AliqInterna)) / 100) - ws_ICMSOrigem), "0.00")
            Case "CE"
                ' CE and any state not listed take the plain base, product plus freight, with no
                ' gross-up.
                ws_baseIcmsSubst = Format((valorProduto + ws_rateioFrete), "0.00")
                ws_valorIcmsSubst = Format((ws_baseIcmsSubst * ws_PercIcms / 100), "0.00")
            Case "GO"
                ' GO divides by 0.83 and uses ws_PercIcms rather than the internal rate, with no
                ' origin credit subtracted.
                ws_baseIcmsSubst = Format((valorProduto + ws_rateioFrete) / 0.83, "0.00")
                ws_valorIcmsSubst = Format((ws_baseIcmsSubst * ws_PercIcms / 100), "0.00")
            Case "BA"
                ' With ws_rpa at zero the user is warned, but the ST value is still computed with
                ' no origin credit and added to the total.
                If ws_rpa = 0 Then
                    MsgBox("Verificar Percentual de ICMS Simples Nacional (RPA), Cálculo de ICMS-ST Não Realizado.", MsgBoxStyle.Critical)
                    ws_ICMSOrigem = 0
                Else
                    ws_ICMSOrigem = Format((((valorProduto + ws_rateioFrete) * ws_rpa) / 100), "0.00")
                End If
                ws_baseIcmsSubst = Format((valorProduto + ws_rateioFrete - ws_ICMSOrigem) / 0.82, "0.00")
                If Mid(ws_sitTribNfe, 1, 1) > "0" Then
                    ws_valorIcmsSubst = Format((ws_baseIcmsSubst * ws_PercIcms / 100), "0.00")
                Else
                    ws_valorIcmsSubst = Format((ws_baseIcmsSubst * ws_PercIcms / 100), "0.00")
                End If
            Case "PR"
                ws_ICMSOrigem = Format(((valorProduto + ws_rateioFrete) * (estado.AliqInterna - ws_PercIcms)) / 100, "0.00")
                ws_baseIcmsSubst = Format((valorProduto + ws_rateioFrete - ws_ICMSOrigem) / 0.82, "0.00")
                ws_valorIcmsSubst = Format((((ws_baseIcmsSubst * (estado.AliqInterna)) / 100) - ws_ICMSOrigem), "0.00")
            Case "RS"
                ws_ICMSOrigem = Format(((valorProduto + ws_rateioFrete) * (estado.AliqInterna - ws_PercIcms)) / 100, "0.00")
                ws_baseIcmsSubst = Format((valorProduto + ws_rateioFrete - ws_ICMSOrigem) / 0.82, "0.00")
                ws_valorIcmsSubst = Format((((ws_baseIcmsSubst * (estado.AliqInterna)) / 100) - ws_ICMSOrigem), "0.00")
            Case Else
                ws_baseIcmsSubst = Format((valorProduto + ws_rateioFrete), "0.00")
                ws_valorIcmsSubst = Format((ws_baseIcmsSubst * ws_PercIcms / 100), "0.00")
                ' Only states reaching this branch set the FCP fields, at 1% for AL and PI and 2%
                ' for RJ; the named states above leave whatever an earlier call stored.
                Select Case Trim(estado.Sigla)
                    Case "AL"
                        pFCPUFDest = 1
                        vFCPUFDest = Format(((ws_baseIcmsSubst * 1) / 100), "0.00")
                    Case "PI"
                        pFCPUFDest = 1
                        vFCPUFDest = Format(((ws_baseIcmsSubst * 1) / 100), "0.00")
                    Case "RJ"
                        pFCPUFDest = 2
                        vFCPUFDest = Format(((ws_baseIcmsSubst * 2) / 100), "0.00")
                    Case Else
                        pFCPUFDest = 0
                        vFCPUFDest = 0
                End Select

        End Select

        ' Accumulates across calls, so the running total covers every product processed since it
        ' was last reset.
        ws_TotalvalorIcmsSubst += ws_valorIcmsSubst

    End Sub
    Sub calcular_Icms_ST_Difal_PorDentro_Orçamento(ByVal valorProduto As Decimal)
        ' Individuals and final consumers are passed to CalcularDiferençaIcms and never add to
        ' ws_TotalvalorIcmsSubst.
        If Clientes.Pessoa = "F" Or Clientes.ConsumidorFinal = True Then
            If ws_PercIcms > 0 Then
                CalcularDiferençaIcms(valorProduto, lbltotal.Text)
            Else
                ws_dificms = 0
                ws_dificms = 0
                vBCUFDest = 0
                vICMSUFDest = 0
                vICMSUFRemet = 0
                vFCPUFDest = 0
            End If
        Else
            If Val(txtFrete.Text) > 0 Then
                ' As in calcular_Icms_ST_Difal, the share is taken against the total minus
                ' freight.
                ws_rateioFrete = Format((valorProduto / (lbltotal.Text - txtFrete.Text) * 100), "##0.00")
                ws_rateioFrete = Format((txtFrete.Text * ws_rateioFrete / 100), "###,##0.00")
            Else
                ws_rateioFrete = 0
            End If

            ' The override persists in the shared field, so later calls also see ws_PercIcms as 4.
            If Mid(ws_sitTribNfe, 1, 1) = "1" Or Mid(ws_sitTribNfe, 1, 1) = "2" Or Mid(ws_sitTribNfe, 1, 1) = "3" Then
                ws_PercIcms = 4
            End If
            ' And binds tighter than Or: this skips every "200" and "000" only for "J". When
            ' skipped, ws_valorIcmsSubst is zeroed, so nothing is added below.
            If Mid(ws_sitTribNfe, 1, 3) = "200" Or Mid(ws_sitTribNfe, 1, 3) = "000" And Clientes.Pessoa = "J" Then
                ws_valorIcmsSubst = 0
            Else
                ' With product 100, no freight, ws_PercIcms 12 and internal rate 18, origin is
                ' 12.00, net base 88.00, grossed-up base 88/0.82 = 107.32, and ST is 19.32 − 12 =
                ' 7.32. An internal rate of 100 would make the divisor zero.
                ws_ICMSOrigem = FormatNumber((valorProduto + ws_rateioFrete) * ws_PercIcms / 100, 2)
                ws_baseIcms = FormatNumber(valorProduto + ws_rateioFrete - ws_ICMSOrigem, 2)
                ws_baseIcmsSubst = FormatNumber((ws_baseIcms / ((100 - estado.AliqInterna) / 100)), 2)
                ws_valorIcmsSubst = FormatNumber((ws_baseIcmsSubst * estado.AliqInterna) / 100, 2)
                ws_valorIcmsSubst = FormatNumber((ws_valorIcmsSubst - ws_ICMSOrigem), 2)
                Select Case Trim(estado.Sigla)

                    Case "AL"
                        pFCPUFDest = 1
                        vFCPUFDest = Format(((ws_baseIcmsSubst * 1) / 100), "0.00")
                    Case "PI"
                        pFCPUFDest = 1
                        vFCPUFDest = Format(((ws_baseIcmsSubst * 1) / 100), "0.00")
                    Case "RJ"
                        pFCPUFDest = 2
                        vFCPUFDest = Format(((ws_baseIcmsSubst * 2) / 100), "0.00")
                    Case Else
                        pFCPUFDest = 0
                        vFCPUFDest = 0
                End Select
            End If
            ws_TotalvalorIcmsSubst += ws_valorIcmsSubst
        End If
    End Sub

End Class
