' Computes, for the invoice line at IndexItendaNota in listaItensNota, the product's new average
' unit cost and three sale-price margins, storing every result in shared fields of
' ModuloNotaFiscalEntrada. CalcularCustoMédio combines the value of stock already held (ws_CustoA)
' with the net cost of the incoming line (ws_CustoB). Configuration flags read through
' Fu_le_Meuini decide which taxes adjust that cost and whether averaging happens at all.
' CalcularMargem reads ws_CustoB or ws_CustoMédio, so it relies on CalcularCustoMédio having run
' first for the same item.
Imports System.Data.SqlClient

Imports System.Math
Imports NotaFiscalEntrada.Model

Partial Public Class NotaFiscalEntrada
Inherits System.Windows.Forms.Form

    'Modelo


    Private Sub CalcularCustoMédio()

        ' Current stock is previous stock plus entries minus exits, taken from the loaded product
        ' record.
        ModuloNotaFiscalEntrada.ws_EstoqueAtual = produtos.Estoque_Anterior + produtos.entradas - produtos.Saídas
        ' Negative stock contributes no value to the average, so ws_CustoA becomes zero.
        If ws_EstoqueAtual < 0 Then
            ModuloNotaFiscalEntrada.ws_CustoA = 0
        Else
            ' Value of stock on hand, rounded to 5 decimals; for example, 10 units at an average
            ' of 2.5 gives 25.
            ModuloNotaFiscalEntrada.ws_CustoA = FormatNumber((produtos.estoque_custoMédio * ws_EstoqueAtual), 5)
        End If
        ' PIS and COFINS stay zero unless the configuration asks for them to be subtracted from
        ' cost.
        ModuloNotaFiscalEntrada.ws_Pis = 0
        ModuloNotaFiscalEntrada.ws_Cofins = 0
        If IsDBNull(listaItensNota(IndexItendaNota).desconto) Then
            ModuloNotaFiscalEntrada.ws_desconto = 0
        Else
            ' Turns the line's total discount into a per-unit discount; for example, 6 over 3
            ' units gives 2.
            ModuloNotaFiscalEntrada.ws_desconto = listaItensNota(IndexItendaNota).desconto / listaItensNota(IndexItendaNota).qte
        End If
        If (UCase(Trim(Fu_le_Meuini("produtos", "SubtrairPisCofinsDoCusto", 3))) = "S") Then
            If Len(Fu_le_Meuini("produtos", "Pis", 10)) > 0 Then
                ' The tax base is the gross line value minus the discount; for example, 10 × 3 − 6
                ' = 24, and a 1.65 rate then gives 0.396.
                ModuloNotaFiscalEntrada.ws_Pis = (listaItensNota(IndexItendaNota).unitário * listaItensNota(IndexItendaNota).qte) - listaItensNota(IndexItendaNota).desconto
                ModuloNotaFiscalEntrada.ws_Pis = ws_Pis * Fu_le_Meuini("produtos", "Pis", 10) / 100
                ModuloNotaFiscalEntrada.ws_Pis = FormatNumber(ws_Pis, 5)
            End If
            ' COFINS applies only when its configured rate parses to a positive number.
            If Val(Fu_le_Meuini("produtos", "Cofins", 10)) > 0 Then
                ModuloNotaFiscalEntrada.ws_Cofins = (listaItensNota(IndexItendaNota).unitário * listaItensNota(IndexItendaNota).qte) - listaItensNota(IndexItendaNota).desconto
                ModuloNotaFiscalEntrada.ws_Cofins = ws_Cofins * Fu_le_Meuini("produtos", "cofins", 10) / 100
                ModuloNotaFiscalEntrada.ws_Cofins = FormatNumber(ws_Cofins, 5)
            End If
        End If
        ModuloNotaFiscalEntrada.ws_encargos = 0
        If Not IsDBNull(listaItensNota(IndexItendaNota).encargos) Then
            ModuloNotaFiscalEntrada.ws_encargos = listaItensNota(IndexItendaNota).encargos
        End If
        ' Net line cost is (unit price − unit discount) × quantity minus PIS, COFINS and charges;
        ' for example, (10 − 2) × 3 = 24 before those deductions.
        ModuloNotaFiscalEntrada.ws_CustoB = FormatNumber(((listaItensNota(IndexItendaNota).unitário - ws_desconto) * listaItensNota(IndexItendaNota).qte - ws_Pis - ws_Cofins - ws_encargos), 5)
        ' Each flagged tax (ICMS, ICMS ST, IPI) is added to the line cost only when its value on
        ' the item is positive.
        If UCase(Trim(Fu_le_Meuini("produtos", "SomarIcmsCusto", 3))) = "S" Then
            If listaItensNota(IndexItendaNota).ValIcms > 0 Then
                ModuloNotaFiscalEntrada.ws_CustoB = ws_CustoB + listaItensNota(IndexItendaNota).ValIcms
            End If
        End If
        If UCase(Trim(Fu_le_Meuini("produtos", "SomarIcmsSTCusto", 3))) = "S" Then
            If listaItensNota(IndexItendaNota).ValorIcmsSubst > 0 Then
                ModuloNotaFiscalEntrada.ws_CustoB = ws_CustoB + listaItensNota(IndexItendaNota).ValorIcmsSubst
            End If
        End If
        If UCase(Trim(Fu_le_Meuini("produtos", "SomarIPiCusto", 3))) = "S" Then
            If listaItensNota(IndexItendaNota).valipi > 0 Then
                ModuloNotaFiscalEntrada.ws_CustoB = ws_CustoB + listaItensNota(IndexItendaNota).valipi
            End If
        End If
        If Val(Frete.Text) > 0 Then
            ' Freight is shared out by the item's share of ValorProdutos; for example, a net item
            ' of 24 in products worth 240 takes 10%, so freight of 50 gives 5.00. Items with a
            ' unit price of 1 or less take no freight.
            If (listaItensNota(IndexItendaNota).unitário > 1) Then
                ModuloNotaFiscalEntrada.ws_Frete = (listaItensNota(IndexItendaNota).totitem - listaItensNota(IndexItendaNota).desconto) / ValorProdutos.Text * 100
                ModuloNotaFiscalEntrada.ws_Frete = Format((Frete.Text * ws_Frete / 100), "0.00")
            Else
                ModuloNotaFiscalEntrada.ws_Frete = 0
            End If
        End If
        If ModuloNotaFiscalEntrada.ws_EstoqueAtual > 0 Then
            If Trim(Fu_le_Meuini("produtos", "CustoMedio", 3)) = "S" Then
                If ModuloNotaFiscalEntrada.ws_CustoA + ModuloNotaFiscalEntrada.ws_CustoB > 0 Then
                    If (listaItensNota(IndexItendaNota).qte + ModuloNotaFiscalEntrada.ws_EstoqueAtual) > 0 Then
                        ' Weighted average of old and new stock; for example, (25 + 24) / (3 + 10)
                        ' = 3.7692308 at 7 decimals.
                        ModuloNotaFiscalEntrada.ws_CustoMédio = FormatNumber(((ModuloNotaFiscalEntrada.ws_CustoA + ModuloNotaFiscalEntrada.ws_CustoB) / (listaItensNota(IndexItendaNota).qte + ModuloNotaFiscalEntrada.ws_EstoqueAtual)), 7)
                    Else
                        ModuloNotaFiscalEntrada.ws_CustoMédio = ((ModuloNotaFiscalEntrada.ws_CustoA + ModuloNotaFiscalEntrada.ws_CustoB) / 1)
                    End If
                Else
                    ' When the combined value is not positive, the product's stored average cost
                    ' is kept.
                    ModuloNotaFiscalEntrada.ws_CustoMédio = produtos.estoque_custoMédio
                End If
            Else
                ' With averaging switched off, the cost is this line's cost plus freight, divided
                ' per unit; only this branch includes freight.
                ModuloNotaFiscalEntrada.ws_CustoMédio = ((ModuloNotaFiscalEntrada.ws_CustoB + ModuloNotaFiscalEntrada.ws_Frete) / listaItensNota(IndexItendaNota).qte)
            End If
        Else
            ' With no positive stock, the cost is the line cost per unit, without freight.
            ModuloNotaFiscalEntrada.ws_CustoMédio = ((ModuloNotaFiscalEntrada.ws_CustoB) / listaItensNota(IndexItendaNota).qte)
        End If
    End Sub
    Private Sub CalcularMargem()
        ' The flag picks the cost base: the last purchase cost per unit (ws_CustoB / qte) or the
        ' computed average cost.
        If Fu_le_Meuini("Produtos", "CalcularMargemUltimoCusto", 3).Trim.ToUpper = "S" Then
            'margem comparando com o custo
            If listaItensNota(IndexItendaNota).AVista > 0 And ModuloNotaFiscalEntrada.ws_CustoB > 0 Then
                ' Margin is price / cost × 100 − 100, formatted to 2 decimals; for example, a
                ' price of 12 on a unit cost of 8 gives 50.00.
                ModuloNotaFiscalEntrada.ws_margem = Format(((listaItensNota(IndexItendaNota).AVista * 100) / (ws_CustoB / listaItensNota(IndexItendaNota).qte) - 100), "##0.00")
            Else
                ModuloNotaFiscalEntrada.ws_margem = 0
            End If
            If listaItensNota(IndexItendaNota).Tabela > 0 And ModuloNotaFiscalEntrada.ws_CustoB > 0 Then
                ModuloNotaFiscalEntrada.ws_margem2 = Format(((listaItensNota(IndexItendaNota).Tabela * 100) / (ws_CustoB / listaItensNota(IndexItendaNota).qte) - 100), "##0.00")
            Else
                ModuloNotaFiscalEntrada.ws_margem2 = 0
            End If
            If listaItensNota(IndexItendaNota).Promoção > 0 And ModuloNotaFiscalEntrada.ws_CustoB > 0 Then
                ModuloNotaFiscalEntrada.ws_margem3 = Format(((listaItensNota(IndexItendaNota).Promoção * 100) / (ws_CustoB / listaItensNota(IndexItendaNota).qte) - 100), "##0.00")
            Else
                ModuloNotaFiscalEntrada.ws_margem3 = 0
            End If
        Else
            'margem comparando com o custo médio
            If listaItensNota(IndexItendaNota).AVista > 0 And ModuloNotaFiscalEntrada.ws_CustoMédio > 0 Then
                ' For example, a price of 12 on an average cost of 3.7692308 gives 218.37.
                ModuloNotaFiscalEntrada.ws_margem = Format(((listaItensNota(IndexItendaNota).AVista * 100) / ws_CustoMédio - 100), "##0.00")
            Else
                ModuloNotaFiscalEntrada.ws_margem = 0
            End If
            If listaItensNota(IndexItendaNota).Tabela > 0 And ModuloNotaFiscalEntrada.ws_CustoMédio > 0 Then
                ModuloNotaFiscalEntrada.ws_margem2 = Format(((listaItensNota(IndexItendaNota).Tabela * 100) / ws_CustoMédio - 100), "##0.00")
            Else
                ModuloNotaFiscalEntrada.ws_margem2 = 0
            End If
            If listaItensNota(IndexItendaNota).Promoção > 0 And ModuloNotaFiscalEntrada.ws_CustoMédio > 0 Then
                ModuloNotaFiscalEntrada.ws_margem3 = Format(((listaItensNota(IndexItendaNota).Promoção * 100) / ws_CustoMédio - 100), "##0.00")
            Else
                ModuloNotaFiscalEntrada.ws_margem3 = 0
            End If
        End If
    End Sub



End Class
