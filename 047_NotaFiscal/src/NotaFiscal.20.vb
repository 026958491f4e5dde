' Fills the item-detail controls of the invoice form from the row selected in DataGridView1.
' ExibirItemSelecionado first sets state that does not depend on the grid: the complement buttons
' and the regime label. It then stops if the grid is empty. Otherwise it turns the row's coded
' columns (ST, CSTIPI, cstpis) into descriptive combo texts and formats the money and percentage
' columns into textboxes. Several later values (line totals, credit, PIS/COFINS bases) are
' computed from text written earlier in the same method, so the order of assignments matters. It
' finishes by showing the second page of TabControl2 with the description box focused.
Imports System.Drawing.Printing
Imports BarcodeLib
Imports System.Math
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Drawing.Imaging.ImageFormat
Imports System.Security.Cryptography.X509Certificates
Imports System.Deployment.Application
Imports System.Web.HttpUtility
Imports CrystalDecisions.Web
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports GerarPdfNFe
Imports System.Text.RegularExpressions.Regex
Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs against DataGridView1.CurrentRow, so there must be a current row once the grid has
    ''' rows. Most fields are overwritten on each call. Fields behind a null or condition check that
    ''' fails keep the text left by the previous call.
    ''' </summary>
    Public Sub ExibirItemSelecionado()
        ' Button39 and Button40 are shown only when the Natureza description contains
        ' "COMPLEMENTO", in any letter case. If the description is Nothing, their visibility is
        ' left as it was.
        If Natureza.Descrição <> Nothing Then
            If Natureza.Descrição.ToUpper.Contains("COMPLEMENTO") = True Then
                Button39.Visible = True
                Button40.Visible = True
            Else
                Button39.Visible = False
                Button40.Visible = False
            End If
        End If
        ' Regime.Text is set here, before the empty-grid exit. The ComboCST selection below reads
        ' this label rather than Empresas.Regime, so this assignment must stay ahead of it. Any
        ' Regime other than "3" is shown as Simples Nacional.
        If NotaFiscalEletronica.Empresas.Regime = "3" Then
            Regime.Text = "3 - Regime Normal"
        Else
            Regime.Text = "1 - Simples Nacional"
        End If
        ' Nothing compared with an Integer becomes 0, so this exits when the grid has no rows.
        ' That keeps the CurrentRow reads below from running on an empty grid.
        If DataGridView1.Rows.Count = Nothing Then
            Exit Sub
        End If
        ItemCodPro.Text = Trim(DataGridView1.CurrentRow.Cells("Código").Value)
        ItemDescrição.Text = Trim(DataGridView1.CurrentRow.Cells("Descrição").Value)
        ItemNCM.Text = Trim(DataGridView1.CurrentRow.Cells("NCM").Value)
        ItemCFOP.Text = Trim(DataGridView1.CurrentRow.Cells("CFOP").Value)
        ' The first character of the trimmed ST code is the origin digit. For example, "010" gives
        ' "0" (Nacional). There is no Case Else, so any other digit leaves comboOrigem showing its
        ' previous text.
        Select Case Mid(Trim(DataGridView1.CurrentRow.Cells("ST").Value), 1, 1)
            Case "0"
                comboOrigem.Text = "0 - Nacional"
            Case "1"
                comboOrigem.Text = "1 - Estrangeira - Importação Direta"
            Case "2"
                comboOrigem.Text = "2 - Estrangeira - Adquirida no Mercado Interno"
            Case "3"
                comboOrigem.Text = "3 - Nacional, mercadoria ou bem com Conteúdo de Importação superior a 40% (quarenta por cento)"
            Case "4"
                comboOrigem.Text = "4 - Nacional, cuja produção tenha sido feita em conformidade com os processos produtivos básicos de que tratam o Decreto-Lei nº 288/67, e as Leis nºs 8.248/91, 8.387/91, 10.176/01 e 11 . 4 8 4 / 0 7"
            Case "5"
                comboOrigem.Text = "5 - Nacional, mercadoria ou bem com Conteúdo de Importação inferior ou igual a 40% (quarenta por cento)"
            Case "6"
                comboOrigem.Text = "6 - Estrangeira - Importação direta, sem similar nacional, constante em lista de Resolução CAMEX"
        End Select

        ' The CST part of the ST code has a different width per regime. Under Regime Normal,
        ' characters 2–3 are used: "010" gives "10". Otherwise characters 2–4 are used: "0101"
        ' gives "101". Unmatched codes leave ComboCST unchanged.
        If Regime.Text = "3 - Regime Normal" Then
            Select Case Mid(Trim(DataGridView1.CurrentRow.Cells("ST").Value), 2, 2)
                Case "00"
                    ComboCST.Text = "00 - Tributada Integralmente"
                Case "10"
                    ComboCST.Text = "10 - Tributada e com Cobrança do ICMS por Substituição Tributária"
                Case "20"
                    ComboCST.Text = "20 - Com Redução de Base de Cálculo"
                Case "30"
                    ComboCST.Text = "30 - Isenta ou Não Tributada e com Cobrança do ICMS por Substituição Tributária"
                Case "40"
                    ComboCST.Text = "40 - Isenta"
                Case "41"
                    ComboCST.Text = "41 - Não Tributada"
                Case "50"
                    ComboCST.Text = "50 - Suspensão"
                Case "51"
                    ComboCST.Text = "51 - Diferimento"
                Case "60"
                    ComboCST.Text = "60 - ICMS Cobrado Anteriormente por Substituição Tributária"
                Case "70"
                    ComboCST.Text = "70 - Com Redução da Base de Cálculo e Cobrança por Substituição Tributária"
                Case "90"
                    ComboCST.Text = "90 - Outras"
            End Select
        Else
            Select Case Mid(Trim(DataGridView1.CurrentRow.Cells("ST").Value), 2, 3)
                Case "101"
                    ComboCST.Text = "101 - Tributada com Permissão de Crédito"
                Case "102"
                    ComboCST.Text = "102 - Tributada Sem Permissão de Crédito"
                Case "103"
                    ComboCST.Text = "103 - Isenção do ICMS para faixa de receita Bruta."
                Case "200"
                    ComboCST.Text = "200 - Tributada Integralmente"
                Case "201"
                    ComboCST.Text = "201 - Tributada Com Permissão de Crédito e Com Cobrança do ICMS por ST"
                Case "202"
                    ComboCST.Text = "202 - Tributada Sem Permissão de Crédito e Com Cobrança do ICMS por ST"
                Case "203"
                    ComboCST.Text = "203 - Isenção do Icms para Faixa de Receita Bruta e Com Cobrança do ICMS por ST"
                Case "300"
                    ComboCST.Text = "300 - Imune"
                Case "400"
                    ComboCST.Text = "400 - Não Tributada"
                Case "500"
                    ComboCST.Text = "500 - Icms Cobrado Anteriormente por ST ou por Antecipação"
                Case "900"
                    ComboCST.Text = "900 - Outros"
            End Select
        End If

        ' The first two characters of CSTIPI are mapped to a description. Any code not listed,
        ' including a blank one, falls back to "53 - Saída Não Tributada".
        Select Case Mid(Trim(DataGridView1.CurrentRow.Cells("CSTIPI").Value), 1, 2)
            Case "00"
                IPISitTrib.Text = "00 - Entrada com Recuperação de Crédito"
            Case "01"
                IPISitTrib.Text = "01 - Entrada Tributada com Aliquota Zero"
            Case "02"
                IPISitTrib.Text = "02 - Entrada Isenta"
            Case "03"
                IPISitTrib.Text = "03 - Entrada Não Tributada"
            Case "04"
                IPISitTrib.Text = "04 - Entrada Imune"
            Case "05"
                IPISitTrib.Text = "05 - Entrada Com Suspensão"
            Case "49"
                IPISitTrib.Text = "49 - Outras Entradas"
            Case "50"
                IPISitTrib.Text = "50 - Saída Tributada"
            Case "51"
                IPISitTrib.Text = "51 - Saída Tributada com Aliquota Zero"
            Case "52"
                IPISitTrib.Text = "52 - Saída Isenta"
            Case "53"
                IPISitTrib.Text = "53 - Saída Não Tributada"
            Case "54"
                IPISitTrib.Text = "54 - Saída Imune"
            Case "55"
                IPISitTrib.Text = "55 - Saída com Suspensão"
            Case "99"
                IPISitTrib.Text = "99 - Outras Saídas"
            Case Else
                IPISitTrib.Text = "53 - Saída Não Tributada"
        End Select

        ' The purchase-order number and its item sequence are copied together, but only when
        ' PedidoCompra is not null. The null check covers only PedidoCompra, so ItemCompra is
        ' assumed to be filled whenever PedidoCompra is.
        If IsDBNull(DataGridView1.CurrentRow.Cells("PedidoCompra").Value) = False Then
            ItemPedidoCompra.Text = Trim(DataGridView1.CurrentRow.Cells("PedidoCompra").Value)
            ItemPedidoCompraSeq.Text = Trim(DataGridView1.CurrentRow.Cells("ItemCompra").Value)
        End If

        ' The unit fills both the taxable and the commercial boxes, and so do quantity and value.
        ' With TipoBcoDados "SQL", the quantity is copied as it stands and the value is formatted
        ' to 2 decimals. The other branch formats quantity to 3 decimals and picks the value's
        ' decimals from the Decimais pattern.
        If NotaFiscalEletronica.TipoBcoDados = "SQL" Then
            ItemUnTrib.Text = Trim(DataGridView1.CurrentRow.Cells("Un").Value)
            ItemUnComl.Text = Trim(DataGridView1.CurrentRow.Cells("Un").Value)
            ItemQteTrib.Text = DataGridView1.CurrentRow.Cells("Qtde").Value
            ItemQteComl.Text = DataGridView1.CurrentRow.Cells("Qtde").Value
            ItemVrTrib.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Valor").Value.replace(",", ","), 2)
            ItemVrComl.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Valor").Value.replace(",", ","), 2)
        Else
            ItemUnTrib.Text = Trim(DataGridView1.CurrentRow.Cells("Un").Value)
            ItemUnComl.Text = Trim(DataGridView1.CurrentRow.Cells("Un").Value)
            ItemQteTrib.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Qtde").Value, 3)
            ItemQteComl.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Qtde").Value, 3)
            ' Decimais is matched as a literal pattern. "0.0000" gives 4 decimal places,
            ' "0.000000" gives 6, and "0.00" or any other text gives 2.
            Select Case NotaFiscalEletronica.Decimais
                Case "0.00"
                    ItemVrTrib.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Valor").Value, 2)
                    ItemVrComl.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Valor").Value, 2)
                Case "0.0000"
                    ItemVrTrib.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Valor").Value, 4)
                    ItemVrComl.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Valor").Value, 4)
                Case "0.000000"
                    ItemVrTrib.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Valor").Value, 6)
                    ItemVrComl.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Valor").Value, 6)
                Case Else
                    ItemVrTrib.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Valor").Value, 2)
                    ItemVrComl.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Valor").Value, 2)
            End Select
        End If

        ' When the "pedido"/"descontos" setting trims to "N", the discount box is disabled and its
        ' text is not refreshed. The PIS/COFINS bases further down still read ItemDesconto.Text,
        ' so they use whatever text it already held.
        If NotaFiscalEletronica.Fu_le_Meuini("pedido", "descontos", 3).Trim.ToUpper = "N" Then
            ItemDesconto.Enabled = False
        Else
            ItemDesconto.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Desconto").Value, 2)
        End If

        ItemDespesa.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Despesas").Value, 2)
        ItemFrete.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Frete").Value, 2)


        ' The rate is formatted before the check below, which compares that text numerically
        ' through VB's implicit conversion.
        TxtIcms.Text = FormatNumber(DataGridView1.CurrentRow.Cells("%Icms").Value, 2)

        ' A zero or negative ICMS rate forces the base and value to "0,00", whatever the grid
        ' holds. A rate of "18,00", for example, copies both columns from the grid.
        If TxtIcms.Text > 0 Then
            TxtBaseIcms.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Base Icms").Value, 2)
            TxtValorIcms.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Vr ICMS").Value, 2)
        Else
            TxtBaseIcms.Text = "0,00"
            TxtValorIcms.Text = "0,00"
        End If

        ' Same rule as ICMS: the IPI base and value come from the grid only when the formatted
        ' %ipi is above zero.
        TxtIPI.Text = FormatNumber(DataGridView1.CurrentRow.Cells("%ipi").Value, 2)
        If TxtIPI.Text > 0 Then
            TxtBaseIPI.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Base IPI").Value, 2)
            TxtValorIPI.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Vr Ipi").Value, 2)
        Else
            TxtBaseIPI.Text = "0,00"
            TxtValorIPI.Text = "0,00"
        End If

        ' The ICMS ST base, rate, value and margin are copied without the rate check used for ICMS
        ' and IPI.
        TxtBaseST.Text = FormatNumber(DataGridView1.CurrentRow.Cells("B Icms ST").Value, 2)
        TxtPercST.Text = FormatNumber(DataGridView1.CurrentRow.Cells("%Icms ST").Value, 2)
        TxtValorST.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Vr Icms ST").Value, 2)
        TxtMargemST.Text = FormatNumber(DataGridView1.CurrentRow.Cells("Margem ST").Value, 2)

        ' Line totals are computed from the already formatted text, so the rounded unit value is
        ' what gets multiplied. For example, 10,50 × 3,000 gives 31,50. Under the SQL branch the
        ' quantity text is unformatted, but CDbl still parses it.
        ItemVrComlTotal.Text = FormatNumber((CDbl(ItemVrComl.Text) * CDbl(ItemQteComl.Text)), 2)
        ItemVrTribTotal.Text = FormatNumber((CDbl(ItemVrTrib.Text) * CDbl(ItemQteTrib.Text)), 2)

        ' The credit is filled only when the "NotaFiscal"/"RPA" setting is not blank and
        ' characters 2–4 of ST are 101, 201 or 900. In every other case TxtAliqAprov and
        ' TxtValorAprov keep their previous text.
        If Trim(NotaFiscalEletronica.Fu_le_Meuini("NotaFiscal", "RPA", 5)) <> "" And (Mid(DataGridView1.CurrentRow.Cells("ST").Value, 2, 3) = "101" Or Mid(DataGridView1.CurrentRow.Cells("ST").Value, 2, 3) = "201" Or Mid(DataGridView1.CurrentRow.Cells("ST").Value, 2, 3) = "900") Then
            TxtAliqAprov.Text = FormatNumber(NotaFiscalEletronica.Fu_le_Meuini("NotaFiscal", "RPA", 5), 2)
            ' The credit is (Vr Total + Frete) × rate / 100, using the rate text formatted just
            ' above. Example: Vr Total 100, Frete 10 and a rate of 2,50 give 110 × 2,5 / 100 =
            ' 2,75.
            TxtValorAprov.Text = FormatNumber(CDbl(CDec(DataGridView1.CurrentRow.Cells("Vr Total").Value) + CDec(DataGridView1.CurrentRow.Cells("Frete").Value)) * CDbl(TxtAliqAprov.Text) / 100, 2)
        End If

        ' Val yields 0 for a seq that does not start with a number, so txtseq always receives a
        ' number.
        txtseq.Text = Val(DataGridView1.CurrentRow.Cells("seq").Value)
        ' These boxes take the dificms, vBCUFDest, vICMSUFDest and vICMSUFRemet columns. vBCUFDest
        ' is written to both TextBox34 and TextBox37.
        TextBox41.Text = FormatNumber(DataGridView1.CurrentRow.Cells("dificms").Value, 2)
        TextBox34.Text = FormatNumber(DataGridView1.CurrentRow.Cells("vBCUFDest").Value, 2)
        TextBox37.Text = FormatNumber(DataGridView1.CurrentRow.Cells("vBCUFDest").Value, 2)
        TextBox39.Text = FormatNumber(DataGridView1.CurrentRow.Cells("vICMSUFDest").Value, 2)
        TextBox35.Text = FormatNumber(DataGridView1.CurrentRow.Cells("vICMSUFRemet").Value, 2)

        'FCP ST
        If IsDBNull(DataGridView1.CurrentRow.Cells("vBCFCPST").Value) = False Then
            ' Each FCP ST box (base, rate, value) is updated on its own, only when its column is
            ' not null. Otherwise it keeps its earlier text.
            TxtBaseIcmsRetidoST.Text = FormatNumber(DataGridView1.CurrentRow.Cells("vBCFCPST").Value, 2)
        End If
        If IsDBNull(DataGridView1.CurrentRow.Cells("pFCPST").Value) = False Then
            TxtPercIcmsRetidoST.Text = FormatNumber(DataGridView1.CurrentRow.Cells("pFCPST").Value, 2)
        End If
        If IsDBNull(DataGridView1.CurrentRow.Cells("vFCPST").Value) = False Then
            TxtValorIcmsRetidoST.Text = FormatNumber(DataGridView1.CurrentRow.Cells("vFCPST").Value, 2)
        End If

        ' TextBox36 takes AliqInterna from NotaFiscalEletronica, not from the row. TextBox38
        ' repeats the row's %Icms, the same source as TxtIcms.
        TextBox36.Text = FormatNumber(NotaFiscalEletronica.AliqInterna, 2)
        TextBox38.Text = FormatNumber(DataGridView1.CurrentRow.Cells("%Icms").Value, 2)
        ' A null CEST is shown as a single space, not an empty box.
        If IsDBNull(DataGridView1.CurrentRow.Cells("CEST").Value) Then
            ItemCEST.Text = " "
        Else
            ItemCEST.Text = Trim(DataGridView1.CurrentRow.Cells("CEST").Value)
        End If
        ' A null infadicional clears the additional-information box. Otherwise the trimmed text is
        ' shown.
        If IsDBNull(DataGridView1.CurrentRow.Cells("infadicional").Value) Then
            TxtInformaçãoAdicional.Text = ""
        Else
            TxtInformaçãoAdicional.Text = Trim(DataGridView1.CurrentRow.Cells("infadicional").Value)
        End If


        ' The PIS column decides both PIS and COFINS. If it is above zero, the rates are read from
        ' the "Geral" settings "Pis" and "cofins" and the values come from the grid. If not, every
        ' rate, base and value is zeroed.
        If FormatNumber(DataGridView1.CurrentRow.Cells("pis").Value, -1) > 0 Then
            PisSitTrib.Text = Trim(DataGridView1.CurrentRow.Cells("cstpis").Value)
            PISAliq.Text = FormatNumber(NotaFiscalEletronica.Fu_le_Meuini("Geral", "Pis", 10), 2)
            ' Base = commercial unit value × quantity + freight − discount. Example: 10,50 × 3 +
            ' 5,00 − 1,00 = 35,50. It depends on ItemVrComl, ItemQteComl, ItemFrete and
            ' ItemDesconto having been filled above.
            PISBaseCalc.Text = FormatNumber(CDbl(ItemVrComl.Text) * CDbl(ItemQteComl.Text) + CDbl(ItemFrete.Text) - CDbl(ItemDesconto.Text), 2)
            PISValor.Text = FormatNumber(DataGridView1.CurrentRow.Cells("pis").Value, 2)

            CofinsComboSitTrib.Text = Trim(DataGridView1.CurrentRow.Cells("cstcofins").Value)
            CofinsAliq.Text = FormatNumber(NotaFiscalEletronica.Fu_le_Meuini("Geral", "cofins", 10), 2)
            ' The COFINS base uses the same formula and inputs as the PIS base, so the two always
            ' match.
            CofinsBaseCalc.Text = FormatNumber(CDbl(ItemVrComl.Text) * CDbl(ItemQteComl.Text) + CDbl(ItemFrete.Text) - CDbl(ItemDesconto.Text), 2)
            CofinsValor.Text = FormatNumber(DataGridView1.CurrentRow.Cells("cofins").Value, 2)
        Else
            ' The CST codes are still copied when PIS is zero. The select below replaces them with
            ' their descriptions.
            PisSitTrib.Text = Trim(DataGridView1.CurrentRow.Cells("cstpis").Value)
            PISAliq.Text = "0,00"
            PISBaseCalc.Text = FormatNumber(0, 2)
            PISValor.Text = FormatNumber(0, 2)

            CofinsComboSitTrib.Text = Trim(DataGridView1.CurrentRow.Cells("cstcofins").Value)
            CofinsAliq.Text = "0,00"
            CofinsBaseCalc.Text = FormatNumber(0, 2)
            CofinsValor.Text = FormatNumber(0, 2)
        End If
        ' This select overwrites the plain codes set above with descriptions. Both PIS and COFINS
        ' take their text from cstpis, so cstcofins only matters before this point. Any code not
        ' listed becomes "99 - Outras Operações".
        Select Case Trim(DataGridView1.CurrentRow.Cells("cstpis").Value)
            Case "01"
                PisSitTrib.Text = "01 - Operação Tributável com Alíquota Básica"
                CofinsComboSitTrib.Text = "01 - Operação Tributável com Alíquota Básica"
            Case "02"
                PisSitTrib.Text = "02 - Operação Tributável com Alíquota Diferenciada"
                CofinsComboSitTrib.Text = "02 - Operação Tributável com Alíquota Diferenciada"
            Case "03"
                PisSitTrib.Text = "03 - Operação Tributável com Alíquota por Unidade de Medida de Produto"
                CofinsComboSitTrib.Text = "03 - Operação Tributável com Alíquota por Unidade de Medida de Produto"
            Case "04"
                PisSitTrib.Text = "04 - Operação Tributável Monofásica - Revenda a Alíquota Zero"
                CofinsComboSitTrib.Text = "04 - Operação Tributável Monofásica - Revenda a Alíquota Zero"
            Case "05"
                PisSitTrib.Text = "05 - Operação Tributável por Substituição Tributária"
                CofinsComboSitTrib.Text = "05 - Operação Tributável por Substituição Tributária"
            Case "06"
                PisSitTrib.Text = "06 - Operação Tributável a Alíquota Zero"
                CofinsComboSitTrib.Text = "06 - Operação Tributável a Alíquota Zero"
            Case "07"
                PisSitTrib.Text = "07 - Operação Isenta da Contribuição"
                CofinsComboSitTrib.Text = "07 - Operação Isenta da Contribuição"
            Case "08"
                PisSitTrib.Text = "08 - Operação sem Incidência da Contribuição"
                CofinsComboSitTrib.Text = "08 - Operação sem Incidência da Contribuição"
            Case "09"
                PisSitTrib.Text = "09 - Operação com Suspensão da Contribuição"
                CofinsComboSitTrib.Text = "09 - Operação com Suspensão da Contribuição"
            Case "49"
                PisSitTrib.Text = "49 - Outras Operações de Saída"
                CofinsComboSitTrib.Text = "49 - Outras Operações de Saída"
            Case "50"
                PisSitTrib.Text = "50 - Operação com Direito a Crédito - Vinculada Exclusivamente a Receita Tributada no Mercado Interno"
                CofinsComboSitTrib.Text = "50 - Operação com Direito a Crédito - Vinculada Exclusivamente a Receita Tributada no Mercado Interno"
            Case "51"
                PisSitTrib.Text = "51 - Operação com Direito a Crédito - Vinculada Exclusivamente a Receita Não-Tributada no Mercado Interno"
                CofinsComboSitTrib.Text = "51 - Operação com Direito a Crédito - Vinculada Exclusivamente a Receita Não-Tributada no Mercado Interno"
            Case "52"
                PisSitTrib.Text = "52 - Operação com Direito a Crédito - Vinculada Exclusivamente a Receita de Exportação"
                CofinsComboSitTrib.Text = "52 - Operação com Direito a Crédito - Vinculada Exclusivamente a Receita de Exportação"
            Case "53"
                PisSitTrib.Text = "53 - Operação com Direito a Crédito - Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno"
                CofinsComboSitTrib.Text = "53 - Operação com Direito a Crédito - Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno"
            Case "54"
                PisSitTrib.Text = "54 - Operação com Direito a Crédito - Vinculada a Receitas Tributadas no Mercado Interno e de Exportação"
                CofinsComboSitTrib.Text = "54 - Operação com Direito a Crédito - Vinculada a Receitas Tributadas no Mercado Interno e de Exportação"
            Case "55"
                PisSitTrib.Text = "55 - Operação com Direito a Crédito - Vinculada a Receitas Não Tributadas no Mercado Interno e de Exportação"
                CofinsComboSitTrib.Text = "55 - Operação com Direito a Crédito - Vinculada a Receitas Não Tributadas no Mercado Interno e de Exportação"
            Case "56"
                PisSitTrib.Text = "56 - Operação com Direito a Crédito - Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno e de Exportação"
                CofinsComboSitTrib.Text = "56 - Operação com Direito a Crédito - Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno e de Exportação"
            Case "60"
                PisSitTrib.Text = "60 - Crédito Presumido - Operação de Aquisição Vinculada Exclusivamente a Receita Tributada no Mercado Interno"
                CofinsComboSitTrib.Text = "60 - Crédito Presumido - Operação de Aquisição Vinculada Exclusivamente a Receita Tributada no Mercado Interno"
            Case "61"
                PisSitTrib.Text = "61 - Crédito Presumido - Operação de Aquisição Vinculada Exclusivamente a Receita Não-Tributada no Mercado Interno"
                CofinsComboSitTrib.Text = "61 - Crédito Presumido - Operação de Aquisição Vinculada Exclusivamente a Receita Não-Tributada no Mercado Interno"
            Case "62"
                PisSitTrib.Text = "62 - Crédito Presumido - Operação de Aquisição Vinculada Exclusivamente a Receita de Exportação"
                CofinsComboSitTrib.Text = "62 - Crédito Presumido - Operação de Aquisição Vinculada Exclusivamente a Receita de Exportação"
            Case "63"
                PisSitTrib.Text = "63 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno"
                CofinsComboSitTrib.Text = "63 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno"
            Case "64"
                PisSitTrib.Text = "64 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Tributadas no Mercado Interno e de Exportação"
                CofinsComboSitTrib.Text = "64 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Tributadas no Mercado Interno e de Exportação"
            Case "65"
                PisSitTrib.Text = "65 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Não-Tributadas no Mercado Interno e de Exportação"
                CofinsComboSitTrib.Text = "65 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Não-Tributadas no Mercado Interno e de Exportação"
            Case "66"
                PisSitTrib.Text = "66 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno e de Exportação"
                CofinsComboSitTrib.Text = "66 - Crédito Presumido - Operação de Aquisição Vinculada a Receitas Tributadas e Não-Tributadas no Mercado Interno e de Exportação"
            Case "67"
                PisSitTrib.Text = "67 - Crédito Presumido - Outras Operações"
                CofinsComboSitTrib.Text = "67 - Crédito Presumido - Outras Operações"
            Case "70"
                PisSitTrib.Text = "70 - Operação de Aquisição sem Direito a Crédito"
                CofinsComboSitTrib.Text = "70 - Operação de Aquisição sem Direito a Crédito"
            Case "71"
                PisSitTrib.Text = "71 - Operação de Aquisição com Isenção"
                CofinsComboSitTrib.Text = "71 - Operação de Aquisição com Isenção"
            Case "72"
                PisSitTrib.Text = "72 - Operação de Aquisição com Suspensão"
                CofinsComboSitTrib.Text = "72 - Operação de Aquisição com Suspensão"
            Case "73"
                PisSitTrib.Text = "73 - Operação de Aquisição a Alíquota Zero"
                CofinsComboSitTrib.Text = "73 - Operação de Aquisição a Alíquota Zero"
            Case "74"
                PisSitTrib.Text = "74 - Operação de Aquisição sem Incidência da Contribuição"
                CofinsComboSitTrib.Text = "74 - Operação de Aquisição sem Incidência da Contribuição"
            Case "75"
                PisSitTrib.Text = "75 - Operação de Aquisição por Substituição Tributária"
                CofinsComboSitTrib.Text = "75 - Operação de Aquisição por Substituição Tributária"
            Case "98"
                PisSitTrib.Text = "98 - Outras Operações de Entrada"
                CofinsComboSitTrib.Text = "98 - Outras Operações de Entrada"
            Case "99"
                PisSitTrib.Text = "99 - Outras Operações"
                CofinsComboSitTrib.Text = "99 - Outras Operações"

            Case Else
                PisSitTrib.Text = "99 - Outras Operações"
                CofinsComboSitTrib.Text = "99 - Outras Operações"
        End Select

        'adicionados o cstipi pois está com problemas na digitação do cliente

        IPISitTrib.Text = Trim(NotaFiscalEletronica.Fu_le_Meuini("Geral", "CSTIPI", 10))

        ' A null ibpt column is shown as 0.
        If IsDBNull(DataGridView1.CurrentRow.Cells("ibpt").Value) = False Then
            txtImpostoIBPT.Text = FormatNumber(DataGridView1.CurrentRow.Cells("ibpt").Value, 2)
        Else
            txtImpostoIBPT.Text = 0
        End If

        'Quando gerar arquivo de importação nao tem esse dado no banco de dados
        If IsDBNull(DataGridView1.CurrentRow.Cells("pIPIDevolvido").Value) = False Then
            ' Both a blank pIPIDevolvido and a null one become 0. Only a non-blank value is
            ' formatted, so FormatNumber never receives an empty string here.
            If DataGridView1.CurrentRow.Cells("pIPIDevolvido").Value.ToString.Trim = "" Then
                TxtPercIPIDevolvido.Text = 0
            Else
                TxtPercIPIDevolvido.Text = FormatNumber(DataGridView1.CurrentRow.Cells("pIPIDevolvido").Value, 2)
            End If
        Else
            TxtPercIPIDevolvido.Text = 0
        End If

        ' The returned-IPI value follows the same null rule as its percentage, but has no separate
        ' blank-string check.
        If IsDBNull(DataGridView1.CurrentRow.Cells("vIPIDevolvido").Value) = False Then
            TxtVrIPIDevolvido.Text = FormatNumber(DataGridView1.CurrentRow.Cells("vIPIDevolvido").Value, 2)
        Else
            TxtVrIPIDevolvido.Text = 0
        End If

        ' From here on, the IBS/CBS columns are copied without null checks. Codes go through
        ' ToString, so a DBNull cell shows as blank text. Amounts and rates are formatted to 2
        ' decimals.
        txtIBSCBS_BaseCalc.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSCBS_vBC").Value, 2)
        txtIBSCBS_CST.Text = DataGridView1.CurrentRow.Cells("IBSCBS_CST").Value.ToString
        txtIBSCBS_cClassTrib.Text = DataGridView1.CurrentRow.Cells("IBSCBS_cClassTrib").Value.ToString

        ' The state-level IBS fields: rate and value, deferral rate and value, tax returned, rate
        ' reduction and effective rate.
        txtibscbs_pIBSUF.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSUF_pIBSUF").Value, 2)
        txtibscbs_vIBSUF.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSUF_vIBSUF").Value, 2)

        txtIBSUF_pDif.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSUF_pDif").Value, 2)
        txtIBSUF_vDif.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSUF_vDif").Value, 2)
        txtIBSUF_vDevTrib.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSUF_vDevTrib").Value, 2)

        txtIBSUF_pRedAliq.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSUF_pRedAliq").Value, 2)
        txtIBSUF_pAliqEfet.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSUF_pAliqEfet").Value, 2)

        ' The municipal IBS fields follow the same layout as the state-level ones: rate, value,
        ' deferral, returned tax, reduction and effective rate.
        txtIBSMUN_pIBSMun.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSMun_pIBSMun").Value, 2)
        txtIBSMUN_vIBSMun.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSMun_vIBSMun").Value, 2)
        txtIBSMUN_pDif.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSMun_pDif").Value, 2)
        txtIBSMUN_vDif.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSMun_vDif").Value, 2)
        txtIBSMUN_vDevTrib.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSMun_vDevTrib").Value, 2)

        txtIBSMUN_pRedAliq.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSMun_pRedAliq").Value, 2)
        txtIBSMUN_pAliqEfet.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSMun_pAliqEfet").Value, 2)

        ' The CBS fields follow the same layout again: rate, value, deferral rate and value,
        ' returned tax, rate reduction and effective rate.
        txtCBS_pCBS.Text = FormatNumber(DataGridView1.CurrentRow.Cells("CBS_pCBS").Value, 2)
        txtCBS_vCBS.Text = FormatNumber(DataGridView1.CurrentRow.Cells("CBS_vCBS").Value, 2)
        txtCBS_pDIF.Text = FormatNumber(DataGridView1.CurrentRow.Cells("CBS_pDif").Value, 2)
        txtCBS_vDIF.Text = FormatNumber(DataGridView1.CurrentRow.Cells("CBS_vDif").Value, 2)
        txtCBS_vDevTrib.Text = FormatNumber(DataGridView1.CurrentRow.Cells("CBS_vDevTrib").Value, 2)
        txtCBS_pRedAliq.Text = FormatNumber(DataGridView1.CurrentRow.Cells("CBS_pRedAliq").Value, 2)
        txtCBS_pAliqEfet.Text = FormatNumber(DataGridView1.CurrentRow.Cells("CBS_pAliqEfet").Value, 2)

        ' The presumed-credit code is copied as text, while its rate and value are formatted. IBS
        ' and CBS each have their own set of three boxes.
        txtIBS_cCredPres.Text = DataGridView1.CurrentRow.Cells("IBSCredPres_cCredPres").Value.ToString
        txtIBS_pCredPres.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSCredPres_pCredPres").Value, 2)
        txtIBS_vCredPres.Text = FormatNumber(DataGridView1.CurrentRow.Cells("IBSCredPres_vCredPres").Value, 2)


        txtCBS_cCredPres.Text = DataGridView1.CurrentRow.Cells("CBSCredPres_cCredPres").Value.ToString
        txtCBS_pCredPres.Text = FormatNumber(DataGridView1.CurrentRow.Cells("CBSCredPres_pCredPres").Value, 2)
        txtCBS_vCredPres.Text = FormatNumber(DataGridView1.CurrentRow.Cells("CBSCredPres_vCredPres").Value, 2)


        ' The regular-taxation fields: a CST code and classification code as text, then effective
        ' rate and value pairs for state IBS, municipal IBS and CBS.
        txtTribRegular_CSTRe.Text = DataGridView1.CurrentRow.Cells("TribRegular_CSTRe").Value.ToString
        txtTribRegular_cClassTribReg.Text = DataGridView1.CurrentRow.Cells("TribRegular_cClassTribReg").Value.ToString
        txtTribRegular_pAliqEfetRegIBSUF.Text = FormatNumber(DataGridView1.CurrentRow.Cells("TribRegular_pAliqEfetRegIBSUF").Value, 2)
        txtTribRegular_vTribRegIBSUF.Text = FormatNumber(DataGridView1.CurrentRow.Cells("TribRegular_vTribRegIBSUF").Value, 2)
        txtTribRegular_pAliqEfetRegIBSMun.Text = FormatNumber(DataGridView1.CurrentRow.Cells("TribRegular_pAliqEfetRegIBSMun").Value, 2)
        txtTribRegular_vTribRegIBSMun.Text = FormatNumber(DataGridView1.CurrentRow.Cells("TribRegular_vTribRegIBSMun").Value, 2)
        txtTribRegular_pAliqEfetRegCBS.Text = FormatNumber(DataGridView1.CurrentRow.Cells("TribRegular_pAliqEfetRegCBS").Value, 2)
        txtTribRegular_vTribRegCBS.Text = FormatNumber(DataGridView1.CurrentRow.Cells("TribRegular_vTribRegCBS").Value, 2)


        ' The item tab is shown and focus moved only after every field is filled, so the user
        ' lands on a complete item ready to edit.
        TabControl2.SelectedIndex = 1
        ItemDescrição.Focus()

    End Sub

End Class
