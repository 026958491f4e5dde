' Computes the interstate ICMS rate difference for one item of the quote and splits it between the
' destination and sender states. It reads settings through Fu_le_Meuini, the client's consumer and
' person flags, the destination state's rates and the freight box. It writes the results into
' shared fields such as ws_dificms, vICMSUFDest and vICMSUFRemet.
Imports System.Data.SqlClient
Imports System.Math
Imports Orçamento.Model
Partial Public Class Orcamento
    Inherits System.Windows.Forms.Form

    Private Sub CalcularDiferençaIcms(ByVal ws_tot As Decimal, ByVal Produtos As Decimal)

        ' When this setting reads "S", nothing is recalculated, so every output field keeps its
        ' previous value.
        If UCase(Fu_le_Meuini("NotaFiscal", "SuperSimples", 3)) = "S" Then 'VERIFICANDO SE E SUPER SIMPLES

        Else
            ' Outside this branch, ws_PercIcms keeps whatever value it already had, and so does a
            ' blank state in the inner Case "".
            If Clientes.ConsumidorFinal = True And estado.Sigla <> "SP" Then
                Select Case Mid(ws_sitTribNfe, 1, 1) 'VERIFICANDO A SITUAÇÃO TRIBUATÁRIA 
                    Case "1", "2", "3", "8"
                        ws_PercIcms = 4
                    Case "0", "4", "5", "6", "7"
                        Select Case estado.Sigla
                            Case "MT", "MS", "DF", "GO"
                                ws_PercIcms = 7
                            Case "AL", "BA", "CE", "MA", "PA", "PE", "PI", "RN", "SE"
                                ws_PercIcms = 7
                            Case "AC", "AP", "AM", "RO", "RR", "TO"
                                ws_PercIcms = 7
                            Case "ES"
                                ws_PercIcms = 7
                            Case "SP", "MG", "RJ"
                                ws_PercIcms = 12
                            Case "PR", "RS", "SC"
                                ws_PercIcms = 12
                            Case ""

                        End Select
                End Select
            End If

            ' FCP is subtracted only for individuals ("F") and only when RegrasPorEstado is "S".
            ' For example, internal 18, FCP 2 and rate 7 give 9 instead of 11.
            If Clientes.Pessoa = "F" Then
                If UCase(Fu_le_Meuini("NotaFiscal", "RegrasPorEstado", 3)) = "S" Then
                    ws_DifIcmsAliq = estado.AliqInterna - estado.FCP - ws_PercIcms
                Else
                    ws_DifIcmsAliq = estado.AliqInterna - ws_PercIcms
                End If
            Else
                ws_DifIcmsAliq = estado.AliqInterna - ws_PercIcms
            End If

            ' The share divides by Produtos minus the freight, so the two must differ.
            If Val(txtFrete.Text) > 0 Then
                ' Freight follows the item's share of the total less freight, rounded at each
                ' step: 250 of 1000 gives 25.00%, so freight 40 gives 10.00.
                ws_rateioFrete = Format((ws_tot / (Produtos - txtFrete.Text)) * 100, "##0.00")
                ws_rateioFrete = Format(txtFrete.Text * CType(ws_rateioFrete, Double) / 100, "###,##0.00")
            Else
                ws_rateioFrete = 0
            End If

            ws_dificms = Format(ws_tot + ws_rateioFrete, "0.00")
            ' For example, item 250 plus freight 10 gives 260; with a difference of 11 and
            ' DiferençaICMS at 0, the result is 28.60.
            ws_dificms = Format(DiferençaICMS + (ws_dificms * ws_DifIcmsAliq) / 100, "0.00")
            vBCUFDest = Format(ws_tot + ws_rateioFrete, "0.00")
            ' The fixed 80/20 split of 28.60 gives 22.88 to the destination and 5.72 to the
            ' sender.
            vICMSUFDest = Format(ws_dificms * 0.8, "0.00")
            vICMSUFRemet = Format(ws_dificms * 0.2, "0.00")
            ' pFCPUFDest applies to the same freight-inclusive base, not to the rate difference.
            vFCPUFDest = Format(((ws_tot + ws_rateioFrete) * pFCPUFDest) / 100, "0.00")

        End If
    End Sub

End Class
