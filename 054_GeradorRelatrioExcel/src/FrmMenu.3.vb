' Turns the report chosen in ComboRelatório into a call to one report routine. Which routines
' exist, and which two-digit codes select them, depends on the keyword found in Empresa.Nome.
' Gerar_Arquivo_pdf first sets Arquivo to a timestamped path in an "arquivos" folder under
' App_Path. It then tests the company keywords in a fixed order and runs one Select Case on the
' combo's leading code. An unknown code shows "Opção inválida." and runs no routine, and a few
' codes adjust form controls or check other inputs before their routine is called.
Imports System.Data.SqlClient
Imports System.Globalization.CultureInfo


Partial Public Class FrmMenu
    Inherits System.Windows.Forms.Form

    Private Sub Gerar_Arquivo_pdf()

        ' Arquivo is reassigned on every call, before the code is validated, so it holds a new
        ' name even when no report runs. The name joins "Relatorio-", the current date and time
        ' text passed through EliminaPontoseBarras, and ".pdf".
        Arquivo = App_Path() & "\arquivos\" & "Relatorio-" & EliminaPontoseBarras(Today & TimeOfDay) & ".pdf"

        ' Keywords are matched against the uppercased name, so the company name's case does not
        ' matter. Branches are tried in order, so a name containing both "ABASTECE" and
        ' "PERSIANAS" uses only this first branch, and a name matching no keyword falls to the
        ' general list at the end.
        If Empresa.Nome.ToUpper.Contains("ABASTECE") Or Empresa.Nome.ToUpper.Contains("RENOVE") Then

            ' Mid takes up to the first two characters of the combo text, so "07 - ..." yields
            ' "07". An empty or one-character text yields "" or a single character, which matches
            ' no case and reaches Case Else.
            Select Case (Mid(ComboRelatório.Text, 1, 2))
                Case "01"
                    Call ListaFaturasAbastece()
                Case "02"
                    Call ListaFretes()
                Case "03"
                    Call ListaCustos()
                Case "04"
                    Call ListaItensNFSaída()
                Case "05"
                    Call ListaItensNFEntrada()
                Case "06"
                    Call ListaPedidosNãoEntregues()
                Case "07"
                    Call ProdutosVendasPorPeríodoExcel()
                Case "08"
                    Call GiroDeEstoque()
                Case "09"
                    Call PedidosFaltasPrazo_XLS()
                Case "10"
                    Call FenraNoImportados()
                Case "11"
                    Call PedidosNãoFaturados()
                Case "12"
                    Call PedidosNãoFaturadosSintético()
                Case "13"
                    Call RomaneioDeEntrega()
                Case "14"
                    Call SeparaçãoDiáriaPorPedido()
                Case "15"
                    Call PosiçãoDeEstoque()
                Case "16"
                    Call ListadeProdutos()
                Case "17"
                    Call ListaLocal()
                Case "18"
                    Call ListaFaturasValor()
                Case "19"
                    Call PosiçãoDeEstoqueArmazem()
                Case Else
                    MsgBox("Opção inválida.", MsgBoxStyle.Information)
                    Exit Sub
            End Select

        ElseIf Empresa.Nome.ToUpper.Contains("PERSIANAS") Then

            ' Same code extraction as above, but this company set knows only codes 01 to 04.
            Select Case (Mid(ComboRelatório.Text, 1, 2))
                Case "01"
                    Call ListaComissão()
                Case "02"
                    Call VerificarFretesExcel()
                Case "03"
                    Call ListaNotasBoletos()
                Case "04"
                    Call ListaPedidosDoPeríodoTelefonePDF()
                Case Else
                    MsgBox("Opção inválida.", MsgBoxStyle.Information)
                    Exit Sub
            End Select

        ElseIf Empresa.Nome.ToUpper.Contains("ZALDENIX") Then

            ' Codes 01 to 04 for this company. Code 04 calls ListaFaturaPDF, which the general
            ' list reaches under code 17.
            Select Case (Mid(ComboRelatório.Text, 1, 2))
                Case "01"
                    Call ZaldenixListaRecebimentosPDF()
                Case "02"
                    Call ZaldenixListaItensNotaPDF()
                Case "03"
                    Call ListaFaturaCFOPPDF()
                Case "04"
                    Call ListaFaturaPDF()
                Case Else
                    MsgBox("Opção inválida.", MsgBoxStyle.Information)
                    Exit Sub
            End Select

        ElseIf Empresa.Nome.ToUpper.Contains("GLASS") Or Empresa.Nome.ToUpper.Contains("GALVAVO") Then

            ' Only codes 03 to 10 and 12 are listed here, so 01, 02 and 11 reach the
            ' invalid-option message for these companies. Several routines share names with other
            ' lists under different codes, such as PosiçãoEstoque (01 in the general list) and
            ' PedidosNãoFaturados (11 in the first branch).
            Select Case (Mid(ComboRelatório.Text, 1, 2))
                Case "03"
                    Call ListaFaturaPorEstado()
                Case "04"
                    Call ListaFaturaLucro()
                Case "05"
                    Call ListaFaturaTransporte()
                Case "06"
                    Call PosiçãoEstoque()
                Case "07"
                    Call MovimentodeVendasResumo()
                Case "08"
                    Call MovimentodeVendasResumoMensal()
                Case "09"
                    Call MovimentodeVendas_ABC_Valor()
                Case "10"
                    Call MovimentodeVendas_ABC_QTde()
                Case "12"
                    Call PedidosNãoFaturados()
                Case Else
                    MsgBox("Opção inválida.", MsgBoxStyle.Information)
                    Exit Sub
            End Select

        Else
            ' General list, used when no company keyword matches. Code 24 has no case and goes to
            ' the invalid-option message.
            Select Case (Mid(ComboRelatório.Text, 1, 2))
                Case "01"
                    Call PosiçãoEstoque()
                Case "02"
                    Call MovimentodeVendas()
                Case "03"
                    Call MovimentodeVendasSintético()
                Case "04"
                    Call MovimentodeVendasFiltro()
                Case "05"
                    Call MovimentodeVendasResumo()
                Case "06"
                    Call MovimentodeVendasLinhaSetorMarca()
                Case "07"
                    Call MovimentodeVendasLinhaSetorMarcaSintético()
                Case "08"
                    Call TransferênciaEstoque()
                Case "09"
                    ' Code 09 chooses between two price-table routines by CheckSintético, so the
                    ' checkbox state at the moment of generating decides the output.
                    If CheckSintético.Checked = True Then
                        Call TabeladepreçosSintetica()
                    Else
                        Call tabelaPreços()
                    End If
                Case "10"
                    Call ComissãoVendasCaixa()
                Case "11"
                    Call VendasPorCliente()
                Case "12"
                    Call ListaItensNFEntrada_PDF()
                Case "13"
                    Call CaixaResumoRecebimentos()
                Case "14"
                    Call InventárioDeEstoque()
                Case "15"
                    Call Vendasporproduto()
                Case "16"
                    Call ResumoRecebimentos()
                Case "17"
                    Call ListaFaturaPDF()
                Case "18"
                    ' Code 18 hides the order-range, product, client and supplier inputs, the sort
                    ' combo, the summary checkbox, GroupBox1 and three buttons before ListaSat
                    ' runs. Nothing in this method makes them visible again.
                    Label5.Visible = False
                    Label6.Visible = False
                    Label7.Visible = False
                    Label8.Visible = False
                    Label9.Visible = False
                    txtPedidoFinal.Visible = False
                    txtPedidoInicial.Visible = False
                    txtCodpro.Visible = False
                    txtCodcli.Visible = False
                    txtCodFor.Visible = False
                    Label4.Visible = False
                    ComboOrdenar.Visible = False
                    txtDescriçãoProduto.Visible = False
                    txtDescriçãoCliente.Visible = False
                    txtNomeFor.Visible = False
                    CheckSintético.Visible = False
                    GroupBox1.Visible = False
                    Button3.Visible = False
                    Button4.Visible = False
                    Button6.Visible = False
                    Call ListaSat()
                Case "19"
                    Call ListaDespesas()
                Case "20"
                    Call MovimentodeVendasPorPedido()
                Case "21"
                    Call PedidosPorPeríodoResumo()
                Case "22"
                    ' Code 22 refuses to run while ComboTipoRelatório is empty. It focuses that
                    ' combo and leaves without calling PagamentosAgrupandoFiliais, while code 23
                    ' has no such check.
                    If ComboTipoRelatório.Text = "" Then
                        MsgBox("Selecionar tipo de relatório.", MsgBoxStyle.Information)
                        ComboTipoRelatório.Focus()
                        Exit Sub
                    End If
                    Call PagamentosAgrupandoFiliais()
                Case "23"
                    Call RecebimentosAgrupandoFiliais()
                Case "25"
                    Call PosiçãoEstoque_Gerancial()
                Case "26"
                    Call MovimentovendasPorVendedor()
                Case "27"
                    Call ListaPedidosDoPeríodoPDF()
                Case "28"
                    Call ListaSat_codBarras()
                Case "29"
                    Call ListaFaturaItensPDF()
                Case "30"
                    Call PosiçãoEstoqueMínimo()
                Case Else
                    ' Any code not matched in the general list ends here with an information
                    ' message and no report call.
                    MsgBox("Opção inválida.", MsgBoxStyle.Information)
                    Exit Sub
            End Select
        End If

    End Sub

End Class
