' Rewrites the current product's tax situation code (Produto.SitTributária) for a note item. The
' mapping it picks depends on the segment description in Seguimento, on the destination state in
' Endereço.Estado compared with Empresas.Estado and, for MG, RS and PR, on a code read from
' Syneza.Descricao. Ajustar_Situação_Tributária reads these form-level objects and writes back
' into Produto and into the form fields ws_PercIcms, ws_ValIcms and ws_BaseIcms. Produto,
' Endereço, Empresas and, for those three states, Syneza must therefore be loaded before it is
' called. Depending on the branch, codes marked as substitution are either reduced to their base
' code or kept, and the item value is then passed to Calcular_ST or Calcular_ST_Ajustado.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ValorProduto is never used directly here; it is only forwarded to Calcular_ST or
    ''' Calcular_ST_Ajustado in the branches that keep a substitution code. No Select Case has a
    ''' Case Else, so a code not listed in the chosen branch is left exactly as it was, including
    ''' any surrounding spaces.
    ''' </summary>
    Public Sub Ajustar_Situação_Tributária(ByVal ValorProduto As Decimal)
        ' Vars
        Dim Irel160 As String = ""

        ' With no segment loaded, the method returns without touching the code or the ICMS fields.
        If Not Seguimento Is Nothing Then
            ' The description is trimmed and upper-cased, so "Industria " also matches. For this
            ' segment the three state branches below hold the same table, so the destination state
            ' does not change the result: each listed substitution code falls back to its base
            ' code and no ICMS field is changed.
            If Trim(UCase(Seguimento.descrição)) = "INDUSTRIA" Then
                If Trim(Endereço.Estado) = Empresas.Estado Then
                    ' Example: "010" and "060" give "000", "760" gives "700", while "210" has no
                    ' Case in this table and stays "210".
                    Select Case Trim(Produto.SitTributária)
                        Case "000"
                            Produto.SitTributária = "000"
                        Case "010"
                            Produto.SitTributária = "000"
                        Case "060"
                            Produto.SitTributária = "000"

                        Case "100"
                            Produto.SitTributária = "100"
                        Case "110"
                            Produto.SitTributária = "100"

                        Case "200"
                            Produto.SitTributária = "200"
                        Case "260"
                            Produto.SitTributária = "200" 'ST

                        Case "300"
                            Produto.SitTributária = "300"
                        Case "360"
                            Produto.SitTributária = "300" 'ST

                        Case "600"
                            Produto.SitTributária = "600"
                        Case "610"
                            Produto.SitTributária = "600" 'ST
                        Case "660"
                            Produto.SitTributária = "600" 'ST

                        Case "700"
                            Produto.SitTributária = "700"
                        Case "760"
                            Produto.SitTributária = "700" 'ST
                    End Select
                ElseIf Trim(Endereço.Estado) = "MG" Or Trim(Endereço.Estado) = "RS" Or Trim(Endereço.Estado) = "PR" Then
                    ' This MG/RS/PR table is the same as the one above, so the 8532 check used
                    ' further down for non-industry segments plays no part here.
                    Select Case Trim(Produto.SitTributária)
                        Case "000"
                            Produto.SitTributária = "000"
                        Case "010"
                            Produto.SitTributária = "000"
                        Case "060"
                            Produto.SitTributária = "000"

                        Case "100"
                            Produto.SitTributária = "100"
                        Case "110"
                            Produto.SitTributária = "100"

                        Case "200"
                            Produto.SitTributária = "200"
                        Case "260"
                            Produto.SitTributária = "200" 'ST

                        Case "300"
                            Produto.SitTributária = "300"
                        Case "360"
                            Produto.SitTributária = "300" 'ST

                        Case "600"
                            Produto.SitTributária = "600"
                        Case "610"
                            Produto.SitTributária = "600" 'ST
                        Case "660"
                            Produto.SitTributária = "600" 'ST

                        Case "700"
                            Produto.SitTributária = "700"
                        Case "760"
                            Produto.SitTributária = "700" 'ST
                    End Select
                Else
                    Select Case Trim(Produto.SitTributária)
                        Case "000"
                            Produto.SitTributária = "000"
                        Case "010"
                            Produto.SitTributária = "000"
                        Case "060"
                            Produto.SitTributária = "000"

                        Case "100"
                            Produto.SitTributária = "100"
                        Case "110"
                            Produto.SitTributária = "100"

                        Case "200"
                            Produto.SitTributária = "200"
                        Case "260"
                            Produto.SitTributária = "200" 'ST

                        Case "300"
                            Produto.SitTributária = "300"
                        Case "360"
                            Produto.SitTributária = "300" 'ST

                        Case "600"
                            Produto.SitTributária = "600"
                        Case "610"
                            Produto.SitTributária = "600" 'ST
                        Case "660"
                            Produto.SitTributária = "600" 'ST

                        Case "700"
                            Produto.SitTributária = "700"
                        Case "760"
                            Produto.SitTributária = "700" 'ST
                    End Select
                End If


            ElseIf Trim(Endereço.Estado) = Empresas.Estado.Trim Then

                ' For a same-state sale outside industry every code is kept. Codes ending in 10
                ' first run Calcular_ST with the item value, codes ending in 60 zero the ICMS
                ' percentage, value and base instead, and codes ending in 00 pass through. There
                ' is no "310" or "710" case here, so those keep their code with no calculation.
                Select Case Trim(Produto.SitTributária)
                    Case "000"
                        Produto.SitTributária = "000"
                    Case "010"
                        ' The assignment after the call writes back the same code that was
                        ' matched, so its only effect is to drop surrounding spaces from a padded
                        ' value.
                        Call Calcular_ST(ValorProduto)
                        Produto.SitTributária = "010"
                    Case "060"
                        ' Zeroing all three ICMS fields means a "060" item carries no ICMS
                        ' percentage, value or base in these fields once the method returns.
                        ws_PercIcms = 0
                        ws_ValIcms = 0
                        ws_BaseIcms = 0
                        Produto.SitTributária = "060"

                    Case "100"
                        Produto.SitTributária = "100"
                    Case "110"
                        Call Calcular_ST(ValorProduto)
                        Produto.SitTributária = "110"

                    Case "200"
                        Produto.SitTributária = "200"
                    Case "210"
                        Call Calcular_ST(ValorProduto)
                        Produto.SitTributária = "210" 'ST
                    Case "260"
                        ws_PercIcms = 0
                        ws_ValIcms = 0
                        ws_BaseIcms = 0
                        Produto.SitTributária = "260"

                    Case "300"
                        Produto.SitTributária = "300"
                    Case "360"
                        ws_PercIcms = 0
                        ws_ValIcms = 0
                        ws_BaseIcms = 0
                        Produto.SitTributária = "360" 'ST

                    Case "600"
                        Produto.SitTributária = "600"
                    Case "610"
                        Call Calcular_ST(ValorProduto)
                        Produto.SitTributária = "610" 'ST
                    Case "660"
                        ws_PercIcms = 0
                        ws_ValIcms = 0
                        ws_BaseIcms = 0
                        Produto.SitTributária = "660" 'ST

                    Case "700"
                        Produto.SitTributária = "700"
                    Case "760"
                        ws_PercIcms = 0
                        ws_ValIcms = 0
                        ws_BaseIcms = 0
                        Produto.SitTributária = "760" 'ST
                End Select
            ElseIf Trim(Endereço.Estado) = "MG" Or Trim(Endereço.Estado) = "RS" Or Trim(Endereço.Estado) = "PR" Then
                'Verifica codigo QE por enquanto apenas para MG, RS, PR 

                Irel160 = "N"

                ' The flag becomes "S" only when Syneza.Descricao, after EliminaPontoseBarras and
                ' Trim, equals exactly "8532". Any other value, including a longer code that
                ' starts with 8532, leaves it "N".
                If Trim(EliminaPontoseBarras(Syneza.Descricao)) = "8532" Then Irel160 = "S"

                ' Without the flag, substitution codes are rewritten to their ST form and
                ' Calcular_ST_Ajustado is called: "060" becomes "010", "260" becomes "210", "360"
                ' becomes "310", "660" becomes "610" and "760" becomes "710", while "010", "110"
                ' and "610" keep their code. With the flag each of them goes to its base code and
                ' no calculation runs.
                Select Case Trim(Produto.SitTributária)
                    Case "000"
                        Produto.SitTributária = "000"
                    Case "010"
                        If Irel160 = "S" Then  'Se cod qe => 8532 sem ST 
                            Produto.SitTributária = "000"
                        Else
                            Produto.SitTributária = "010"
                            ' The new code is written before Calcular_ST_Ajustado runs, so Produto
                            ' already holds "010" when the routine is called.
                            Call Calcular_ST_Ajustado(ValorProduto)
                        End If
                    ' Example: an item entered as "060" for RS with a code other than 8532 leaves
                    ' as "010" with the adjusted calculation; with 8532 it leaves as "000".
                    Case "060"
                        If Irel160 = "S" Then  'Se cod qe => 8532 sem ST 
                            Produto.SitTributária = "000"
                        Else
                            Produto.SitTributária = "010"
                            Call Calcular_ST_Ajustado(ValorProduto)
                        End If

                    Case "100"
                        Produto.SitTributária = "100"
                    Case "110"
                        If Irel160 = "S" Then  'Se cod qe => 8532 sem ST 
                            Produto.SitTributária = "100"
                        Else
                            Produto.SitTributária = "110"
                            Call Calcular_ST_Ajustado(ValorProduto)
                        End If

                    Case "200"
                        Produto.SitTributária = "200"
                    Case "260"
                        If Irel160 = "S" Then  'Se cod qe => 8532 sem ST 
                            Produto.SitTributária = "200"
                        Else
                            Produto.SitTributária = "210"
                            Call Calcular_ST_Ajustado(ValorProduto)
                        End If

                    Case "300"
                        Produto.SitTributária = "300"
                    Case "360"
                        If Irel160 = "S" Then  'Se cod qe => 8532 sem ST 
                            Produto.SitTributária = "300"
                        Else
                            ' This branch produces "310" and "710", codes that the same-state
                            ' branch above never writes.
                            Produto.SitTributária = "310"
                            Call Calcular_ST_Ajustado(ValorProduto)
                        End If

                    Case "600"
                        Produto.SitTributária = "600"
                    Case "610"
                        If Irel160 = "S" Then  'Se cod qe => 8532 sem ST 
                            ' With 8532, this Case maps to "600". It zeroes the
                            ' ICMS value and base but leaves ws_PercIcms as it was.
                            Produto.SitTributária = "600"
                            ws_ValIcms = 0
                            ws_BaseIcms = 0
                        Else
                            Produto.SitTributária = "610"
                            Call Calcular_ST_Ajustado(ValorProduto)
                        End If
                    ' Unlike "610" with the flag, "660" with the flag only changes the code and
                    ' leaves all three ICMS fields as they were.
                    Case "660"
                        If Irel160 = "S" Then  'Se cod qe => 8532 sem ST 
                            Produto.SitTributária = "600"
                        Else
                            Produto.SitTributária = "610"
                            Call Calcular_ST_Ajustado(ValorProduto)
                        End If

                    Case "700"
                        Produto.SitTributária = "700"
                    Case "760"
                        If Irel160 = "S" Then  'Se cod qe => 8532 sem ST 
                            Produto.SitTributária = "700"
                        Else
                            Produto.SitTributária = "710"
                            Call Calcular_ST_Ajustado(ValorProduto)
                        End If
                End Select
            ElseIf Trim(Endereço.Estado) = "PR" Then
                'Caso a origem da compra seja PR
                Select Case Trim(Produto.SitTributária)
                    Case "000"
                        Produto.SitTributária = "000"
                    Case "010"
                        Produto.SitTributária = "010"
                        Call Calcular_ST_Ajustado(ValorProduto)
                    Case "060"
                        Produto.SitTributária = "010"
                        Call Calcular_ST_Ajustado(ValorProduto)

                    Case "100"
                        Produto.SitTributária = "100"
                    Case "110"
                        Produto.SitTributária = "110"
                        Call Calcular_ST_Ajustado(ValorProduto)

                    Case "200"
                        Produto.SitTributária = "200"
                    Case "260"
                        Produto.SitTributária = "210" 'ST
                        Call Calcular_ST_Ajustado(ValorProduto)

                    Case "300"
                        Produto.SitTributária = "300"
                    Case "360"
                        Produto.SitTributária = "310" 'ST
                        Call Calcular_ST_Ajustado(ValorProduto)

                    Case "600"
                        Produto.SitTributária = "600"
                    Case "610"
                        Produto.SitTributária = "610" 'ST
                        Call Calcular_ST_Ajustado(ValorProduto)
                    Case "660"
                        Produto.SitTributária = "610" 'ST
                        Call Calcular_ST_Ajustado(ValorProduto)

                    Case "700"
                        Produto.SitTributária = "700"
                    Case "760"
                        Produto.SitTributária = "710" 'ST
                        Call Calcular_ST_Ajustado(ValorProduto)
                End Select
            Else
                ' Any remaining destination state for a non-industry segment uses the same
                ' base-code table as the industry branches. Substitution codes drop to "000",
                ' "100", "200", "300", "600" or "700", no calculation runs and the ICMS fields
                ' keep their values. Example: "610" for a state outside the company's own, MG, RS
                ' and PR becomes "600".
                Select Case Trim(Produto.SitTributária)
                    Case "000"
                        Produto.SitTributária = "000"
                    Case "010"
                        Produto.SitTributária = "000"
                    Case "060"
                        Produto.SitTributária = "000"

                    Case "100"
                        Produto.SitTributária = "100"
                    Case "110"
                        Produto.SitTributária = "100"

                    Case "200"
                        Produto.SitTributária = "200"
                    Case "260"
                        Produto.SitTributária = "200" 'ST

                    Case "300"
                        Produto.SitTributária = "300"
                    Case "360"
                        Produto.SitTributária = "300" 'ST

                    Case "600"
                        Produto.SitTributária = "600"
                    Case "610"
                        Produto.SitTributária = "600" 'ST
                    Case "660"
                        Produto.SitTributária = "600" 'ST

                    Case "700"
                        Produto.SitTributária = "700"
                    Case "760"
                        Produto.SitTributária = "700" 'ST
                End Select
            End If
        End If
    End Sub

End Class
