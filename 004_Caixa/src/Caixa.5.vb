' Builds a fiscal-coupon description in INI form from the current order and sends it through file
' commands, all in one function. The order list holds the header in item 0 (total, discount,
' number, client, notes) and the sale lines in items 1 onward. Form-level fields carry state
' between steps: order, client, address and payment lists come in, and ws_* working fields are
' reset here and reused by each line. The lines are read twice, first to total the order-wide
' discount and then to write product, ICMS, PIS and COFINS sections that share that discount.
' After the file is written, a create-and-send command is issued, its reply file is awaited, and
' on success the sale is recorded, the extract may be printed and the authorized XML is copied.
Partial Public Class Caixa
    Inherits Form

    ''' <summary>
    ''' Every exit, whether an error or a normal finish, jumps to Saida so the wait cursor is reset.
    ''' The return value is never assigned. The cpf argument only reaches ModuloSAT.cCNPJCPF.
    ''' </summary>
    Function ImprimirSATACBR(Pedido As Integer, ByVal cpf As String)
        'cpf : Recebe cpf para atribuir a propriedade cCNPJCPF da operacao ao final da desta funcao();

        If Val(CódigoDaEmpresa) = 0 Then
            ' A company code that Val reads as zero, whether blank or non-numeric, falls back to
            ' company 1 before the lookup.
            CódigoDaEmpresa = 1
        End If
        Empresa = oempresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        ' A message is shown and the receipt is not sent when the company is not found.
        If Empresa Is Nothing Then
            MsgBox("Empresa não localizada: " & CódigoDaEmpresa, MsgBoxStyle.Information)
            GoTo Saida
        End If
        ' The consumer name is fixed, and only the document number varies per call.
        ModuloSAT.cCNPJCPF = cpf
        ModuloSAT.cNomeCli = "Consumidor"

        Me.Cursor = Cursors.WaitCursor
        ' ListaDePedidos is read but never filled here, so the caller must load it before the
        ' call. Item 0 is used as the order header throughout.
        If ListaDePedidos Is Nothing Then
            MsgBox("Pedido não encontrado.", MsgBoxStyle.Critical)
            GoTo Saida
        End If
        ' Only the header total is checked here. Negative line values are handled later by
        ' skipping those lines.
        If ListaDePedidos.Item(0).valor < 0 Then
            MsgBox("Valor não pode ser negativo.", MsgBoxStyle.Critical)
            GoTo Saida
        End If
        'Para aplicar o desconto total do pedido por item, calculamos o rateio do desconto total do pedido.
        'Primeiro, verifica todos os itens de desconto, somando a quantidade e o valor total para ser 
        'apresentao no campo vDescSub
        ItensDesconto = 0
        ' These totals are reset before each run because they are form-level fields that would
        ' otherwise carry over from the previous order.
        ws_DescontoTotal = 0
        ws_lctoDesconto.Clear()
        ws_descontoTroca = 0
        If ListaDePedidos.Item(0).desconto > 0 Then
            ws_DescontoUnitário = ListaDePedidos.Item(0).desconto
        End If
        ' This is the first pass, and it only sums discount lines. A blank description is first
        ' filled from the product record so that a discount product with no typed text is still
        ' recognized. A line counts as a discount when its description contains DESCONTO in any
        ' case. Example: one line with valor -5,00 and another with valor 0 and desconto 3,50 give
        ' ws_DescontoTotal 8,50.
        For ld As Integer = 1 To (ListaDePedidos.Count - 1)
            If ListaDePedidos.Item(ld).Descrição.Trim = "" Then
                Produto = oProduto.ConsultarProdutoPorCódigo(ListaDePedidos.Item(ld).produto)
                If Not Produto Is Nothing Then ListaDePedidos.Item(ld).Descrição = Produto.estoque_descrição
            End If
            If ListaDePedidos.Item(ld).Descrição.ToUpper.Contains("DESCONTO") Then
                ItensDesconto += 1
                'Multiplica por -1 para aplicar o desconto que reduz o valor total do pedido
                'Se o vendedor não informar o percentual de desconto, calcula
                If ListaDePedidos.Item(ld).valor < 0 Then
                    ' FormatNumber rounds each partial sum to two decimals and returns text, which
                    ' is converted back on assignment.
                    ws_DescontoTotal = FormatNumber(ws_DescontoTotal + (ListaDePedidos.Item(ld).valor * -1), 2)
                ElseIf ListaDePedidos.Item(ld).desconto > 0 Then
                    ws_DescontoTotal = FormatNumber(ws_DescontoTotal + ListaDePedidos.Item(ld).desconto, 2)
                Else
                    ws_DescontoTotal = FormatNumber(ws_DescontoTotal + ListaDePedidos.Item(ld).valor, 2)
                End If
            End If
        Next ld
        ' A discount line entered with a positive value but a negative desconto could drive the
        ' sum below zero, so the total is kept non-negative.
        If ws_DescontoTotal < 0 Then
            ws_DescontoTotal = ws_DescontoTotal * -1
        End If

        'Inicia a formação do arquivo .INI
        ws_linha = "[infCFe]" & vbCrLf
        ' Each Fu_le_Meuini call reads a key from a section of the program's ini. The third
        ' argument is passed on as a length.
        ws_linha = ws_linha & "Versao = " & Fu_le_Meuini("SAT", "Versao", 10).Trim & vbCrLf
        ws_linha = ws_linha & vbCrLf
        ws_linha = ws_linha & "[Identificacao]" & vbCrLf
        ' ModoSat decides the environment. PRODUCAO takes the identification values from the ini,
        ' and any other value uses either the keys under SATSwH read by Fu_le_MeuiniACBR or fixed
        ' values.
        If Fu_le_Meuini("SAT", "ModoSat", 20).Trim.ToUpper = "PRODUCAO" Then
            ws_linha = ws_linha & "CNPJ = 00000000000000" & vbCrLf
            ws_linha = ws_linha & "signAC =" & Fu_le_Meuini("SAT", "signAC", 350).Trim & vbCrLf
            ws_linha = ws_linha & vbCrLf
        Else
            If Fu_le_Meuini("Caixa", "VerificarACBR", 3).ToUpper = "S" Then
                ws_linha = ws_linha & "CNPJ = " & Fu_le_MeuiniACBR("SATSwH", "CNPJ", 20) & vbCrLf
                ws_linha = ws_linha & "signAC = " & Fu_le_MeuiniACBR("SATSwH", "Assinatura", 350) & vbCrLf
            Else
                ws_linha = ws_linha & "CNPJ = 16716114000172" & vbCrLf
                ws_linha = ws_linha & "signAC =SGR-SAT SISTEMA DE GESTAO E RETAGUARDA Do SAT" & vbCrLf & vbCrLf
            End If
            ws_linha = ws_linha & vbCrLf
        End If
        ' The state code is the first two characters of Empresas.Ibge. That object is separate
        ' from the Empresa record loaded above.
        ws_linha = ws_linha & "cUF = " & Mid(Empresas.Ibge, 1, 2) & vbCrLf
        ' The order number is used both as cNF and as nCFe.
        ws_linha = ws_linha & "cNF = " & ListaDePedidos.Item(0).número & vbCrLf
        ws_linha = ws_linha & "nserieSAT = " & Fu_le_Meuini("SAT", "SerialSAT", 350).Trim & vbCrLf
        ws_linha = ws_linha & "nCFe = " & ListaDePedidos.Item(0).número & vbCrLf
        ws_linha = ws_linha & "dEmi = " & FormatDateTime(Today, DateFormat.ShortDate) & vbCrLf
        ws_linha = ws_linha & "hEmi = " & TimeOfDay & vbCrLf
        ' tpAmb follows the same ModoSat test as above: 1 for PRODUCAO and 2 otherwise.
        If Fu_le_Meuini("SAT", "ModoSat", 20).Trim.ToUpper = "PRODUCAO" Then
            ws_linha = ws_linha & "tpAmb = 1" & vbCrLf
        Else
            ws_linha = ws_linha & "tpAmb = 2" & vbCrLf
        End If
        ws_linha = ws_linha & "numeroCaixa = 1" & vbCrLf
        ws_linha = ws_linha & vbCrLf
        ws_linha = ws_linha & "[Emitente]" & vbCrLf
        ' In PRODUCAO mode the issuer tax numbers come from the ini. Otherwise fixed values are
        ' written, and the name and address still come from the company record.
        If Fu_le_Meuini("SAT", "ModoSat", 20).Trim.ToUpper = "PRODUCAO" Then
            ws_linha = ws_linha & "CNPJ =" & Fu_le_Meuini("SAT", "CNPJ", 50).Trim & vbCrLf
            ws_linha = ws_linha & "IE = " & Fu_le_Meuini("SAT", "InscricaoEstadual", 50).Trim & vbCrLf
            ws_linha = ws_linha & "IM =" & Fu_le_Meuini("SAT", "InscricaoMunicipal", 20).Trim & vbCrLf
            ws_linha = ws_linha & "xNome =" & Empresa.Empresa & vbCrLf
            ws_linha = ws_linha & "xFant =" & Empresa.Fantasia & vbCrLf
            ws_linha = ws_linha & "indRatISSQN = N" & vbCrLf

            ' The company Regime value fills both cRegTrib and cRegTribISSQN.
            ws_linha = ws_linha & "cRegTrib = " & Empresa.Regime & vbCrLf
            ws_linha = ws_linha & "cRegTribISSQN =" & Empresa.Regime & vbCrLf
            ws_linha = ws_linha & "xLgr =" & Empresa.Endereço.Trim & vbCrLf
            ws_linha = ws_linha & "nro =" & Empresa.Numero.Trim & vbCrLf
            ws_linha = ws_linha & "xCpl =" & Empresa.EndCobrança.Trim & " " & vbCrLf
            ws_linha = ws_linha & "xBairro =" & Empresa.Bairro.Trim & vbCrLf
            ws_linha = ws_linha & "xMun =" & Empresa.Cidade.Trim & vbCrLf
            ws_linha = ws_linha & "CEP =" & Empresa.Cep.Trim & vbCrLf
            ws_linha = ws_linha & "UF =" & Empresa.Estado.Trim & vbCrLf
        Else
            ws_linha = ws_linha & "CNPJ =11111111111111" & vbCrLf
            ws_linha = ws_linha & "IE =111111111111" & vbCrLf
            ws_linha = ws_linha & "IM =123123" & vbCrLf
            ws_linha = ws_linha & "indRatISSQN = N" & vbCrLf
            ws_linha = ws_linha & "xNome =" & Empresa.Empresa & vbCrLf
            ws_linha = ws_linha & "xFant =" & Empresa.Fantasia & vbCrLf
            ws_linha = ws_linha & "xLgr =" & Empresa.Endereço.Trim & vbCrLf
            ws_linha = ws_linha & "nro =" & Empresa.Numero.Trim & vbCrLf
            ws_linha = ws_linha & "xCpl =" & Empresa.EndCobrança.Trim & vbCrLf
            ws_linha = ws_linha & "xBairro =" & Empresa.Bairro.Trim & vbCrLf
            ws_linha = ws_linha & "xMun =" & Empresa.Cidade.Trim & vbCrLf
            ws_linha = ws_linha & "CEP =" & Empresa.Cep.Trim & vbCrLf
            ws_linha = ws_linha & "UF =" & Empresa.Estado.Trim & vbCrLf
        End If
        ws_linha = ws_linha & vbCrLf
        ws_linha = ws_linha & "[Destinatario]" & vbCrLf
        ' The client section is filled only when the header has a client code above zero and the
        ' form's Cliente field is loaded. In every other case the consumer document with the name
        ' Consumidor is used.
        If ListaDePedidos.Item(0).cliente > 0 Then
            If Cliente Is Nothing Then
                ws_linha = ws_linha & "CNPJCPF =" & cCNPJCPF & vbCrLf
                ws_linha = ws_linha & "xNome =Consumidor" & vbCrLf
                ws_linha = ws_linha & vbCrLf
            Else

                ' A client with no CNPJ/CPF on record falls back to the consumer document. A
                ' stored one is passed through EliminaPontoseBarras before writing.
                If Cliente.CgcCpf.Trim = "" Then
                    ws_linha = ws_linha & "CNPJCPF =" & cCNPJCPF & vbCrLf
                Else
                    ws_linha = ws_linha & "CNPJCPF =" & EliminaPontoseBarras(Cliente.CgcCpf) & vbCrLf
                End If
                ' The client name is cut to its first 60 characters.
                ws_linha = ws_linha & "xNome =" & Mid(Cliente.RazaoSocial, 1, 60) & vbCrLf
                ' The delivery section is written only when the form's Endereço field is loaded.
                ' An empty number becomes 0, an empty district becomes " -- ", and the district is
                ' cut to 20 characters.
                If Not Endereço Is Nothing Then
                    ws_linha = ws_linha & "[Entrega]" & vbCrLf
                    ws_linha = ws_linha & "xLgr = " & Endereço.Rua.Trim() & " " & vbCrLf
                    ws_linha = ws_linha & "nro = " & IIf(Endereço.Numero.Trim = "", "0", Endereço.Numero) & vbCrLf
                    ws_linha = ws_linha & "xCpl =" & Endereço.Complemento.Trim & vbCrLf
                    ws_linha = ws_linha & "xBairro = " & IIf(Endereço.Bairro.Trim = "", " -- ", Mid(Endereço.Bairro.Trim, 1, 20)) & vbCrLf
                    ws_linha = ws_linha & "xMun = " & Endereço.Cidade.Trim & " " & vbCrLf
                    ws_linha = ws_linha & "UF = " & Endereço.Estado & " " & vbCrLf
                    ws_linha = ws_linha & vbCrLf
                End If
            End If
        Else
            ws_linha = ws_linha & "CNPJCPF =" & cCNPJCPF & vbCrLf
            ws_linha = ws_linha & "xNome =Consumidor" & vbCrLf
            ws_linha = ws_linha & vbCrLf
        End If
        ' These running values belong to the second pass. ws_DescontoRateado changes only inside
        ' the discount branch, so with no order-wide discount it stays 0, and every tax base that
        ' subtracts it equals the item total.
        ws_totalimposto = 0
        ws_Item = 0
        ws_SomatorioDescontos = 0
        ws_DescontoRateado = 0
        ' This is the second pass, and it writes one numbered product block per sellable line. A
        ' product code missing from the catalogue stops the whole coupon, and nothing is sent.
        For lin As Integer = 1 To (ListaDePedidos.Count - 1)
            'Insere os dados do produto
            Produto = oProduto.ConsultarProdutoPorCódigo(ListaDePedidos.Item(lin).produto.Trim)
            If Produto Is Nothing Then
                MsgBox("Produto não encontrado: " & ListaDePedidos.Item(lin).produto, MsgBoxStyle.Information)
                GoTo Saida
            Else
                'Se a descrição estiver vazia, busca do cadastro de estoque
                If ListaDePedidos.Item(lin).Descrição.Trim = "" Then
                    ListaDePedidos.Item(lin).Descrição = Produto.estoque_descrição
                End If
                ' Any description containing "DESCONTO" is skipped here, as the first pass
                ' counts it. Negative value or quantity lines are
                ' skipped too. Skipped lines get no section and do not advance ws_Item.
                If ListaDePedidos.Item(lin).valor < 0 Or
                        ListaDePedidos.Item(lin).qte < 0 Or
                        ListaDePedidos.Item(lin).Descrição.Trim.ToUpper.Contains("DESCONTO") Then
                Else
                    ' ws_Item counts only the lines written, so section numbers run 001, 002 and
                    ' so on without gaps even when lines are skipped.
                    ws_Item = ws_Item + 1
                    ws_linha = ws_linha & "[Produto" & Format(ws_Item, "000") & "]" & vbCrLf
                    ws_linha = ws_linha & "cProd =" & ListaDePedidos.Item(lin).produto & vbCrLf
                    ws_linha = ws_linha & "infAdProd =" & vbCrLf
                    ' cEAN is filled only for a 13-character barcode that Ean13 accepts. Any other
                    ' barcode, including an empty one, is sent blank.
                    If Produto.estoque_CodBarras.Trim <> "" Then
                        If Produto.estoque_CodBarras.Trim.Length = 13 Then
                            If Ean13(Produto.estoque_CodBarras.Trim) Then
                                ws_linha = ws_linha & "cEAN =" & Produto.estoque_CodBarras & vbCrLf
                            Else
                                ws_linha = ws_linha & "cEAN =" & vbCrLf
                            End If
                        Else
                            ws_linha = ws_linha & "cEAN =" & vbCrLf
                        End If
                    Else
                        ws_linha = ws_linha & "cEAN =" & vbCrLf
                    End If
                    ws_linha = ws_linha & "NCM =" & Produto.NCM & vbCrLf
                    If ListaDePedidos.Item(lin).Descrição.Trim = "" Then
                        ws_linha = ws_linha & "xProd =" & Produto.estoque_descrição & vbCrLf
                    Else
                        ws_linha = ws_linha & "xProd =" & ListaDePedidos.Item(lin).Descrição & vbCrLf

                    End If

                    ' The tax rule is looked up by the product's tax-situation code, and only the
                    ' first rule returned is used. With no rule, CFOP 5102 and CST 000 are used,
                    ' ws_Regras turns False, and the ICMS, PIS and COFINS blocks below take their
                    ' no-rule branches.
                    Regras = oRegras.ConsultarRegrasPorNatureza("SAT", "F", Produto.SitTributária.Trim)
                    If Regras Is Nothing Then
                        MsgBox("Regra : " & Produto.SitTributária & " não encontrada para o produto:  " & Produto.estoque_codigo, MsgBoxStyle.Critical)
                        LInhaLog = LInhaLog & Now & " - Regra não encontrada, produto: " & Produto.estoque_codigo & vbCrLf
                        ws_linha = ws_linha & "Cfop = 5102" & vbCrLf
                        ws_Regras = False
                        ws_cfop = "5102"
                        ws_cst = "000"
                    Else
                        ws_linha = ws_linha & "Cfop = " & Regras.Item(0).cfop & vbCrLf
                        ws_Regras = True
                        ws_cfop = Regras.Item(0).cfop
                        ws_cst = Regras.Item(0).sitTributariaNfe
                    End If
                    ws_linha = ws_linha & "uCom =" & Produto.estoque_unidade & vbCrLf
                    ws_linha = ws_linha & "qCom =" & ListaDePedidos.Item(lin).qte & vbCrLf
                    ' The Replace removes the thousands separator from the formatted total. This
                    ' assumes a culture that uses a comma for decimals and a dot for grouping.
                    ' Example: qty 1 at 1234,5 formats as 1.234,50, becomes 1234,50 and reads back
                    ' as 1234,50. Under a culture that uses a dot for decimals, the dot removed
                    ' would be the decimal point.
                    ws_TotItem = FormatNumber(ListaDePedidos.Item(lin).valor * ListaDePedidos.Item(lin).qte, 2).Replace(".", "")
                    ' The header total is taken as the net amount, so adding the discount back
                    ' gives the gross amount. Each item's share follows its weight in that gross
                    ' amount. Example: net 90,00 with a discount of 10,00 gives a gross of 100,00.
                    ' An item of 60,00 weighs 60,00% and gets 6,00, and one of 40,00 gets 4,00.
                    If ws_DescontoTotal > 0 Then
                        'No sistema antigo, o desconto sempre foi dividido igualmente, agora será porporcional ao valor do pedido.
                        ws_PercRateioDesconto = FormatNumber((ws_TotItem / (ListaDePedidos.Item(0).valor + ws_DescontoTotal)) * 100, 2)
                        'Agora descobre quanto deste percentual se refere ao desconto
                        ws_DescontoRateado = FormatNumber((ws_DescontoTotal * ws_PercRateioDesconto) / 100, 2)
                        ' Rounding can make the shares miss the total by a cent. Example: a
                        ' discount of 10,00 over three items of 33,34, 33,33 and 33,33 gives 3,33
                        ' each, a sum of 9,99. The last item then gets 3,33 + 0,01 = 3,34.
                        ws_SomatorioDescontos += ws_DescontoRateado
                        ' When the running sum overshoots, this item's share is cut by the excess
                        ' and never goes below 0, so the written discounts cannot add up to more
                        ' than the total.
                        If ws_SomatorioDescontos > ws_DescontoTotal Then
                            ws_DescontoRateado = ws_DescontoRateado - (ws_SomatorioDescontos - ws_DescontoTotal)
                            If ws_DescontoRateado < 0 Then
                                ws_DescontoRateado = 0
                            End If
                        ElseIf (ListaDePedidos.Count - 1 - ItensDesconto) = ws_Item Then
                            If ws_DescontoTotal < ws_SomatorioDescontos Then
                                ws_DescontoRateado = ws_DescontoRateado + (ws_DescontoTotal - ws_SomatorioDescontos)
                                ws_SomatorioDescontos = ws_SomatorioDescontos + 0.01
                            Else
                                ws_DescontoRateado = ws_DescontoRateado + (ws_DescontoTotal - ws_SomatorioDescontos)
                                ws_SomatorioDescontos = ws_SomatorioDescontos + 0.01
                            End If
                        End If

                        ws_linha = ws_linha & "vUnCom =" & ListaDePedidos.Item(lin).valor & vbCrLf
                        ws_linha = ws_linha & "vDesc =" & ws_DescontoRateado & vbCrLf
                    Else
                        ' With no order-wide discount, a line's own positive discount is written
                        ' as is. A zero or negative one writes no vDesc key.
                        ws_linha = ws_linha & "vUnCom =" & ListaDePedidos.Item(lin).valor & vbCrLf
                        If ListaDePedidos.Item(lin).desconto > 0 Then
                            ws_linha = ws_linha & "vDesc =" & ListaDePedidos.Item(lin).desconto & vbCrLf
                        End If
                    End If
                    ws_linha = ws_linha & "indRegra = A" & vbCrLf

                    ws_linha = ws_linha & "vOutro = 0" & vbCrLf
                    ' All three cases apply the same formula: the product's tributo percent of the
                    ' item total, rounded to two decimals. Example: tributo 13,45 on 60,00 gives
                    ' 8,07.
                    Select Case Mid(Produto.SitTributária, 1, 1)
                        Case 0
                            ws_imposto = FormatNumber((Produto.tributo * ws_TotItem) / 100, 2)
                        Case 1
                            ws_imposto = FormatNumber((Produto.tributo * ws_TotItem) / 100, 2)
                        Case Else
                            ws_imposto = FormatNumber((Produto.tributo * ws_TotItem) / 100, 2)
                    End Select
                    ' ws_totalimposto adds up these per-item amounts for vCFeLei12741 in the Total
                    ' section.
                    ws_totalimposto = ws_totalimposto + ws_imposto
                    ws_linha = ws_linha & "vItem12741 =" & FormatNumber(ws_imposto, 2) & vbCrLf
                    ws_linha = ws_linha & vbCrLf
                    ' A detail-observation section is opened for every item. It only gets keys
                    ' when the product has a CEST code, and otherwise it stays empty.
                    ws_linha = ws_linha & "[ObsFiscoDet" & Format(ws_Item, "000") & "001]" & vbCrLf
                    If Produto.cest.Trim <> "" Then
                        ws_linha = ws_linha & "xCampoDet = Cod. CEST" & vbCrLf
                        ws_linha = ws_linha & "xTextoDet = " & Produto.cest & vbCrLf
                    End If


                    ws_linha = ws_linha & vbCrLf
                    ws_linha = ws_linha & "[ICMS" & Format(ws_Item, "000") & "]" & vbCrLf
                    'Mudanças no cálculo do ICMs, conforme reunião na Sefaz em 21/11/2017


                    If Empresas.Regime = "1" Then
                        ' When Empresas.Regime is 1, the first character of the CST is written as
                        ' Orig and characters 2 to 4 as CSOSN, with no base, rate or value keys.
                        ws_linha = ws_linha & "Orig =" & Mid(ws_cst, 1, 1) & vbCrLf
                        ws_linha = ws_linha & "CSOSN =" & Mid(ws_cst, 2, 3) & vbCrLf
                    Else
                        ' With a rule found, Orig is the CST's first character and CST is
                        ' characters 2 and 3. A company name containing the fixed word checked
                        ' below takes its own rate table and its own base.
                        If ws_Regras = True Then
                            ws_linha = ws_linha & "Orig =" & Mid(ws_cst, 1, 1) & vbCrLf
                            ws_linha = ws_linha & "CST =" & Mid(ws_cst, 2, 2) & vbCrLf
                            ' For that company name, only the full code 041 gives 0%. Every other
                            ' code, including 200, gives 18%.
                            If Empresa.Empresa.Contains("FORMOSA") Then
                                Select Case Regras.Item(0).sitTributariaNfe
                                    Case "200"
                                        ws_percIcms = 18
                                    Case "041"
                                        ws_percIcms = 0
                                    Case Else
                                        ws_percIcms = 18
                                End Select
                            Else
                                ' Otherwise the rate depends on the two middle characters of the
                                ' rule's CST. 40, 41, 50 and 60 give 0%, and every other value
                                ' gives 18%.
                                Select Case Mid(Regras.Item(0).sitTributariaNfe, 2, 2)
                                    Case "00"
                                        ws_percIcms = 18
                                    Case "20"
                                        ws_percIcms = 18
                                    Case "90"
                                        ws_percIcms = 18
                                    Case "40"
                                        ws_percIcms = 0
                                    Case "41"
                                        ws_percIcms = 0
                                    Case "50"
                                        ws_percIcms = 0
                                    Case "60"
                                        ws_percIcms = 0
                                    Case Else
                                        ws_percIcms = 18
                                End Select
                            End If


                            ' For that company name the base is the item total minus its discount
                            ' share, written even at a 0% rate. Example: 60,00 less 6,00 gives vBC
                            ' 54,00 and at 18% vICMS 9,72.
                            If Empresa.Empresa.Contains("FORMOSA") Then
                                ws_linha = ws_linha & "pICMS =" & ws_percIcms & vbCrLf
                                ws_linha = ws_linha & "vBC =" & ws_TotItem - ws_DescontoRateado & vbCrLf
                                ws_linha = ws_linha & "vICMS =" & ((ws_TotItem - ws_DescontoRateado) * ws_percIcms) / 100 & vbCrLf
                            Else
                                ' In this branch a positive rate uses the full item total, without
                                ' its discount share, as the base. A 0% rate writes all three
                                ' values as 0.
                                If ws_percIcms > 0 Then
                                    ws_linha = ws_linha & "pICMS =" & ws_percIcms & vbCrLf
                                    ws_linha = ws_linha & "vBC =" & ws_TotItem & vbCrLf
                                    ws_linha = ws_linha & "vICMS =" & (ws_TotItem * ws_percIcms) / 100 & vbCrLf
                                Else
                                    ws_linha = ws_linha & "pICMS =0" & vbCrLf
                                    ws_linha = ws_linha & "vBC =0" & vbCrLf
                                    ws_linha = ws_linha & "vICMS =0" & vbCrLf
                                End If
                            End If
                        Else
                            ' With no rule, the item is sent as origin 0, CST 00 at 18% on the
                            ' item total minus its discount share.
                            ws_linha = ws_linha & "Orig =0" & vbCrLf
                            ws_linha = ws_linha & "CST =00" & vbCrLf
                            ws_linha = ws_linha & "vBC =" & ws_TotItem - ws_DescontoRateado & vbCrLf
                            ws_linha = ws_linha & "pICMS =18.00" & vbCrLf
                            ws_linha = ws_linha & "vICMS =" & ((ws_TotItem - ws_DescontoRateado) * 18) / 100 & vbCrLf
                        End If
                    End If

                    ws_linha = ws_linha & vbCrLf
                    ' ICMS rates come from PIS/COFINS keys in either the Produto or Produtos
                    ' section when a tax rule was found; otherwise zero taxes are written with the
                    ' product's own CSTs. The name-check branch reads Produto, the others read Produtos,
                    ' each falling back to the other section when its own lacks the PIS key. pPIS is the
                    ' ini rate over 100: 1,65 is written as 0,0165, and vPIS on 60,00 is 0,99.
                    Dim ws_SecaoPis As String = If(Fu_le_Meuini("Produto", "PIS", 10).Trim <> "", "Produto", "Produtos")
                    ' The rate branches need both a rule and a PIS key in at least one of the two
                    ' sections. Failing either, the product's own CSTPis and CSTCofins are written
                    ' with zero amounts.
                    If ws_Regras AndAlso (Fu_le_Meuini("Produto", "PIS", 10).Trim <> "" Or
                        Fu_le_Meuini("Produtos", "PIS", 10).Trim <> "") Then
                        ' For that company name, rates apply to the item total minus its discount
                        ' share, whatever the PIS code. Example: a COFINS key of 7,6 on 54,00
                        ' gives pCOFINS 0,076 and vCOFINS 4,10.
                        If Empresa.Empresa.Contains("FORMOSA") Then
                            ws_linha = ws_linha & "[PIS" & Format(ws_Item, "000") & "]" & vbCrLf
                            ws_linha = ws_linha & "CST =" & Regras.Item(0).tipoPis & vbCrLf
                            ws_linha = ws_linha & "vBC =" & ws_TotItem - ws_DescontoRateado & vbCrLf
                            ws_linha = ws_linha & "pPIS =" & Fu_le_Meuini(ws_SecaoPis, "PIS", 10) / 100 & vbCrLf
                            ws_linha = ws_linha & "vPIS =" & FormatNumber(((ws_TotItem - ws_DescontoRateado) * Fu_le_Meuini(ws_SecaoPis, "PIS", 10)) / 100, 2) & vbCrLf
                            ws_linha = ws_linha & vbCrLf
                            ws_linha = ws_linha & "[COFINS" & Format(ws_Item, "000") & "]" & vbCrLf
                            ws_linha = ws_linha & "CST =" & Regras.Item(0).tipoCofins & vbCrLf
                            ws_linha = ws_linha & "vBC =" & ws_TotItem - ws_DescontoRateado & vbCrLf
                            ws_linha = ws_linha & "pCOFINS =" & Fu_le_Meuini(ws_SecaoPis, "COFINS", 10) / 100 & vbCrLf
                            ws_linha = ws_linha & "vCOFINS =" & FormatNumber(((ws_TotItem - ws_DescontoRateado) * Fu_le_Meuini(ws_SecaoPis, "COFINS", 10)) / 100, 2) & vbCrLf
                            ws_linha = ws_linha & vbCrLf
                        Else
                            If Fu_le_Meuini("Produtos", "PIS", 10).Trim <> "" Then ws_SecaoPis = "Produtos"

                            ' Here the rule's PIS code decides. 01 applies the ini rates to the
                            ' full item total. 06 and every other code write zero base, rate and
                            ' value with the rule's own CSTs.
                            Select Case Regras.Item(0).tipoPis
                                Case "06"
                                    ws_linha = ws_linha & "[PIS" & Format(ws_Item, "000") & "]" & vbCrLf
                                    ws_linha = ws_linha & "CST =" & Regras.Item(0).tipoPis & vbCrLf
                                    ws_linha = ws_linha & "vBC =0" & vbCrLf
                                    ws_linha = ws_linha & "pPIS =0" & vbCrLf
                                    ws_linha = ws_linha & "vPIS =0" & vbCrLf
                                    ws_linha = ws_linha & vbCrLf
                                    ws_linha = ws_linha & "[COFINS" & Format(ws_Item, "000") & "]" & vbCrLf
                                    ws_linha = ws_linha & "CST =" & Regras.Item(0).tipoCofins & vbCrLf
                                    ws_linha = ws_linha & "vBC =0" & vbCrLf
                                    ws_linha = ws_linha & "pCOFINS =0" & vbCrLf
                                    ws_linha = ws_linha & "vCOFINS =0" & vbCrLf
                                    ws_linha = ws_linha & vbCrLf
                                Case "01"
                                    ws_linha = ws_linha & "[PIS" & Format(ws_Item, "000") & "]" & vbCrLf
                                    ws_linha = ws_linha & "CST =" & Regras.Item(0).tipoPis & vbCrLf
                                    ws_linha = ws_linha & "vBC =" & ws_TotItem & vbCrLf
                                    ws_linha = ws_linha & "pPIS =" & Fu_le_Meuini(ws_SecaoPis, "PIS", 10) / 100 & vbCrLf
                                    ws_linha = ws_linha & "vPIS =" & FormatNumber((ws_TotItem * Fu_le_Meuini(ws_SecaoPis, "PIS", 10)) / 100, 2) & vbCrLf
                                    ws_linha = ws_linha & vbCrLf
                                    ws_linha = ws_linha & "[COFINS" & Format(ws_Item, "000") & "]" & vbCrLf
                                    ws_linha = ws_linha & "CST =" & Regras.Item(0).tipoCofins & vbCrLf
                                    ws_linha = ws_linha & "vBC =" & ws_TotItem & vbCrLf
                                    ws_linha = ws_linha & "pCOFINS =" & Fu_le_Meuini(ws_SecaoPis, "COFINS", 10) / 100 & vbCrLf
                                    ws_linha = ws_linha & "vCOFINS =" & FormatNumber((ws_TotItem * Fu_le_Meuini(ws_SecaoPis, "COFINS", 10)) / 100, 2) & vbCrLf
                                    ws_linha = ws_linha & vbCrLf
                                Case Else
                                    ws_linha = ws_linha & "[PIS" & Format(ws_Item, "000") & "]" & vbCrLf
                                    ws_linha = ws_linha & "CST =" & Regras.Item(0).tipoPis & vbCrLf
                                    ws_linha = ws_linha & "vBC =0" & vbCrLf
                                    ws_linha = ws_linha & "pPIS =0" & vbCrLf
                                    ws_linha = ws_linha & "vPIS =0" & vbCrLf
                                    ws_linha = ws_linha & vbCrLf
                                    ws_linha = ws_linha & "[COFINS" & Format(ws_Item, "000") & "]" & vbCrLf
                                    ws_linha = ws_linha & "CST =" & Regras.Item(0).tipoCofins & vbCrLf
                                    ws_linha = ws_linha & "vBC =0" & vbCrLf
                                    ws_linha = ws_linha & "pCOFINS =0" & vbCrLf
                                    ws_linha = ws_linha & "vCOFINS =0" & vbCrLf
                                    ws_linha = ws_linha & vbCrLf
                            End Select
                        End If
                    Else
                        ws_linha = ws_linha & "[PIS" & Format(ws_Item, "000") & "]" & vbCrLf
                        ws_linha = ws_linha & "CST =" & Produto.CSTPis & vbCrLf
                        ws_linha = ws_linha & "vBC =0" & vbCrLf
                        ws_linha = ws_linha & "pPIS =0" & vbCrLf
                        ws_linha = ws_linha & "vPIS =0" & vbCrLf
                        ws_linha = ws_linha & vbCrLf
                        ws_linha = ws_linha & "[COFINS" & Format(ws_Item, "000") & "]" & vbCrLf
                        ws_linha = ws_linha & "CST =" & Produto.CSTCofins & vbCrLf
                        ws_linha = ws_linha & "vBC =0" & vbCrLf
                        ws_linha = ws_linha & "pCOFINS =0" & vbCrLf
                        ws_linha = ws_linha & "vCOFINS =0" & vbCrLf
                        ws_linha = ws_linha & vbCrLf
                    End If
                End If

            End If
        Next lin
        ' The Total section carries only the sum of the per-item tax estimates. No goods or
        ' discount totals are written here.
        ws_linha = ws_linha & "[Total]" & vbCrLf
        ws_linha = ws_linha & "vCFeLei12741 =" & FormatNumber(ws_totalimposto, 2) & vbCrLf
        ws_linha = ws_linha & vbCrLf
        ' Payments come from the payment grid on frmFormasPagtoDireto when Caixax is Nothing, and
        ' from the Caixax list otherwise.
        If Caixax Is Nothing Then
            Dim cont As Integer = 0
            ' Grid rows are matched on the exact text in column 0, and amounts are read from
            ' column 1 as comma-decimal text.
            For Each l As DataGridViewRow In frmFormasPagtoDireto.dgvFormasPagto_Direto.Rows
                ' Rows whose amount reads 0,00 or 0 are skipped and do not advance the section
                ' number. A row with any other name that matches none of the four payment names
                ' still gets a Pagto header but no keys.
                If l.Cells(1).Value <> "0,00" AndAlso l.Cells(1).Value <> "0" Then
                    cont += 1
                    ws_linha = ws_linha & "[Pagto" & Format(cont, "000") & "]" & vbCrLf
                    If l.Cells(0).Value = "DINHEIRO" Then
                        ws_linha = ws_linha & "cMP = " &
                            "01" & vbCrLf
                        ws_linha = ws_linha & "vMP =" & FormatNumber(l.Cells(1).Value, 2).Replace(".", "") & vbCrLf
                    ElseIf l.Cells(0).Value = "CARTÃO CRÉDITO" Then
                        ws_linha = ws_linha & "cMP = " &
                            "03" & vbCrLf
                        ws_linha = ws_linha & "vMP =" & FormatNumber(l.Cells(1).Value, 2).Replace(".", "") & vbCrLf
                    ElseIf l.Cells(0).Value = "CARTÃO DÉBITO" Then
                        ws_linha = ws_linha & "cMP = " &
                            "04" & vbCrLf
                        ws_linha = ws_linha & "vMP =" & FormatNumber(l.Cells(1).Value, 2).Replace(".", "") & vbCrLf
                    ElseIf l.Cells(0).Value = "CHEQUE" Then
                        ws_linha = ws_linha & "cMP = " &
                            "02" & vbCrLf
                        ws_linha = ws_linha & "vMP =" & FormatNumber(l.Cells(1).Value, 2).Replace(".", "") & vbCrLf
                    End If
                End If
            Next
        Else 'Pagto via POS
            ' Every Caixax entry writes a section, numbered from 001 in list order, and each
            ' payment name is tested as an upper-cased substring. Order matters: credit and debit
            ' are tested before the generic card words, so a name like CARTÃO DÉBITO gets 04, and
            ' any other card name gets 03. Names that match nothing get 99.
            For rw As Integer = 0 To (Caixax.Count - 1)
                ws_linha = ws_linha & "[Pagto" & Format(rw + 1, "000") & "]" & vbCrLf
                If Caixax.Item(rw).Recebimento.ToUpper.Contains("DINHEIRO") Then
                    ws_linha = ws_linha & "cMP = " &
                            "01" & vbCrLf
                    ws_linha = ws_linha & "vMP =" & FormatNumber(Caixax.Item(rw).valor, 2).Replace(".", "") & vbCrLf
                ElseIf Caixax.Item(rw).Recebimento.ToUpper.Contains("CHEQUE") Then
                    ws_linha = ws_linha & "cMP = " &
                              "02" & vbCrLf
                    ws_linha = ws_linha & "vMP =" & FormatNumber(Caixax.Item(rw).valor, 2).Replace(".", "") & vbCrLf
                ElseIf Caixax.Item(rw).Recebimento.ToUpper.Contains("CRÉDITO") Or Caixax.Item(rw).Recebimento.ToUpper.Contains("CREDITO") Then
                    ws_linha = ws_linha & "cMP = " &
                              "03" & vbCrLf ' cartão de crédito
                    ws_linha = ws_linha & "vMP =" & FormatNumber(Caixax.Item(rw).valor, 2).Replace(".", "") & vbCrLf
                ElseIf Caixax.Item(rw).Recebimento.ToUpper.Contains("DEBITO") Or Caixax.Item(rw).Recebimento.ToUpper.Contains("DÉBITO") Then
                    ws_linha = ws_linha & "cMP = " &
                              "04" & vbCrLf '        cartão de débito 
                    ws_linha = ws_linha & "vMP =" & FormatNumber(Caixax.Item(rw).valor, 2).Replace(".", "") & vbCrLf
                ElseIf Caixax.Item(rw).Recebimento.ToUpper.Contains("CARTÃO") Or Caixax.Item(rw).Recebimento.ToUpper.Contains("CARTAO") Then
                    ws_linha = ws_linha & "cMP = " &
                              "03" & vbCrLf '        cartão de Crédito
                    ws_linha = ws_linha & "vMP =" & FormatNumber(Caixax.Item(rw).valor, 2).Replace(".", "") & vbCrLf
                ElseIf Caixax.Item(rw).Recebimento.ToUpper.Contains("BOLETO BANCÁRIO") Then
                    ws_linha = ws_linha & "cMP = " &
                              "15" & vbCrLf
                    ws_linha = ws_linha & "vMP =" & FormatNumber(Caixax.Item(rw).valor, 2).Replace(".", "") & vbCrLf

                ElseIf Caixax.Item(rw).Recebimento.ToUpper.Contains("DEPÓSITO BANCÁRIO") Then
                    ws_linha = ws_linha & "cMP = " &
                              "16" & vbCrLf
                    ws_linha = ws_linha & "vMP =" & FormatNumber(Caixax.Item(rw).valor, 2).Replace(".", "") & vbCrLf
                ElseIf Caixax.Item(rw).Recebimento.ToUpper.Contains("PIX") Then
                    ws_linha = ws_linha & "cMP = " &
                              "99" & vbCrLf
                    ws_linha = ws_linha & "vMP =" & FormatNumber(Caixax.Item(rw).valor, 2).Replace(".", "") & vbCrLf
                ElseIf Caixax.Item(rw).Recebimento.ToUpper.Contains("TRANSFERÊNCIA BANCÁRIA") Then
                    ws_linha = ws_linha & "cMP = " &
                              "18" & vbCrLf
                    ws_linha = ws_linha & "vMP =" & FormatNumber(Caixax.Item(rw).valor, 2).Replace(".", "") & vbCrLf
                ElseIf Caixax.Item(rw).Recebimento.ToUpper.Contains("PROGRAMA DE FIDELIDADE(CASHBACK)") Then
                    ws_linha = ws_linha & "cMP = " &
                              "19" & vbCrLf
                    ws_linha = ws_linha & "vMP =" & FormatNumber(Caixax.Item(rw).valor, 2).Replace(".", "") & vbCrLf
                ElseIf Caixax.Item(rw).Recebimento.ToUpper.Contains("SEM PAGAMENTO") Then
                    ws_linha = ws_linha & "cMP = " &
                              "90" & vbCrLf
                    ws_linha = ws_linha & "vMP =" & FormatNumber(Caixax.Item(rw).valor, 2).Replace(".", "") & vbCrLf
                ElseIf Caixax.Item(rw).Recebimento.ToUpper.Contains("OUTROS") Then
                    ws_linha = ws_linha & "cMP = " &
                              "99" & vbCrLf
                    ws_linha = ws_linha & "vMP =" & FormatNumber(Caixax.Item(rw).valor, 2).Replace(".", "") & vbCrLf
                Else
                    ws_linha = ws_linha & "cMP = " &
                                "99" & vbCrLf
                    ws_linha = ws_linha & "vMP =" & FormatNumber(Caixax.Item(rw).valor, 2).Replace(".", "") & vbCrLf
                End If
            Next
        End If
        ws_linha = ws_linha & vbCrLf
        ws_linha = ws_linha & "[DadosAdicionais]" & vbCrLf
        ' When ImprimirNumeroDoPedido is S, the order number is placed before the header notes in
        ' infCpl.
        If Fu_le_Meuini("SAT", "ImprimirNumeroDoPedido", 3).Trim.ToUpper = "S" Then
            ws_linha = ws_linha & "infCpl =Pedido: " & ListaDePedidos.Item(0).número & " " & ListaDePedidos.Item(0).obs & vbCrLf
        Else
            ws_linha = ws_linha & "infCpl =" & ListaDePedidos.Item(0).obs & vbCrLf
        End If
        ws_linha = ws_linha & vbCrLf
        ' The fixed message from the ini goes into xCampo, and xTexto is left blank.
        ws_linha = ws_linha & "[ObsFisco001]" & vbCrLf
        ws_linha = ws_linha & "xCampo = " & Fu_le_Meuini("SAT", "MensagemFixa", 50).Trim & vbCrLf
        ws_linha = ws_linha & "xTexto = " & vbCrLf

        ' On a write failure the message is shown and nothing is sent.
        Try
            ' The whole text built above is written in one call to App_Path()\SAT\sat.ini, which
            ' is the file named in the command below.
            LogSefaz.log(ws_linha, App_Path() & "\SAT\sat.ini")
        Catch ex As Exception
            MsgBox("Erro Gerando Arquivo Txt. " & Err.Description)
            GoTo Saida
        Finally
            ' ws_erro is cleared on every path out of this block, including the jump to Saida
            ' after a write failure.
            ws_erro = 0
        End Try
        ' The form is repainted before the blocking wait, because nothing else repaints it while
        ' this thread sleeps.
        Me.Refresh()
        NomeArquivoSat = ""
        Me.Cursor = Cursors.WaitCursor
        ws_ok = False
        Rejeição = False
        ws_função = "CriarEnviarCFe"
        ' Each command follows the same order: reset ws_ok and Rejeição, set ws_função, call
        ' LimparLog.logEvento on PathSaiNfe, write the command text to PathEntNfe, wait for
        ' PathSaiNfe to exist, then run LerLogACBR.log on it.
        LimparLog.logEvento(PathSaiNfe)
        MeuLog.log("SAT.CriarEnviarCFe(" & App_Path() & "\SAT\sat.ini)", PathEntNfe)
        ' Dir returns "" while the response file is missing. The loop runs on the form's thread
        ' and asks every 30 seconds whether to keep waiting.
        Dim espera As Integer = 0
        Do While Dir(PathSaiNfe) = ""
            Threading.Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                GoTo Saida
            End If
        Loop
        ' ws_ok, Xmotivo and ws_chave are read only after this call. A failed send shows Xmotivo,
        ' appends to LInhaLog and skips recording, printing and copying.
        LerLogACBR.log(ws_nota, PathSaiNfe)
        If ws_ok = False Then
            MsgBox(Xmotivo, MsgBoxStyle.Critical)
            LInhaLog = LInhaLog & Now & " SAT - Erro na emissão do pedido: " & Pedido & " erro: " & Xmotivo & vbCrLf
            GoTo Saida
        End If
        LimparLog.logEvento(PathSaiNfe)

        ' The saved XML is looked for under PathCFe from the other ini, in vendas\ plus a
        ' year-and-month folder of today's date. Its name is AD plus the returned key, with .xml
        ' added only when the key lacks it.
        If ws_chave.Contains(".xml") Then
            NomeArquivoSat = Fu_le_MeuiniACBR("SAT", "PathCFe", 200).Trim & "\vendas\" & Format(Year(Today), "0000") & Format(Month(Today), "00") & "\AD" & ws_chave
        Else
            NomeArquivoSat = Fu_le_MeuiniACBR("SAT", "PathCFe", 200).Trim & "\vendas\" & Format(Year(Today), "0000") & Format(Month(Today), "00") & "\AD" & ws_chave & ".xml"
        End If
        ImprimeSAT = True
        ' Printing is on by default. The operator is asked only when PerguntarImprimir is S.
        If Fu_le_Meuini("SAT", "PerguntarImprimir", 3).Trim.ToUpper = "S" Then
            If MsgBox("Cupom Gerado, deseja imprimir Cupom Fiscal ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                ImprimeSAT = False
            Else
                ImprimeSAT = True
            End If
        End If
        LInhaLog = LInhaLog & Now & " - inserindo registro no sat.mdb " & NomeArquivoSat & vbCrLf
        'ajustado para valor total, assim mantém o rateio do desconto e o relatório de cancelamentos funciona
        InserirRegistroSAT(ListaDePedidos.Item(0).valor, Pedido)

        ' The sale has already been recorded above, so declining to print or failing to print
        ' still leaves the record in place.
        If ImprimeSAT Then
            ' The print command is issued only when the saved XML is found at the path built
            ' above. Otherwise the problem is logged and shown.
            If IO.File.Exists(NomeArquivoSat) = True Then
                ws_ok = False
                Rejeição = False
                ws_função = "ImprimirExtratoVenda"
                LimparLog.logEvento(PathSaiNfe)
                MeuLog.log("SAT.ImprimirExtratoVenda(" & NomeArquivoSat & ")", PathEntNfe)
                ' This wait has no pause and no prompt, unlike the send wait, so the form stays
                ' busy until the reply file appears.
                Do While Dir(PathSaiNfe) = ""
                Loop
                LerLogACBR.log(ws_nota, PathSaiNfe)
                ' A print error is only reported and logged. The function goes on to copy the XML.
                If ws_ok = False Then
                    MsgBox(Xmotivo)
                    LInhaLog = LInhaLog & Now & " SAT - Erro ao imprimir SAT não localizado: " & Pedido & " erro: " & Xmotivo & vbCrLf
                End If
            Else
                LInhaLog = LInhaLog & Now & " - Erro ao imprimir, arquivo SAT não localizado:" & NomeArquivoSat & vbCrLf
                MsgBox("Erro ao imprimir extrato, Arquivo SAT não localizado: " & NomeArquivoSat, MsgBoxStyle.Critical)
            End If
        End If
        LimparLog.logEvento(PathSaiNfe)
        Try
            ' The copy goes to SAT/Autorizadas under PastaSistema, into a month-year folder with a
            ' two-digit month (3 becomes 03), using the same AD-plus-key name rule as above.
            If ws_chave.Contains(".xml") Then
                FileCopy(NomeArquivoSat, PastaSistema & "SAT/Autorizadas/" & Format(Today.Month, "#00") & "-" & Today.Year & "\AD" & ws_chave)
            Else
                FileCopy(NomeArquivoSat, PastaSistema & "SAT/Autorizadas/" & Format(Today.Month, "#00") & "-" & Today.Year & "\AD" & ws_chave & ".xml")
            End If

        Catch ex As Exception
            ' A copy failure is shown only. The coupon has already been sent and recorded, so
            ' nothing is undone.
            MsgBox("Erro copiando XML Autorizado para a pasta autorizadas." & Err.Description, MsgBoxStyle.Critical)
        End Try

' Saida is the single exit point, and every GoTo above lands here.
Saida:
        Me.Cursor = Cursors.Default
    End Function

End Class
