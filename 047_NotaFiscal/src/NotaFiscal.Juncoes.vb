' Turns an order into invoice items and keeps the invoice's referenced documents. Verifica_Cliente
' and Verifica_natureza load Cliente, Endereço, Estado and Natureza into shared fields.
' VerificarKit expands kit lines in pedidos. LerItensDoPedido reads those shared fields and the
' ws_ rate variables to compute each item's taxes, and writes one witensnota row per item through
' IncluirItemWitensNota. Recalcula_Totais then sums the item grid into the total boxes. Failures
' mostly travel through ws_erro and ws_msg rather than exceptions, so each step must be followed
' by a check of ws_erro. The FaturaRef handlers insert, update and delete references by invoice
' number and key.
Imports System.Data.OleDb

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the customer of codcli, its main address and the destination state, and shows them on
    ''' the Destinatário tab. Sets ws_erro = "1" when one of them is missing.
    ''' </summary>
    Private Sub Verifica_Cliente()
        ' The flag is cleared first so an earlier failure does not linger; every exit below sets
        ' it back to "1" before returning.
        ws_erro = 0
        Cliente = OClientes.ConsultarClientePorCódigo(codcli.Text)
        If Cliente Is Nothing Then
            MsgBox("Cliente Não Localizado: " & codcli.Text, MsgBoxStyle.Critical)
            ws_erro = "1"
            Exit Sub
        End If
        ' A missing address stops the sub with ws_erro set but without a message box, unlike the
        ' customer and state checks around it.
        Endereço = OEndereços.ConsultarEndereçoPorCódigo(codcli.Text, "")
        If Endereço Is Nothing Then
            ws_erro = "1"
            Exit Sub
        End If
        ' The state comes from the address's trimmed sigla; its AliqInterna, Icms and Margem feed
        ' the ICMS and ST calculations later.
        Estado = OEstados.ConsultarEstadoPorsigla(Trim(Endereço.Estado))
        If Estado Is Nothing Then
            MsgBox("Estado Não Localizado: " & Endereço.Estado, MsgBoxStyle.Critical)
            ws_erro = "1"
            Exit Sub
        End If
        AliqInterna = Estado.AliqInterna
        ' The box is only ever ticked here, never cleared, so a customer who is not a final
        ' consumer leaves an earlier tick as it was.
        If Cliente.ConsumidorFinal Then CheckConsumidorFinal.Checked = True

        Nomecli.Text = Cliente.RazaoSocial
        DestinatárioNumDoc.Text = Cliente.CgcCpf
        ' Pessoa "F" shows CPF; any other value, blank included, shows CNPJ.
        DestinatárioTipoDoc.Text = If(Cliente.Pessoa = "F", "CPF", "CNPJ")
        DestinatárioIE.Text = Cliente.Rg_inscr
        ' The NF-e address wins whenever it holds non-blank text; otherwise the general e-mail is
        ' used, and the chosen one is trimmed.
        DestinatárioEmail.Text = If(Trim(Cliente.emailNfe) <> "", Cliente.emailNfe, Cliente.Email).Trim
        DestinatárioSuframa.Text = Cliente.suframa
        DestinatárioRua.Text = Endereço.Rua
        DestinatárioNúmero.Text = Endereço.Numero
        DestinatárioComplemento.Text = Endereço.Complemento
        DestinatárioBairro.Text = Endereço.Bairro
        DestinatárioCidade.Text = Endereço.Cidade
        DestinatárioCep.Text = Endereço.CEP
        DestinatárioEstado.Text = Endereço.Estado
        DestinatárioIBGE.Text = Endereço.CodMunicípio
    End Sub

    ''' <summary>
    ''' Loads the nature of operation chosen in ComboNatureza. Sets ws_erro = 1 when it is not found.
    ''' </summary>
    Private Sub Verifica_natureza()
        ' The lookup uses the trimmed text of the combo, so the combo must show a stored
        ' description for the nature to be found.
        Natureza = ONatureza.ConsultarNaturezaPorDescrição(Trim(ComboNatureza.Text))
        If Natureza Is Nothing Then
            MsgBox("Natureza Não Encontrada: " & ComboNatureza.Text, MsgBoxStyle.Critical)
            ws_erro = 1
            Exit Sub
        End If
        ' On success ws_erro is not touched, so an error left by an earlier step stays set.
        ws_CalcularIcms = Natureza.CalcularIcms
        ws_IcmsSobreIpi = Natureza.IcmsSobreIPI
    End Sub

    ''' <summary>
    ''' Opens the kits of the order: each item whose product has kit rows is replaced in pedidos by
    ''' its components (quantity times the kit quantity, at the kit value). Sets AchouKit.
    ''' </summary>
    Private Sub VerificarKit()
        ' Both are reset on each run; KitPro ends up listing the product of every kit line that
        ' was opened.
        AchouKit = False
        KitPro.Clear()
        Dim próximo As Integer = 0
        For Each Ped In ListaPedidos
            If Ped.lançamento > próximo Then próximo = Ped.lançamento
        Next
        ' The loop runs over a copy, and ListaPedidos itself is not changed here. Only the pedidos
        ' table changes, so the list still holds the kit lines afterwards.
        For Each Ped In ListaPedidos.ToList()
            If Ped.lançamento = 0 Then Continue For
            ListaKit = OKit.ConsultarKitPorCódigo(Trim(Ped.produto))
            ' A product with no kit rows comes back as Nothing and stays in the order as it is.
            If ListaKit Is Nothing Then Continue For
            AchouKit = True
            KitPro.Add(Ped.produto)
            ' One connection serves all inserts of this kit and the delete of its line, with no
            ' transaction. If an insert throws, the Catch shows the message and the delete below
            ' is not reached, so the kit line stays beside the components already inserted.
            Conexao = New OleDbConnection(ConnectionString)
            Try
                Conexao.Open()
                For Each componente In ListaKit
                    próximo += 1
                    ' The product is read only for its description; a component with no product
                    ' record uses its own code as description.
                    Dim ProdutoKit As Model.Produtos = OProdutos.ConsultarProdutoPorCódigo(Trim(componente.Item))
                    MySql = "insert into pedidos (número,lançamento,produto,descrição,qte,valor,desconto,cliente,vendedor,condição,transporte,formapagto,faturar,faltas,faturado,statuspedido,numnota,data)"
                    ' The literal zeros fill desconto, faltas and faturado. The 15 question marks
                    ' bind by position to the 15 AddWithValue calls below, so their order must
                    ' match the column list.
                    MySql &= " values (?,?,?,?,?,?,0,?,?,?,?,?,?,0,0,?,?,?)"
                    cmd = New OleDbCommand(MySql, Conexao)
                    cmd.Parameters.AddWithValue("?", Ped.número)
                    cmd.Parameters.AddWithValue("?", próximo)
                    cmd.Parameters.AddWithValue("?", componente.Item)
                    cmd.Parameters.AddWithValue("?", If(ProdutoKit Is Nothing, componente.Item, ProdutoKit.estoque_descrição))
                    ' The component's quantity is the line quantity times the per-kit quantity: 2
                    ' kits of a component with Qtde 3 give qte 6. Its price is the component's own
                    ' Valor, not a share of the kit price.
                    cmd.Parameters.AddWithValue("?", Ped.qte * componente.Qtde)
                    cmd.Parameters.AddWithValue("?", componente.Valor)
                    cmd.Parameters.AddWithValue("?", Ped.cliente)
                    cmd.Parameters.AddWithValue("?", Ped.vendedor)
                    cmd.Parameters.AddWithValue("?", Ped.Condição)
                    cmd.Parameters.AddWithValue("?", Ped.Transporte)
                    cmd.Parameters.AddWithValue("?", Ped.FormaPagto)
                    ' faturar receives the same quantity as qte.
                    cmd.Parameters.AddWithValue("?", Ped.qte * componente.Qtde)
                    ' Null status and invoice number are sent as empty text rather than Nothing.
                    cmd.Parameters.AddWithValue("?", If(Ped.StatusPedido, ""))
                    cmd.Parameters.AddWithValue("?", If(Ped.NumNota, ""))
                    cmd.Parameters.AddWithValue("?", Ped.data)
                    cmd.ExecuteNonQuery()
                Next
                ' The kit line is deleted only after all its components are in, matched by order
                ' number and its original lançamento.
                MySql = "delete from pedidos where número=? and lançamento=?"
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("?", Ped.número)
                cmd.Parameters.AddWithValue("?", Ped.lançamento)
                cmd.ExecuteNonQuery()
                ' The user name is padded with spaces to 20 characters, and Math.Max stops the pad
                ' from going negative for longer names. The line goes to LogNFeXML.dat under the
                ' application path.
                MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Kit aberto: " & Ped.produto & " Pedido: " & Ped.número), App_Path() & "LogNFeXML.dat")
            Catch ex As Exception
                MsgBox("Erro Abrindo Itens do Kit: " & Ped.produto & " " & Err.Description, MsgBoxStyle.Critical)
            Finally
                ' The connection is closed only if it is open, because Open itself may have been
                ' what failed.
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Takes the payment form of the order (pedidos.FormaPagto) and selects the NF-e payment type
    ''' whose text holds its description.
    ''' </summary>
    Private Sub VerificarFormaPagtoNoPedido()
        ' Only the first order line's FormaPagto is read, so ListaPedidos must hold at least one
        ' line.
        FormaPagto = OFormaPagto.ConsultarFormaPagtoPorCódigo(ListaPedidos(0).FormaPagto)
        ' An unknown code leaves the combo's current selection as it was.
        If FormaPagto Is Nothing Then Exit Sub
        For i As Integer = 0 To ComboFormaPagto.Items.Count - 1
            ' The match is a case-insensitive substring test and the first hit wins; a description
            ' found inside two items selects the earlier one.
            If ComboFormaPagto.Items(i).ToString.ToUpper.Contains(Trim(FormaPagto.DescriçãoPagto).ToUpper) Then
                ComboFormaPagto.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes every item of the order, from index Lançamento on, with its taxes into witensnota.
    ''' The FRETE and DESCONTO lines are left out, as LerTotalDoPedido does. On a missing product,
    ''' NCM or rule it sets ws_erro = 1 with ws_msg and NCM_NãoLocalizado.
    ''' </summary>
    Sub LerItensDoPedido(ByVal Lançamento As Integer)
        Dim x As Integer
        Dim Itens As New List(Of Integer)

        ' Lançamento is a list index, not the pedidos column, and lines before it are not written.
        For x = Lançamento To ListaPedidos.Count - 1
            ' "Frete CIF" is skipped because FRETE appears anywhere in it, but "Desconto especial"
            ' is written, because only the exact text DESCONTO (after trimming and upper-casing)
            ' is left out.
            Dim descrição As String = UCase(Trim(ListaPedidos(x).Descrição))
            If descrição.Contains("FRETE") Or descrição = "DESCONTO" Then Continue For
            Itens.Add(x)
        Next
        ' QuantidadeItens counts only the kept lines.
        QuantidadeItens = Itens.Count
        ' The counter is raised before the product and NCM checks, so a line skipped for its NCM
        ' still uses up a seq number.
        ws_contador = 0
        ' These totals are cleared here, but this loop never adds to them; Recalcula_Totais
        ' rebuilds them from the grid.
        vIBSUFTotal = 0 : vIBSMunTotal = 0 : vCBSTotal = 0

        For Each x In Itens
            Dim Pedido As Model.Pedidos = ListaPedidos(x)
            ws_contador += 1
            Produto = OProdutos.ConsultarProdutoPorCódigo(Trim(Pedido.produto))
            ' A missing product ends the whole sub at once, and rows already written stay in
            ' witensnota.
            If Produto Is Nothing Then
                ws_msg = "Produto Não Encontrado: " & Trim(Pedido.produto)
                ws_erro = 1
                Exit Sub
            End If
            Syneza = OSyneza.ConsultarSynezaPorDescrição(Trim(Produto.NCM))
            ' A missing NCM does not stop the loop. Each such item is added under a heading
            ' written only once, and ws_erro stays 1 after the loop, so the full list is known at
            ' the end.
            If Syneza Is Nothing OrElse Syneza.Descricao Is Nothing Then
                If Trim(NCM_NãoLocalizado) = "" Then
                    NCM_NãoLocalizado = "Atenção! NCMs Não Localizados em Catálogo/Syneza Produtos." & vbNewLine
                End If
                NCM_NãoLocalizado += "Item: " + Produto.estoque_codigo + " - " + Produto.NCM + vbNewLine
                ws_msg = "Verificar Classificação Fiscal dos Produtos."
                ws_erro = 1
                Continue For
            End If

            ' The converted price is rounded first and the total is taken from the rounded price:
            ' a price of 12.346 at rate 1 becomes 12.35, and qte 3 gives 37.05.
            ws_valor = FormatNumber(Pedido.valor * ws_moeda, 2)
            ws_total = FormatNumber(Pedido.qte * ws_valor, 2)

            ws_rateioFrete = 0
            ws_RateioDesconto = 0
            ' Both shares are zeroed first, so an item never inherits the previous item's shares
            ' when the boxes are zero.
            If Val(Frete.Text) > 0 Then
                If FaturarParcial Then calcularFreteFaturarParcial(ws_total) Else calcularFrete(ws_total)
            End If
            If Val(Descontos.Text) > 0 Then calcularDesconto(ws_total)

            ws_PerIpi = 0 : ws_BaseIpi = 0 : ws_ValIpi = 0
            ' IPI applies only when the nature's text is "True" and the NCM has a positive rate.
            ' Its base is the bare item total, without freight, so 200.00 at 10% gives 20.00.
            If Natureza.CalcularIPI = "True" And Syneza.Ipi > 0 Then
                ws_PerIpi = Syneza.Ipi
                ws_BaseIpi = ws_total
                ws_ValIpi = FormatNumber(ws_BaseIpi * ws_PerIpi / 100, 2)
            End If

            ' ST, DIFAL and FCP values are cleared for each item, and the CSTs start from the
            ' product's own values before the rule step runs.
            ws_baseIcmsSubst = 0 : ws_valorIcmsSubst = 0 : ws_PercIcmsSubst = 0
            ws_dificms = 0 : vBCUFDest = 0 : vICMSUFDest = 0 : vICMSUFRemet = 0 : vFCPUFDest = 0
            ws_CSTPis = Produto.CstPis : ws_CSTCofins = Produto.CstCofins : ws_CSTIPI = Produto.SitTribIpi
            ws_sitTribNfe = Produto.SitTributária
            ' Rule (CFOP, CST, PIS/COFINS) and the item's own ICMS.
            If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()
            ' ws_erro may already be 1 from an earlier NCM miss, so this test then also ends the
            ' loop at the next item that gets here.
            VerificarRegrasAbastece(ws_total)
            If ws_erro = 1 Then Exit Sub
            If Natureza.CalcularICMSST Then Ajustar_Situação_Tributária(ws_total)
            ' DIFAL is computed only for interstate sales to a natural person or to a customer
            ' marked as final consumer. DiferençaICMS shows the last such item's value, not a sum.
            If Trim(Endereço.Estado) <> Empresas.Estado.Trim And (Cliente.Pessoa = "F" Or CheckConsumidorFinal.Checked) Then
                calcular_Icms_ST_Difal_PorDentro(ws_total)
                DiferençaICMS.Text = FormatNumber(ws_dificms, 2)
            End If

            ws_valpis = 0 : ws_Valcofins = 0
            ' The PIS/COFINS base is the item total less its discount share: 500.00 − 20.00 =
            ' 480.00, which at 1.65% gives a PIS of 7.92.
            ws_Basepis = ws_total - ws_RateioDesconto
            If Natureza.calcularPis And ws_CobrarPis Then
                ' The rate is read from the ini for every item. The comma is turned into a dot
                ' because Val only takes a dot as the decimal separator, so "7,6" becomes 7.6.
                ws_percPis = Val(Fu_le_Meuini("NotaFiscal", "pis", 10).Replace(",", "."))
                ws_valpis = FormatNumber(ws_Basepis * ws_percPis / 100, 2)
            End If
            If Natureza.calcularCofins And ws_cobrarCofins Then
                ws_perCofins = Val(Fu_le_Meuini("NotaFiscal", "cofins", 10).Replace(",", "."))
                ws_Valcofins = FormatNumber(ws_Basepis * ws_perCofins / 100, 2)
            End If

            vIBSUF = 0 : vIBSMun = 0 : vCBS = 0
            ' IBS and CBS use the plain item total, without the freight or discount shares, at
            ' rates that must be set before this sub runs.
            If Natureza.CalcularIBSCBS Then
                vIBSUF = FormatNumber(ws_total * pIBSUF / 100, 2)
                vIBSMun = FormatNumber(ws_total * pIBSMun / 100, 2)
                vCBS = FormatNumber(ws_total * pCBS / 100, 2)
            End If

            ' The keys are witensnota column names and IncluirItemWitensNota builds its INSERT
            ' from them, so a key added here needs a matching column.
            Dim campos As New Dictionary(Of String, Object) From {
                {"Código", Produto.estoque_codigo}, {"Descrição", Trim(Pedido.Descrição)}, {"Un", Produto.estoque_unidade},
                {"Qtde", Pedido.qte}, {"Unitário", ws_valor}, {"Total", ws_total},
                {"BaseIcms", ws_BaseIcms}, {"PercIcms", ws_PercIcms}, {"ValIcms", ws_ValIcms},
                {"BaseIpi", ws_BaseIpi}, {"PerIpi", ws_PerIpi}, {"ValIpi", ws_ValIpi},
                {"SitTributária", ws_sitTribNfe}, {"CFOP", ws_cfop}, {"Classificação", Produto.NCM},
                {"BaseIcmsSubst", ws_baseIcmsSubst}, {"PercIcmsSubst", ws_PercIcmsSubst}, {"ValorIcmsSubst", ws_valorIcmsSubst},
                {"MargemIcmsSubst", Estado.Margem}, {"ValPis", ws_valpis}, {"ValCofins", ws_Valcofins},
                {"RateioFrete", ws_rateioFrete}, {"seq", ws_contador}, {"PedidoCompra", Pedido.SeuPedido}, {"ItemCompra", Pedido.ItemCompra},
                {"RateioDesconto", ws_RateioDesconto}, {"RateioDespesas", 0}, {"DifIcms", ws_dificms},
                {"vBCUFDest", vBCUFDest}, {"vICMSUFDest", vICMSUFDest}, {"vICMSUFRemet", vICMSUFRemet}, {"vFCPUFDest", vFCPUFDest},
                {"CEST", Produto.CEST}, {"InfAdicional", ""}, {"CSTPis", ws_CSTPis}, {"CSTCofins", ws_CSTCofins}, {"SitTribIpi", ws_CSTIPI},
                {"imposto", Ws_impostoIBPT}, {"pIPIDevolvido", 0}, {"vIPIDevolvido", 0},
                {"vBCFCPSTRet", vBCFCPSTRet}, {"vFCPSTRet", vFCPSTRet}, {"vBCFCPST", vBCFCPST}, {"vFCPST", vFCPST}, {"pFCPST", pFCPST},
                {"IBSCBS_CST", Produto.IBS_CST}, {"IBSCBS_cClassTrib", Produto.IBS_cClassTrib}, {"IBSCBS_vBC", If(Natureza.CalcularIBSCBS, ws_total, 0)},
                {"IBSUF_pIBSUF", pIBSUF}, {"IBSUF_vIBSUF", vIBSUF}, {"IBSMun_pIBSMun", pIBSMun}, {"IBSMun_vIBSMun", vIBSMun},
                {"CBS_pCBS", pCBS}, {"CBS_vCBS", vCBS}}
            ' A failed insert sets ws_erro and ws_msg but does not stop the loop.
            IncluirItemWitensNota(campos)
            ' Ws_TotalimpostoIBPT is not cleared in this sub, so it keeps growing over calls until
            ' something resets it.
            Ws_TotalimpostoIBPT += Ws_impostoIBPT
        Next
    End Sub

    ''' <summary>
    ''' Inserts one row into witensnota (the user's own WitensNota file) with the columns given.
    ''' </summary>
    Private Sub IncluirItemWitensNota(campos As Dictionary(Of String, Object))
        ' The IBS/CBS detail the item tab shows: 0 when not given.
        For Each Coluna In {"IBSUF_pDif", "IBSUF_vDif", "IBSUF_vDevTrib", "IBSUF_pRedAliq", "IBSUF_pAliqEfet", "IBSMun_pDif", "IBSMun_vDif",
                            "IBSMun_vDevTrib", "IBSMun_pRedAliq", "IBSMun_pAliqEfet", "CBS_pDif", "CBS_vDif", "CBS_vDevTrib", "CBS_pRedAliq",
                            "CBS_pAliqEfet", "IBSCredPres_cCredPres", "IBSCredPres_pCredPres", "IBSCredPres_vCredPres", "CBSCredPres_cCredPres",
                            "CBSCredPres_pCredPres", "CBSCredPres_vCredPres", "TribRegular_pAliqEfetRegIBSUF", "TribRegular_vTribRegIBSUF",
                            "TribRegular_pAliqEfetRegIBSMun", "TribRegular_vTribRegIBSMun", "TribRegular_pAliqEfetRegCBS", "TribRegular_vTribRegCBS"}
            ' Only absent keys are filled, so values the caller gave are kept; the caller's own
            ' dictionary is changed by this.
            If Not campos.ContainsKey(Coluna) Then campos(Coluna) = 0
        Next
        ' Each row opens and closes its own connection to the user's witensnota file.
        ConexaoWitensNota = New OleDbConnection(ConnectionStringWitensNota)
        ' Column names and question marks come from the same Keys, and Values enumerates in that
        ' same order, which keeps each parameter against its column. Three keys A, B and C give
        ' "insert into witensnota (A,B,C) values (?,?,?)".
        MySql = "insert into witensnota (" & String.Join(",", campos.Keys) & ") values (" & String.Join(",", campos.Keys.Select(Function(c) "?")) & ")"
        cmd = New OleDbCommand(MySql, ConexaoWitensNota)
        For Each valor In campos.Values
            ' Nothing values go in as empty text.
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            ConexaoWitensNota.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ws_msg = "Erro Gravando Itens da Nota: " & Err.Description
            ' A failure is reported only through ws_msg and ws_erro, with no message box.
            ws_erro = 1
        Finally
            ConexaoWitensNota.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sums the item grid into the total boxes and the invoice totals that the save writes to
    ''' fatura. The total is products + IPI + ICMS ST + FCP ST + freight + expenses - discount.
    ''' </summary>
    Private Sub Recalcula_Totais()
        ' The locals start at 0 on every call, and the shared totals are cleared explicitly below.
        Dim Produtos, BIcms, VIcms, BIpi, VIpi, BSt, VSt, Ibpt, IpiDevolvido As Decimal
        TotalvBCUFDest = 0 : TotalvICMSUFDest = 0 : TotalvICMSUFRemet = 0 : TotalvFCPUFDest = 0
        TotalvBCUFRet = 0 : TotalvICMSUFRet = 0 : TotalvBCFCPST = 0 : TotalvFCPST = 0
        vIBSUFTotal = 0 : vIBSMunTotal = 0 : vCBSTotal = 0
        For Each r As DataGridViewRow In DataGridView1.Rows
            ' The grid's blank new row is not summed.
            If r.IsNewRow Then Continue For
            Produtos += ValorDaCélula(r, "Vr Total")
            BIcms += ValorDaCélula(r, "Base Icms")
            VIcms += ValorDaCélula(r, "Vr Icms")
            BIpi += ValorDaCélula(r, "Base IPI")
            VIpi += ValorDaCélula(r, "Vr Ipi")
            BSt += ValorDaCélula(r, "B Icms ST")
            VSt += ValorDaCélula(r, "Vr Icms ST")
            Ibpt += ValorDaCélula(r, "IBPT")
            IpiDevolvido += ValorDaCélula(r, "vIPIDevolvido")
            TotalvBCUFDest += ValorDaCélula(r, "vBCUFDest")
            TotalvICMSUFDest += ValorDaCélula(r, "vICMSUFDest")
            TotalvICMSUFRemet += ValorDaCélula(r, "vICMSUFRemet")
            TotalvFCPUFDest += ValorDaCélula(r, "vFCPUFDest")
            TotalvBCUFRet += ValorDaCélula(r, "vBCFCPSTRet")
            TotalvICMSUFRet += ValorDaCélula(r, "vFCPSTRet")
            TotalvBCFCPST += ValorDaCélula(r, "vBCFCPST")
            TotalvFCPST += ValorDaCélula(r, "vFCPST")
            vIBSUFTotal += ValorDaCélula(r, "IBSUF_vIBSUF")
            vIBSMunTotal += ValorDaCélula(r, "IBSMun_vIBSMun")
            vCBSTotal += ValorDaCélula(r, "CBS_vCBS")
        Next
        ValorProdutos.Text = FormatNumber(Produtos, 2)
        BaseIcms.Text = FormatNumber(BIcms, 2)
        ValorIcms.Text = FormatNumber(VIcms, 2)
        BaseIpi.Text = FormatNumber(BIpi, 2)
        ValorIpi.Text = FormatNumber(VIpi, 2)
        BaseIcmsST.Text = FormatNumber(BSt, 2)
        ValorIcmsST.Text = FormatNumber(VSt, 2)
        txtTotIBPT.Text = FormatNumber(Ibpt, 2)
        txtTOTIpiDevolvido.Text = FormatNumber(IpiDevolvido, 2)
        TxtICMSUFDestino.Text = FormatNumber(TotalvICMSUFDest, 2)
        TxtICMSUFOrigem.Text = FormatNumber(TotalvICMSUFRemet, 2)
        TxtFCPDest.Text = FormatNumber(TotalvFCPUFDest, 2)
        ' Blank boxes are set to 0,00 first so that CDec below does not fail on empty text.
        If Trim(Frete.Text) = "" Then Frete.Text = FormatNumber(0, 2)
        If Trim(Despesas.Text) = "" Then Despesas.Text = FormatNumber(0, 2)
        If Trim(Descontos.Text) = "" Then Descontos.Text = FormatNumber(0, 2)
        ' Products 1,000.00 + IPI 50.00 + ST 30.00 + FCP ST 2.00 + freight 20.00 + expenses 0 −
        ' discount 10.00 = 1,092.00. Own ICMS, DIFAL and IBS/CBS are not added.
        ws_totalnf = Produtos + VIpi + VSt + TotalvFCPST + CDec(Frete.Text) + CDec(Despesas.Text) - CDec(Descontos.Text)
        TotalDaNota.Text = FormatNumber(ws_totalnf, 2)
    End Sub

    ''' <summary>The value of a grid cell as a number; blank and null cells count as 0.</summary>
    Private Function ValorDaCélula(linha As DataGridViewRow, coluna As String) As Decimal
        ' The cell lookup throws when the grid has no column of that name, so every name
        ' Recalcula_Totais asks for must exist.
        Dim valor = linha.Cells(coluna).Value
        ' Non-numeric text counts as 0 too, so "abc" gives 0, while numeric text is converted by
        ' CDec under the current culture.
        If IsDBNull(valor) OrElse valor Is Nothing OrElse Not IsNumeric(valor) Then Return 0
        Return CDec(valor)
    End Function

    ''' <summary>
    ''' Whether the invoice holds what the save needs: customer, nature of operation and items.
    ''' </summary>
    Private Function VerificarInformaçõesdaNota() As Boolean
        ' Val reads only the leading number of codcli, so "0" or letters fail. When the grid
        ' allows adding rows, Rows.Count includes the new row that Recalcula_Totais skips.
        Return Val(codcli.Text) > 0 And Trim(ComboNatureza.Text) <> "" And DataGridView1.Rows.Count > 0
    End Function

    ''' <summary>
    ''' Loads the saved invoice NúmeroDaNota into the form: header, customer, nature, its items
    ''' (copied into witensnota) and its instalments.
    ''' </summary>
    Private Sub AbrirNotaFiscal()
        ' Besides ws_erro, a missing invoice also clears ws_botão.
        Fatura = OFatura.ConsultarFaturaPorNúmero(Trim(NúmeroDaNota.Text))
        If Fatura Is Nothing Then
            MsgBox("Nota Fiscal Não Localizada: " & NúmeroDaNota.Text, MsgBoxStyle.Critical)
            ws_erro = 1
            ws_botão = ""
            Exit Sub
        End If
        Natureza = ONatureza.ConsultarNaturezaPorCódigo(Fatura.Natureza)
        ' CarregarCombos is True only while the nature combo text is being set. If the code is not
        ' found, the combo keeps its previous text.
        CarregarCombos = True
        If Natureza IsNot Nothing Then ComboNatureza.Text = Natureza.Descrição
        CarregarCombos = False
        codcli.Text = Fatura.Cliente
        ' The customer, address and state are reloaded here; if one is missing the open stops with
        ' only the nature already shown.
        Verifica_Cliente()
        If ws_erro = "1" Then Exit Sub
        ' ListaPedidos is replaced by the invoice's order, so later steps that read it see this
        ' order.
        ListaPedidos = OPedidos.ConsultarPedido(Fatura.Pedido)
        NumPedido.Text = Fatura.Pedido
        DataEmissão.Value = Fatura.Emissão
        Mensagem.Text = Fatura.Obs
        Frete.Text = FormatNumber(Fatura.Frete, 2)
        Despesas.Text = FormatNumber(Fatura.Despesa, 2)
        Descontos.Text = FormatNumber(Fatura.Desconto, 2)
        Quantidade.Text = Fatura.QteVolume
        ComboEmbalagem.Text = Fatura.EspécieVolume
        Marca.Text = Fatura.MarcaVolume
        NúmeroVolume.Text = Fatura.NúmeroVolume
        PesoBruto.Text = Fatura.PesoBruto
        PesoLiquido.Text = Fatura.PesoLiquido
        TxtSinal.Text = FormatNumber(Fatura.Sinal, 2)
        TxtSaldo.Text = FormatNumber(Fatura.Saldo, 2)
        ' The transport fields are filled only when the carrier is found; otherwise they keep what
        ' was already on screen.
        Transporte = OTransporte.ConsultarTransportePorCódigo(Fatura.Transportadora)
        If Transporte IsNot Nothing Then
            ComboTransportadora.Text = Transporte.Empresa
            TranspCódigo.Text = Transporte.código
            TranspCNPJ.Text = Transporte.cgc
            TranspEndereço.Text = Transporte.endereço
            TranspCidade.Text = Transporte.cidade
            TranspUF.Text = Transporte.estado
        End If
        CondPagto = OCondPagto.ConsultarCondiçãoPorCódigo(Fatura.Condição)
        If CondPagto IsNot Nothing Then ComboCondPagto.Text = CondPagto.descrição

        ' The saved items are written into witensnota through the same insert and column names as
        ' a new invoice. The saved discount goes into RateioDesconto.
        ListaItensNota = OItensNota.ConsultarItensNota(Trim(NúmeroDaNota.Text))
        If ListaItensNota IsNot Nothing Then
            For Each ItemNota In ListaItensNota
                IncluirItemWitensNota(New Dictionary(Of String, Object) From {
                    {"Código", ItemNota.Código}, {"Descrição", ItemNota.Descrição}, {"Un", ItemNota.Un}, {"Qtde", ItemNota.Qtde},
                    {"Unitário", ItemNota.Unitário}, {"Total", ItemNota.Total}, {"BaseIcms", ItemNota.BaseIcms}, {"PercIcms", ItemNota.PercIcms},
                    {"ValIcms", ItemNota.ValIcms}, {"BaseIpi", ItemNota.BaseIpi}, {"PerIpi", ItemNota.PerIpi}, {"ValIpi", ItemNota.ValIpi},
                    {"SitTributária", ItemNota.Sittributária}, {"CFOP", ItemNota.cfop}, {"Classificação", ItemNota.Classificação},
                    {"BaseIcmsSubst", ItemNota.BaseIcmsSubst}, {"PercIcmsSubst", ItemNota.PercIcmsSubst}, {"ValorIcmsSubst", ItemNota.ValorIcmsSubst},
                    {"MargemIcmsSubst", ItemNota.MargemIcmsSubst}, {"ValPis", ItemNota.ValPis}, {"ValCofins", ItemNota.ValCofins},
                    {"RateioFrete", ItemNota.rateioFrete}, {"seq", ItemNota.seq}, {"PedidoCompra", ItemNota.PedidoCompra}, {"ItemCompra", ItemNota.ItemCompra},
                    {"RateioDesconto", ItemNota.desconto}, {"RateioDespesas", ItemNota.RateioDespesas}, {"DifIcms", ItemNota.DifICMS},
                    {"vBCUFDest", ItemNota.vBCUFDest}, {"vICMSUFDest", ItemNota.vICMSUFDest}, {"vICMSUFRemet", ItemNota.vICMSUFRemet},
                    {"vFCPUFDest", ItemNota.vFCPUFDest}, {"CEST", ItemNota.CEST}, {"InfAdicional", ItemNota.InfAdicional},
                    {"CSTPis", ItemNota.CSTPis}, {"CSTCofins", ItemNota.CSTCofins}, {"SitTribIpi", ItemNota.SitTribIpi}, {"imposto", ItemNota.Imposto},
                    {"pIPIDevolvido", ItemNota.pIPIDevolvido}, {"vIPIDevolvido", ItemNota.vIPIDevolvido}, {"vBCFCPSTRet", ItemNota.vBCFCPSTRet},
                    {"vFCPSTRet", ItemNota.vFCPSTRet}, {"vBCFCPST", ItemNota.vBCFCPST}, {"vFCPST", ItemNota.vFCPST}, {"pFCPST", ItemNota.pFCPST},
                    {"IBSCBS_CST", ItemNota.IBSCBS_CST}, {"IBSCBS_cClassTrib", ItemNota.IBSCBS_cClassTrib}, {"IBSCBS_vBC", ItemNota.IBSCBS_vBC},
                    {"IBSUF_pIBSUF", ItemNota.IBSUF_pIBSUF}, {"IBSUF_vIBSUF", ItemNota.IBSUF_vIBSUF}, {"IBSMun_pIBSMun", ItemNota.IBSMun_pIBSMun},
                    {"IBSMun_vIBSMun", ItemNota.IBSMun_vIBSMun}, {"CBS_pCBS", ItemNota.CBS_pCBS}, {"CBS_vCBS", ItemNota.CBS_vCBS}})
            Next
        End If
        ' Recalcula_Totais sums DataGridView1, so it runs after MostrarItensNota.
        MostrarItensNota()
        Recalcula_Totais()
        VisualizarCondiçãoPagto()
    End Sub

    ''' <summary>Runs the UPDATE of fatura that the invoice export hands it.</summary>
    Private Sub AtualizarFatura(ByVal Instrução As String)
        ' The statement runs exactly as given, with no parameters, so the caller must build the
        ' full UPDATE text.
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(Instrução, Conexao)
        Try
            Conexao.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Atualizando Fatura. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            Conexao.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Own ICMS of one item: the internal rate of the state inside it, its interstate rate outside,
    ''' on the item plus its freight share less its discount share (plus IPI when the nature says
    ''' ICMS sobre IPI). The CSTs and CSOSNs without own ICMS get none.
    ''' </summary>
    Sub Calcular_Icms_ProprioAbastece(ByVal valorproduto As Decimal)
        ws_PercIcms = 0
        ws_BaseIcms = 0
        ws_ValIcms = 0
        ' Only the exact text "True" computes ICMS; any other value leaves rate, base and value at
        ' 0.
        If Natureza.CalcularIcms <> "True" Then Exit Sub
        ' Mid(..., 2) drops the first character before matching, so "040" is tested as "40" and
        ' "0102" as "102".
        Select Case Mid(Trim(ws_sitTribNfe), 2)
            Case "40", "41", "50", "60", "101", "102", "103", "300", "400", "500"
                Exit Sub
        End Select
        ' With the same state as the company the internal rate applies, otherwise the state's
        ' Icms. The freight share, discount share and ws_ValIpi of the current item must already
        ' be set, as LerItensDoPedido does before its rule step.
        If Trim(Endereço.Estado) = Empresas.Estado.Trim Then
            ws_PercIcms = Estado.AliqInterna
        Else
            ws_PercIcms = Estado.Icms
        End If
        ' An item of 1,000.00 plus freight 50.00 less discount 20.00 gives 1,030.00. With ICMS
        ' sobre IPI and an IPI of 100.00 the base becomes 1,130.00, and at 12% the ICMS is 135.60.
        ws_BaseIcms = valorproduto + ws_rateioFrete - ws_RateioDesconto
        If Natureza.IcmsSobreIPI = "S" Then ws_BaseIcms += ws_ValIpi
        ws_BaseIcms = FormatNumber(ws_BaseIcms, 2)
        ws_ValIcms = FormatNumber(ws_BaseIcms * ws_PercIcms / 100, 2)
    End Sub

    ''' <summary>
    ''' ICMS-ST of one item by destination state, with the item's share of the freight; the result
    ''' is added to ws_icmsSubstTot.
    ''' </summary>
    Sub calcular_Icms_ST_Difal(ByVal valorProduto As Decimal)
        ' The freight share is the item's percent of ws_ValorProdutos, rounded to 2 places,
        ' applied to the freight. An item of 250.00 out of 1,000.00 is 25.00%, so a freight of
        ' 80.00 gives a share of 20.00.
        If Frete.Text.Trim <> "" AndAlso CDbl(Frete.Text) > 0 Then
            ws_rateioFrete = Format((valorProduto / ws_ValorProdutos * 100), "##0.00")
            ws_rateioFrete = Format((CDbl(Frete.Text) * ws_rateioFrete / 100), "###,##0.00")
        Else
            ws_rateioFrete = 0
        End If
        Select Case Trim(Estado.Sigla)
            ' An item of 1,000.00 with an internal rate of 18 and an own rate of 12 gives
            ' ICMSOrigem 60.00. The base is (1,000 − 60) / 0.82 = 1,146.34, and ST is 1,146.34 ×
            ' 18% − 60 = 146.34. ws_PercIcms must already hold the own rate.
            Case "MG", "PR", "RS"
                ws_ICMSOrigem = Format(((valorProduto + ws_rateioFrete) * (Estado.AliqInterna - ws_PercIcms)) / 100, "0.00")
                ws_baseIcmsSubst = Format((valorProduto + ws_rateioFrete - ws_ICMSOrigem) / 0.82, "0.00")
                ws_valorIcmsSubst = Format((((ws_baseIcmsSubst * (Estado.AliqInterna)) / 100) - ws_ICMSOrigem), "0.00")
            ' An item of 830.00 gives a base of 1,000.00, and at 12% an ST of 120.00, with no
            ' deduction.
            Case "GO"
                ws_baseIcmsSubst = Format((valorProduto + ws_rateioFrete) / 0.83, "0.00")
                ws_valorIcmsSubst = Format((ws_baseIcmsSubst * ws_PercIcms / 100), "0.00")
            ' When ws_rpa is 0 the message is shown, ICMSOrigem is taken as 0 and the lines below
            ' still run; otherwise ICMSOrigem is (item + freight) × ws_rpa%.
            Case "BA"
                If ws_rpa = 0 Then
                    MsgBox("Verificar Percentual de ICMS Simples Nacional (RPA), Cálculo de ICMS-ST Não Realizado.", MsgBoxStyle.Critical)
                    ws_ICMSOrigem = 0
                Else
                    ws_ICMSOrigem = Format((((valorProduto + ws_rateioFrete) * ws_rpa) / 100), "0.00")
                End If
                ws_baseIcmsSubst = Format((valorProduto + ws_rateioFrete - ws_ICMSOrigem) / 0.82, "0.00")
                ws_valorIcmsSubst = Format((ws_baseIcmsSubst * ws_PercIcms / 100), "0.00")
            ' The base is item + freight. AL and PI add 1% FCP and RJ adds 2% on it, so an RJ base
            ' of 500.00 gives 10.00. Any other state here clears the FCP fields, while the MG, PR,
            ' RS, GO and BA branches leave them as they were.
            Case Else
                ws_baseIcmsSubst = Format((valorProduto + ws_rateioFrete), "0.00")
                ws_valorIcmsSubst = Format((ws_baseIcmsSubst * ws_PercIcms / 100), "0.00")
                Select Case Trim(Estado.Sigla)
                    Case "AL", "PI"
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
        ' ws_icmsSubstTot is not reset here, so it keeps growing over every call until it is
        ' cleared.
        ws_icmsSubstTot += ws_valorIcmsSubst
    End Sub

    ''' <summary>
    ''' A new invoice: the form cleared by Limpar, which ends with the next invoice number. The
    ''' start-up and every save end here.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        Limpar_Click(sender, e)
    End Sub

    Private Sub Localizar_Click(sender As Object, e As EventArgs) Handles Localizar.Click
        ' The search window opens with Show, so it is modeless and stays open beside the invoice.
        ProcuraNotas.Show()
    End Sub

    Private Sub Retorno_Click(sender As Object, e As EventArgs) Handles Retorno.Click
        ' The return window opens with ShowDialog, so it is modal and the invoice waits until it
        ' closes.
        NFE_Retorno.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reads an NF-e XML file into the reference fields (NFeEntrada), which then adds it with
    ''' Incluir.
    ''' </summary>
    Private Sub LocalizarXML_Click(sender As Object, e As EventArgs) Handles Button2.Click
        OpenFileDialog1.Filter = "XML NF-e|*.xml"
        ' Cancelling the dialog leaves everything as it was.
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim Entrada As New NFeEntrada
        Entrada.LoadXml(OpenFileDialog1.FileName)
    End Sub

    ''' <summary>Adds the document in the reference fields to FaturaRef of this invoice.</summary>
    Private Sub IncluirNotaReferência_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Nothing is written without both an invoice number and a key.
        If Trim(NúmeroDaNota.Text) = "" Or Trim(TxtChaveRef.Text) = "" Then
            MsgBox("Informar a Chave da Nota Referenciada.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Conexao = New OleDbConnection(ConnectionString)
        ' The insert stores neither the ECF number, the COO nor the model; only
        ' AlterarNotaReferência_Click writes them.
        MySql = "insert into FaturaRef (número, Tipo, Chave, Emissão, Estado, CNPJ, controle) values (?,?,?,?,?,?,?)"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(NúmeroDaNota.Text))
        ' A blank type is stored as NFe, as the update does.
        cmd.Parameters.AddWithValue("?", If(Trim(cboTipoNotaRef.Text) = "", "NFe", Trim(cboTipoNotaRef.Text)))
        cmd.Parameters.AddWithValue("?", Trim(TxtChaveRef.Text))
        ' .Date drops the time of day.
        cmd.Parameters.AddWithValue("?", TxtDataRef.Value.Date)
        cmd.Parameters.AddWithValue("?", Trim(TxtEstadoRef.Text))
        cmd.Parameters.AddWithValue("?", Trim(TxtCNPJRef.Text))
        cmd.Parameters.AddWithValue("?", Trim(TxtNúmeroRef.Text))
        Try
            Conexao.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Incluindo Nota Referenciada. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            Conexao.Close()
        End Try
        ' The grid is refreshed even after a failed insert.
        ExibirNotaReferência()
    End Sub

    ''' <summary>Removes the selected referenced document of this invoice.</summary>
    Private Sub ExcluirNotaReferência_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If DataGridViewNFeRef.CurrentRow Is Nothing Then Exit Sub
        Conexao = New OleDbConnection(ConnectionString)
        ' Rows match on invoice number and key, so two references with the same key on one invoice
        ' are deleted together.
        cmd = New OleDbCommand("delete from FaturaRef where número=? and chave=?", Conexao)
        cmd.Parameters.AddWithValue("?", Trim(NúmeroDaNota.Text))
        ' The key comes from the selected grid row, not from TxtChaveRef.
        cmd.Parameters.AddWithValue("?", DataGridViewNFeRef.CurrentRow.Cells("Chave").Value.ToString)
        Try
            Conexao.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Excluindo Nota Referenciada. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            Conexao.Close()
        End Try
        ExibirNotaReferência()
    End Sub

    Private Sub LimparNotaReferência_Click(sender As Object, e As EventArgs) Handles Button19.Click
        TxtChaveRef.Text = ""
        TxtEstadoRef.Text = ""
        TxtCNPJRef.Text = ""
        TxtNúmeroRef.Text = ""
    End Sub

    ''' <summary>
    ''' The type of the referenced document enables its inputs: number and COO for ECF; key, state,
    ''' CNPJ and number for NFe, SAT and NotaFiscal.
    ''' </summary>
    Private Sub cboTipoNotaRef_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTipoNotaRef.SelectedIndexChanged
        ' Only the exact text ECF counts; any other text, blank included, enables the key fields.
        Dim ecf As Boolean = cboTipoNotaRef.Text = "ECF"
        TxtChaveRef.Enabled = Not ecf
        TxtEstadoRef.Enabled = Not ecf
        TxtCNPJRef.Enabled = Not ecf
        TxtNúmeroRef.Enabled = Not ecf
        TxtNúmeroECF.Enabled = ecf
        txtNúmeroCOO.Enabled = ecf
    End Sub

    ''' <summary>The referenced document of the row goes back into the fields, for Alterar.</summary>
    Private Sub DataGridViewNFeRef_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewNFeRef.CellDoubleClick
        ' Clicks on the header row (index −1) are ignored.
        If e.RowIndex < 0 Then Exit Sub
        With DataGridViewNFeRef.Rows(e.RowIndex)
            cboTipoNotaRef.Text = .Cells("Tipo").Value.ToString
            TxtChaveRef.Text = .Cells("Chave").Value.ToString
            ' The other cells go through ToString, which turns DBNull into empty text; the date is
            ' checked first instead, so a null date leaves TxtDataRef as it was.
            If Not IsDBNull(.Cells("Emissão").Value) Then TxtDataRef.Value = .Cells("Emissão").Value
            TxtEstadoRef.Text = .Cells("UF").Value.ToString
            TxtCNPJRef.Text = .Cells("CNPJ").Value.ToString
            TxtNúmeroECF.Text = .Cells("NúmeroECF").Value.ToString
            txtNúmeroCOO.Text = .Cells("NúmeroCOO").Value.ToString
            ComboModeloECF.Text = .Cells("ModeloECF").Value.ToString
            TxtNúmeroRef.Text = .Cells("Nota").Value.ToString
        End With
    End Sub

    ''' <summary>Writes the fields over the selected referenced document of this invoice.</summary>
    Private Sub AlterarNotaReferência_Click(sender As Object, e As EventArgs) Handles Button12.Click
        If DataGridViewNFeRef.CurrentRow Is Nothing Then Exit Sub
        Conexao = New OleDbConnection(ConnectionString)
        ' The record is found by the row's old key, so the key itself can be changed. Every
        ' reference with that number and key is rewritten.
        MySql = "update FaturaRef set Tipo=?, Chave=?, Emissão=?, Estado=?, CNPJ=?, NúmeroECF=?, NúmeroCOO=?, ModeloECF=?, controle=? where número=? and chave=?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", If(Trim(cboTipoNotaRef.Text) = "", "NFe", Trim(cboTipoNotaRef.Text)))
        cmd.Parameters.AddWithValue("?", Trim(TxtChaveRef.Text))
        cmd.Parameters.AddWithValue("?", TxtDataRef.Value.Date)
        cmd.Parameters.AddWithValue("?", Trim(TxtEstadoRef.Text))
        cmd.Parameters.AddWithValue("?", Trim(TxtCNPJRef.Text))
        cmd.Parameters.AddWithValue("?", Trim(TxtNúmeroECF.Text))
        cmd.Parameters.AddWithValue("?", Trim(txtNúmeroCOO.Text))
        cmd.Parameters.AddWithValue("?", Trim(ComboModeloECF.Text))
        cmd.Parameters.AddWithValue("?", Trim(TxtNúmeroRef.Text))
        cmd.Parameters.AddWithValue("?", Trim(NúmeroDaNota.Text))
        ' The row's old key binds to the final question mark of the WHERE clause.
        cmd.Parameters.AddWithValue("?", DataGridViewNFeRef.CurrentRow.Cells("Chave").Value.ToString)
        Try
            Conexao.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Alterando Nota Referenciada. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            Conexao.Close()
        End Try
        ExibirNotaReferência()
    End Sub

    Private Sub AtualizarNotaReferência_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ExibirNotaReferência()
    End Sub

    ''' <summary>
    ''' Notes of credit (5) and debit (6) take their type from the module's lists; the save reads it.
    ''' Any other purpose leaves the type blank.
    ''' </summary>
    Private Sub comboFinalidade_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboFinalidade.SelectedIndexChanged
        ComboTipoNfCrédito.Items.Clear()
        ' The first character of the combo text is the purpose code, and the list is rebuilt on
        ' every change.
        Select Case Mid(comboFinalidade.Text, 1, 1)
            Case "5"
                ComboTipoNfCrédito.Items.AddRange(listaTpNfCredito.Values.ToArray)
            Case "6"
                ComboTipoNfCrédito.Items.AddRange(listaTpNfDebito.Values.ToArray)
        End Select
        ' Purposes other than 5 and 6 leave the combo empty and disabled.
        ComboTipoNfCrédito.Enabled = ComboTipoNfCrédito.Items.Count > 0
    End Sub

    ''' <summary>
    ''' Card payments (03 credit, 04 debit) take the card company and the authorisation number;
    ''' any other form clears and disables them, as Limpar does.
    ''' </summary>
    Private Sub ComboFormaPagto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboFormaPagto.SelectedIndexChanged
        ' The first two characters are the payment code, so only texts that start with 03 or 04
        ' count as card.
        Dim cartão As Boolean = Mid(ComboFormaPagto.Text, 1, 2) = "03" Or Mid(ComboFormaPagto.Text, 1, 2) = "04"
        If Not cartão Then
            ' SelectedIndex −1 leaves no card company selected.
            ComboCredenciadora.SelectedIndex = -1
            TextAutorização.Text = ""
        End If
        ComboCredenciadora.Enabled = cartão
        TextAutorização.Enabled = cartão
        TextAutorização.Visible = cartão
        Label236.Visible = cartão
    End Sub

    ''' <summary>Closing the window ends the program as Sair does.</summary>
    Private Sub NotaFiscal_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' EncerrarTela runs on every close, whatever closes the form.
        EncerrarTela()
    End Sub

    ''' <summary>
    ''' Lists the numbers missing between the first and the last invoice of the model (NFC-e apart,
    ''' as VerificarPróximaNota counts them).
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Dim puladas As String = ""
        Dim anterior As Long = 0
        Conexao = New OleDbConnection(ConnectionString)
        ' NFC-e invoices and all others are numbered as separate sequences, told apart by the
        ' natureza text.
        If ComboModelo.Text = "65 - NFC-e" Then
            MySql = "select distinct número from fatura where natureza ='NFC-e' order by número"
        Else
            MySql = "select distinct número from fatura where natureza <> 'NFC-e' order by número"
        End If
        cmd = New OleDbCommand(MySql, Conexao)
        Try
            Conexao.Open()
            MyDR = cmd.ExecuteReader()
            While MyDR.Read
                ' Text that Val cannot read gives 0, which neither opens a gap nor moves anterior.
                Dim número As Long = Val(MyDR("número").ToString)
                If anterior > 0 Then
                    ' The first number only sets the start. After 00000010 comes 00000013, so
                    ' 00000011 and 00000012 are listed, each padded to 8 digits.
                    For n As Long = anterior + 1 To número - 1
                        puladas = puladas & Format(n, "00000000") & vbCrLf
                    Next
                End If
                ' anterior only moves up, so a lower number read later never reopens a range.
                If número > anterior Then anterior = número
            End While
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Fatura: " & Err.Description, MsgBoxStyle.Critical)
            ' Exit Sub inside Catch still runs Finally, so the connection is closed.
            Exit Sub
        Finally
            Conexao.Close()
        End Try
        If puladas = "" Then
            MsgBox("Nenhuma Nota Pulada.", MsgBoxStyle.Information)
        Else
            MsgBox("Notas Puladas:" & vbCrLf & puladas, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        ' The same presence check as the other catalogs, for the nature of operation.
        If Dir(NotaFiscalEletronica.App_Path & "\" & "natureza.ex") = "" Then
            MsgBox("Catalogo de Natureza Não Encontrado.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Shell returns at once without waiting for the catalog program to end.
        Shell(NotaFiscalEletronica.App_Path() & "\" & "natureza.ex", 1)
    End Sub

    ''' <summary>A double click on an item shows it on the Item tab, as that tab does.</summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        ' The Item tab is selected first, and ExibirItemSelecionado then fills it from the current
        ' row.
        TabControl2.SelectedTab = Item
        ExibirItemSelecionado()
    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ' Enter moves on, as the form's other KeyPress handlers do.
    Private Sub CamposSeguinte_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles _
        ComboAdquirenteUF.KeyPress, TextBox34.KeyPress, TextBox39.KeyPress, TxtAdquirenteCNPJ.KeyPress, TxtCNPJRef.KeyPress, TxtChaveRef.KeyPress, TxtCódigoExportador.KeyPress, _
        TxtDataRef.KeyPress, TxtDataRegistro.KeyPress, TxtDesembData.KeyPress, TxtDesembLocal.KeyPress, TxtEstadoRef.KeyPress, TxtNumDI.KeyPress, TxtValorAFRMM.KeyPress
        ' SendKeys sends Tab, so focus moves to the next control in tab order.
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ' Enter moves on in TextBox39_KeyPress; moving here too would skip a field.
    Private Sub TextBox39_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox39.KeyDown

    End Sub

    ' Enter moves on in TxtChaveRef_KeyPress; moving here too would skip a field.
    Private Sub TxtChaveRef_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtChaveRef.KeyDown

    End Sub

    Private Sub TextBox34_TextChanged_1(sender As Object, e As EventArgs) Handles TextBox34.TextChanged

    End Sub

    Private Sub TextBox39_TextChanged(sender As Object, e As EventArgs) Handles TextBox39.TextChanged

    End Sub

    Private Sub TxtAdquirenteCNPJ_TextChanged(sender As Object, e As EventArgs) Handles TxtAdquirenteCNPJ.TextChanged

    End Sub

    Private Sub TxtCNPJRef_TextChanged(sender As Object, e As EventArgs) Handles TxtCNPJRef.TextChanged

    End Sub

    Private Sub TxtChaveRef_TextChanged(sender As Object, e As EventArgs) Handles TxtChaveRef.TextChanged

    End Sub

    Private Sub TxtCódigoExportador_TextChanged(sender As Object, e As EventArgs) Handles TxtCódigoExportador.TextChanged

    End Sub

    Private Sub TxtDataRef_ValueChanged(sender As Object, e As EventArgs) Handles TxtDataRef.ValueChanged

    End Sub

    Private Sub TxtDataRegistro_ValueChanged(sender As Object, e As EventArgs) Handles TxtDataRegistro.ValueChanged

    End Sub

    Private Sub TxtDesembData_ValueChanged(sender As Object, e As EventArgs) Handles TxtDesembData.ValueChanged

    End Sub

    Private Sub TxtDesembLocal_TextChanged(sender As Object, e As EventArgs) Handles TxtDesembLocal.TextChanged

    End Sub

    Private Sub TxtEstadoRef_TextChanged(sender As Object, e As EventArgs) Handles TxtEstadoRef.TextChanged

    End Sub

    Private Sub TxtNumDI_TextChanged(sender As Object, e As EventArgs) Handles TxtNumDI.TextChanged

    End Sub

    Private Sub TxtSinal_LostFocus(sender As Object, e As EventArgs) Handles TxtSinal.LostFocus

    End Sub

    Private Sub TxtSinal_TextChanged(sender As Object, e As EventArgs) Handles TxtSinal.TextChanged

    End Sub

    Private Sub TxtValorAFRMM_TextChanged(sender As Object, e As EventArgs) Handles TxtValorAFRMM.TextChanged

    End Sub

    Private Sub CofinsComboSitTrib_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CofinsComboSitTrib.SelectedIndexChanged

    End Sub

    Private Sub PisSitTrib_SelectedIndexChanged(sender As Object, e As EventArgs) Handles PisSitTrib.SelectedIndexChanged

    End Sub

    Private Sub ComboAdquirenteUF_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboAdquirenteUF.SelectedIndexChanged

    End Sub

    Private Sub ComboDesembUF_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboDesembUF.SelectedIndexChanged

    End Sub

    Private Sub ComboTipoImportação_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboTipoImportação.SelectedIndexChanged

    End Sub

    Private Sub ComboViaTranspInternacional_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboViaTranspInternacional.SelectedIndexChanged

    End Sub

    Private Sub ComboModelo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboModelo.SelectedIndexChanged

    End Sub

    Private Sub DestinatárioTipoDoc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DestinatárioTipoDoc.SelectedIndexChanged

    End Sub

    Private Sub TipoDocumento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TipoDocumento.SelectedIndexChanged

    End Sub

    Private Sub NotaReferência_Click(sender As Object, e As EventArgs) Handles NotaReferência.Click

    End Sub

    Private Sub DataGridViewNFeRef_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewNFeRef.CellContentClick

    End Sub

End Class
