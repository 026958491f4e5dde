' Loads a sales order into the invoice form so that an outgoing fiscal invoice can be issued from
' it. The click handler checks the order number and the operation nature, then resets every tax
' accumulator and form total. It fetches the order and stops on cancelled orders, blocked
' customers or other configured conditions. It loads the client, nature and carrier, empties the
' Duplicatas table, reloads the items and moves freight lines to the end. It expands kits, reads
' totals and items, builds the invoice message and sets payment, freight and packaging defaults.
' State is shared through form-level fields such as ListaPedidos and ws_erro, which is checked
' after each validation call.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Web.Services
Imports System.Xml.Serialization
Imports BarcodeLib
Imports System.Drawing.Printing
Imports GerarBoleto
Imports System.Net.Mail
Imports System.Text.Encoding
Imports System.Security.Cryptography.X509Certificates
Imports System.Data.SqlClient

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

#Region "botao_abrir_pedido"

    ''' <summary>
    ''' Header data for the whole order (client, carrier, notes, payment condition) is always read
    ''' from ListaPedidos(0); the other rows matter only as items.
    ''' </summary>
    Private Sub AbrirPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbrirPedido.Click
        ' Used as the freight loop index. It is decremented inside that For loop so the element
        ' that shifts into a removed slot is examined on the next pass.
        Dim i As Integer
        '
        P = ""
        ws_obs = ""
        '
        If ws_botão = "Editar" Then
            Exit Sub
        End If
        ' A blank or non-numeric order number returns silently, without a message.
        If Trim(NumPedido.Text) = "" Then
            Exit Sub
        End If
        If Not IsNumeric(NumPedido.Text) Then
            Exit Sub
        End If

        ' With FixarCfopSP blank, a nature of operation is always required. With any value there,
        ' it is required only while the fixed-CFOP checkbox is unchecked.
        If Trim(Fu_le_Meuini("NotaFiscal", "FixarCfopSP", 100)) = "" Then
            If Trim(ComboNatureza.Text) = "" Then
                MsgBox("Selecionar Natureza da Operação")
                ComboNatureza.Focus()
                Exit Sub
            End If
        Else
            If ChkFixarCfop.Checked = False Then
                If Trim(ComboNatureza.Text) = "" Then
                    MsgBox("Selecionar Natureza da Operação")
                    ComboNatureza.Focus()
                    Exit Sub
                End If
            End If
        End If

        'abre grupo tributario
        '
        ws_IcmsSubst = 0
        ' Every accumulator filled by the item readers below is zeroed here, so totals from a
        ' previously loaded order cannot leak into this one.
        ws_baseIcmsSubst = 0
        ws_icmsSubBase = 0
        ws_valorIcmsSubst = 0
        Frete.Text = 0
        DiferençaICMS.Text = 0
        ws_percRateiodesconto = 0
        ws_TotalRateio = 0
        ws_TotalRateioDesconto = 0
        ws_AjusteRateio = 0
        Mensagem.Text = ""
        IcmSobreIpi = "N"
        ZonaFranca = "N"
        ZonaFrancaPis = "N"
        ZonaFrancaCofins = "N"
        DataEmissão.Value = Today
        PesoBruto.Text = 0
        PesoLiquido.Text = 0
        '
        MsgIpi = "N"
        '
        ws_IcmsSubst = 0
        ws_icmsSubstTot = 0
        ws_icmsSubBase = 0
        ws_TotPis = 0
        ws_TotCofins = 0
        ws_TotIcmsZona = 0
        ws_totalNota = 0
        '
        TxtICMSUFDestino.Text = 0
        TxtICMSUFOrigem.Text = 0
        TxtFCPDest.Text = 0
        '
        ws_Obsfisco = ""
        ' The missing-NCM list is cleared so that the error shown after reading the items lists
        ' only this order's products.
        NCM_NãoLocalizado = ""
        ws_protocoloFCP = ""
        '
        If Frete.Text = 0 Then
            Frete.Text = 0
        End If
        If Despesas.Text = 0 Then
            Despesas.Text = 0
        End If
        '
        BaseIcmsST.Text = "0,00"
        ValorIcmsST.Text = "0,00"
        BaseIcms.Text = "0,00"
        BaseIpi.Text = "0,00"
        ValorIpi.Text = "0,00"
        ValorIcms.Text = "0,00"
        ValorProdutos.Text = "0,00"
        TotalDaNota.Text = "0,00"
        Quantidade.Text = ""
        ws_percRateioFrete = 0
        TipoImpressão.Text = "Retrato"
        FormaDaEmissão.Text = "Normal"
        ' The series comes from the notafiscal/serieNfe setting and falls back to "1" when that
        ' setting is blank.
        If Trim(Fu_le_Meuini("notafiscal", "serieNfe", 10).Trim) <> "" Then
            série.Text = Fu_le_Meuini("notafiscal", "serieNfe", 10).Trim
        Else
            série.Text = "1"
        End If

        CódigoNumérico.Enabled = False
        DVCodNumérico.Enabled = False
        CódigoNumérico.Text = ""
        DVCodNumérico.Text = ""

        If ComboCondPagto.Text.Trim = "" Then
            ComboCondPagto.SelectedIndex = -1
        End If
        DataGridView2.DataSource = Nothing
        ' Only a new invoice gets number 0. ConsultarItensNota further down looks up the items by
        ' whatever this field holds.
        If ws_botão = "Novo" Then
            NúmeroDaNota.Text = 0
        End If

        ' A missing volume record is only logged, with the user name padded to 20 columns.
        ' Math.Max keeps the pad count from going negative for longer names.
        If Fu_le_Meuini("NotaFiscal", "VerificarVolumes", 3).Trim.ToUpper = "S" Then
            ListaPedidosVolume = OPedidosVolume.ConsultarPedido(Trim(NumPedido.Text))
            If ListaPedidosVolume Is Nothing Then
                MeuLog.log(String.Format(Now() & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " & "Pedido sem volume: " & NumPedido.Text & " - " & MySql), App_Path() & "LogNFeXML.dat")
            End If
        End If

        ' The order is looked up first by internal number. If ConsultarPedidoCliente is "S", a
        ' miss retries by the customer's own order number, and NumPedido.Text is replaced with the
        ' internal number found so every later query uses it.
        ListaPedidos = OPedidos.ConsultarPedido(Trim(NumPedido.Text))
        If ListaPedidos Is Nothing Then
            If Fu_le_Meuini("NotaFiscal", "ConsultarPedidoCliente", 3).Trim.ToUpper = "S" Then
                ListaPedidos = OPedidos.ConsultarSeuPedido(Trim(NumPedido.Text))
                If ListaPedidos Is Nothing Then
                    MsgBox("Pedido Não Localizado.", MsgBoxStyle.Critical)
                    Exit Sub
                Else
                    MsgBox("Pedido de compra localizou o pedido: " & ListaPedidos(0).número, MsgBoxStyle.Information)
                    NumPedido.Text = ListaPedidos(0).número
                End If
            Else
                MsgBox("Pedido Não Localizado.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If
        ' Two cancellation checks: the order's own flag, then its status text. Any status
        ' containing CANCELADO stops the load, while "em análise" or "aguardando pagamento" only
        ' warn and continue.
        If ListaPedidos(0).Cancelado = True Then
            MsgBox("Pedido cancelado em : " & ListaPedidos(0).DataCancelado, MsgBoxStyle.Information)
            Exit Sub
        End If
        StatusDoPedido = OStatusDoPedido.ConsultarStatusDoPedido(ListaPedidos(0).StatusPedido)
        If Not StatusDoPedido Is Nothing Then
            If StatusDoPedido(0).Status.ToUpper.Contains("CANCELADO") Then
                MsgBox("Atenção! Pedido cancelado.", MsgBoxStyle.Information)
                Exit Sub
            ElseIf StatusDoPedido(0).Status.ToUpper = "EM ANALISE" Or StatusDoPedido(0).Status.ToUpper = "EM ANÁLISE" Or StatusDoPedido(0).Status.ToUpper = "AGUARDANDO PAGAMENTO" Then
                MsgBox("Atenção! Pedido " & StatusDoPedido(0).Status.ToUpper, MsgBoxStyle.Information)
            End If
        End If

        ws_vendedor = ListaPedidos(0).vendedor
        PesoBruto.Text = ListaPedidos(0).PesoBruto
        ' An order that already has an invoice number is warned about and logged, but the load
        ' stops only when BloquearPedidoComNFe is "S".
        If Trim(ListaPedidos(0).NumNota) <> "" Then
            MsgBox("N.Fiscal: " & Trim(ListaPedidos(0).NumNota) & ", já emitida para o pedido Nº " & NumPedido.Text, MsgBoxStyle.Exclamation)
            MeuLog.log(String.Format(Now() & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - " & "Nota fiscal: " & Trim(ListaPedidos(0).NumNota) & " já emitida para o pedido: " & NumPedido.Text), App_Path() & "LogNFeXML.dat")
            If Fu_le_Meuini("NotaFiscal", "BloquearPedidoComNFe", 3).Trim.ToUpper = "S" Then
                Exit Sub
            End If
        End If

        '
        codcli.Text = ListaPedidos(0).cliente
        '
        Verifica_Cliente()
        ' With Option Strict Off, ws_erro compares equal to both "1" here and 1 below.
        If ws_erro = "1" Then
            Exit Sub
        End If
        '
        Verifica_natureza()
        If ws_erro = 1 Then
            Exit Sub
        End If
        '
        If Fu_le_Meuini("NotaFiscal", "BloquearInadimplente", 3).Trim.ToUpper = "S" Then
            ListaRecebimento = ORecebimento.ConsultarTitulosEmAberto(Cliente.CodigoCliente, CDate("01/01/1900"), Today)
            If Not ListaRecebimento Is Nothing Then
                MsgBox("Atenção! Cliente Possui " & ListaRecebimento.Count & " Recebimentos em Atraso, Verificar.")
                Exit Sub
            End If
        End If
        '
        If Estado.Transporte > 0 Then
            TranspEstado = OTranspEstado.ConsultarTransportePorEstado(Endereço.Estado)
            If Not TranspEstado Is Nothing Then
                Transporte = OTransporte.ConsultarTransportePorCódigo(TranspEstado.código)
            Else
                Transporte = Nothing
            End If
        Else
            Transporte = OTransporte.ConsultarTransportePorCódigo(ListaPedidos(0).Transporte)
        End If
        '
        If Not Transporte Is Nothing Then
            '

            TranspCidade.Text = Transporte.cidade
            TranspCódigo.Text = Transporte.código
            TranspCNPJ.Text = Transporte.cgc
            TranspEndereço.Text = Transporte.endereço
            TranspUF.Text = Transporte.estado
            ComboTransportadora.Text = Transporte.Empresa
        Else
            ' With no carrier found, the transport fields are filled with a single space rather
            ' than left empty.
            TranspCidade.Text = " "
            TranspCódigo.Text = " "
            TranspCNPJ.Text = " "
            TranspEndereço.Text = " "
            TranspUF.Text = " "
            ComboTransportadora.Text = " "
        End If
        '
        Quantidade.Text = ListaPedidos(0).Volume
        '       
        LimparWitensNota()
        '
        Conexao = New OleDbConnection(ConnectionString)
        ' Every row of Duplicatas is deleted, not just those for this invoice. "delete *" is the
        ' Access form of the statement, and the SQL form omits the asterisk.
        If TipoBcoDados = "SQL" Then
            MySql = "delete  from " & "Duplicatas "
        Else
            MySql = "delete * from " & "Duplicatas "
        End If
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        Conexao.Close()
        '
        ws_PercIcmsSubst = Nothing
        'verificar itens
        If ws_erro <> "1" Then
            ' Per-invoice tax state is reset to its starting values before the items are read
            ' again.
            ws_sittributária = "0500"
            contador = 0
            ws_percRateioFrete = 0
            ws_TotalRateio = 0
            ws_TotalRateioDesconto = 0
            ws_msg = ""
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            '
            Descontos.Text = 0
            DiferençaICMS.Text = 0
            TxtICMSUFDestino.Text = 0
            TxtICMSUFOrigem.Text = 0
            TxtFCPDest.Text = 0
            ws_rateioFrete = 0
            ws_dificms = 0
            vBCUFDest = 0
            vICMSUFDest = 0
            vICMSUFRemet = 0
            vFCPUFDest = 0
            vBCFCPSTRet = 0
            pFCPSTRet = 0
            vFCPSTRet = 0
            pICMSInterPart = 100
            '
            ws_CSTCofins = ""
            ws_CSTPis = ""
            ws_CSTIPI = ""

            ' When UtilizarMoedas is "S" and a rate was typed, ws_moeda holds that rate with five
            ' decimals. Otherwise the rate is 1 in REAL.
            If Fu_le_Meuini("NotaFiscal", "UtilizarMoedas", 3).Trim.ToUpper = "S" Then
                If txtValorMoeda.Text.Trim <> "" Then
                    ws_moeda = FormatNumber(txtValorMoeda.Text, 5)
                Else
                    txtValorMoeda.Text = 1
                    ComboMoedas.Text = "REAL"
                    ws_moeda = "1,00" '1 REAL
                End If
            Else
                ws_moeda = "1,00" '1 REAL
            End If

            '
            If FaturarParcial = True Then
                If Natureza.VerificarFaturar = True Then
                    ListaPedidos = OPedidos.ConsultarPedidoParcial(Trim(NumPedido.Text))
                ElseIf Natureza.VerificarFaturado = True Then
                    ListaPedidos = OPedidos.ConsultarPedidoParcialFaturados(Trim(NumPedido.Text))
                Else
                    ListaPedidos = OPedidos.ConsultarPedidoParcialDevoluções(Trim(NumPedido.Text))
                End If
            Else
                ListaPedidos = OPedidos.ConsultarPedido(Trim(NumPedido.Text))
            End If

            ' If no items remain for this query, the grid is still refreshed before leaving.
            If ListaPedidos Is Nothing Then
                MsgBox("Não Existem Itens Para Faturar.", MsgBoxStyle.Information)
                MostrarItensNota()
                Exit Sub
            End If
            ' contador is the last index of the list as it stood before any freight rows are
            ' moved.
            contador = ListaPedidos.Count - 1
            '
            '
            Dim movidos As Integer = 0
            For i = 0 To contador
                If i > contador - movidos Then Exit For
                If ListaPedidos(i).Descrição.ToUpper.Contains("FRETE") Then
                    Dim Novofrete As New Model.Pedidos
                    Novofrete.número = ListaPedidos(i).número
                    Novofrete.produto = ListaPedidos(i).produto
                    Novofrete.Descrição = ListaPedidos(i).Descrição
                    ' The copy's lançamento is Count+1, taken before the Add, so in a four-item
                    ' list it becomes 5.
                    Novofrete.lançamento = ListaPedidos.Count + 1
                    Novofrete.qte = 1
                    Novofrete.cliente = ListaPedidos(i).cliente
                    Novofrete.data = ListaPedidos(i).data
                    Novofrete.DatadeEntrega = ListaPedidos(i).DatadeEntrega
                    Novofrete.flag = ListaPedidos(i).flag
                    Novofrete.Operação = ListaPedidos(i).Operação
                    Novofrete.PerIcms = 0
                    Novofrete.PerIpi = 0
                    Novofrete.Representante = ListaPedidos(i).Representante
                    Novofrete.SeuPedido = ListaPedidos(i).SeuPedido
                    Novofrete.StatusPedido = ListaPedidos(i).StatusPedido
                    Novofrete.tabela = ListaPedidos(i).tabela
                    Novofrete.Transporte = ListaPedidos(i).Transporte
                    Novofrete.vendedor = ListaPedidos(i).vendedor
                    Novofrete.obs = ListaPedidos(i).obs
                    Novofrete.valor = ListaPedidos(i).valor

                    ' If the Add or RemoveAt fails, a message is shown and the loop moves on to
                    ' the next index.
                    Try
                        ListaPedidos.Add(Novofrete)
                        ListaPedidos.RemoveAt(i)
                        i = i - 1
                        movidos = movidos + 1
                    Catch ex As Exception
                        MsgBox("Atenção! Erro ao verificar o lançamento Do Frete.", MsgBoxStyle.Critical)
                    End Try
                End If
            Next
            '
            If Trim(Fu_le_Meuini("NotaFiscal", "VerificarKit", 3)) <> "N" Then
                If Trim(ListaPedidos(0).NumNota) <> "" Then
                    If MsgBox("Pedido Já faturado, Deseja abrir os Itens do Kit?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        VerificarKit()
                    End If
                Else
                    VerificarKit()
                End If

                If AchouKit = True Then
                    If FaturarParcial = True Then
                        If Natureza.VerificarFaturar = True Then
                            ListaPedidos = OPedidos.ConsultarPedidoParcial(Trim(NumPedido.Text))
                        ElseIf Natureza.VerificarFaturado = True Then
                            ListaPedidos = OPedidos.ConsultarPedidoParcialFaturados(Trim(NumPedido.Text))
                        Else
                            ListaPedidos = OPedidos.ConsultarPedidoParcialDevoluções(Trim(NumPedido.Text))
                        End If
                    Else
                        ListaPedidos = OPedidos.ConsultarPedido(Trim(NumPedido.Text))
                    End If

                    If ListaPedidos Is Nothing Then
                        MsgBox("Não Existem Itens Para Faturar.", MsgBoxStyle.Information)
                        MostrarItensNota()
                        Exit Sub
                    End If
                End If
            End If
            '
            '
            Ws_TotalimpostoIBPT = 0
            'grava os itens 

            If FaturarParcial = True Then
                LerTotalDoPedido(0)
                LerItensDoPedido(0)
            Else
                'atualizar valor
                LerTotalDoPedido(1)
                LerItensDoPedido(1)
            End If

            If ws_erro = 1 Then
                MsgBox(ws_msg & vbNewLine & NCM_NãoLocalizado, MsgBoxStyle.Critical)
                Exit Sub
            End If
            '
            txtTotIBPT.Text = Ws_TotalimpostoIBPT
            '
            If Trim(ws_msg) <> "" Then
                MsgBox(ws_msg)
            End If
            '
            If Trim(ComboFrete.Text) = "" Then
                If Trim(Fu_le_Meuini("NotaFiscal", "Frete", 3)) = "" Then
                    '0 - Por Conta do Emitente'1 - Por Conta do Destinatario'2 - Por Conta de Terceiros'3 - Transp. Proprio Remetente'4 - Transp. Proprio Destinatario'9 - Sem Frete
                    ComboFrete.Text = "0 - Por Conta do Emitente"
                Else
                    Select Case Mid(Trim(Fu_le_Meuini("NotaFiscal", "Frete", 50)), 1, 1)
                        Case "0"
                            ComboFrete.Text = "0 - Por Conta do Emitente"
                        Case "1"
                            ComboFrete.Text = "1 - Por Conta do Destinatario"
                        Case "2"
                            ComboFrete.Text = "2 - Por Conta de Terceiros"
                        Case "3"
                            ComboFrete.Text = "3 - Transp. Proprio Remetente"
                        Case "4"
                            ComboFrete.Text = "4 - Transp. Proprio Destinatario"
                        Case "9"
                            ComboFrete.Text = "9 - Sem Frete"
                    End Select
                End If
            End If
            ' Brand and packaging defaults are applied here only when a carrier name is present.
            ' They are applied again further down whatever the carrier.
            If Trim(ComboTransportadora.Text) <> "" Then
                '
                If Trim(Fu_le_Meuini("NotaFiscal", "ImprimirMarca", 20)) <> "" Then
                    Marca.Text = Trim(Fu_le_Meuini("NotaFiscal", "ImprimirMarca", 20))
                End If
                If Trim(Fu_le_Meuini("NotaFiscal", "EmbalagemPadrao", 20)) <> "" Then
                    ComboEmbalagem.Text = Trim(Fu_le_Meuini("NotaFiscal", "EmbalagemPadrao", 20))
                End If
            End If
            '
            CheckComprador.Checked = False
            ' The order notes are appended to the message unless ImprimirObsDoPedido is "N". With
            ' ImprimirPedidoClienteMac set to "S", the customer's order number is wrapped in @@
            ' markers. The purchase order then comes from OrdemDeCompra or from a "**OC" marker in
            ' the notes.
            If UCase(Trim(Fu_le_Meuini("NotaFiscal", "ImprimirObsDoPedido", 3))) <> "N" Then
                Mensagem.Text = Mensagem.Text.Trim & " " & ListaPedidos(0).obs
                If Trim(ListaPedidos(0).SeuPedido) <> "" Then
                    If UCase(Trim(Fu_le_Meuini("NotaFiscal", "ImprimirPedidoClienteMac", 3))) = "S" Then
                        SeuPedido = Trim(ListaPedidos(0).SeuPedido)
                        Mensagem.Text = Mensagem.Text & " Seu Pedido Num. @@" & Trim(ListaPedidos(0).SeuPedido) & "@@"
                        If ListaPedidos(0).OrdemDeCompra.Trim <> "" Then
                            TxtOrdemCompra.Text = ListaPedidos(0).OrdemDeCompra
                        End If
                        If InStr(Trim(ListaPedidos(0).obs), "**OC") Then
                            ' IndexOf is zero-based, so adding 1 gives the one-based Mid start at
                            ' the marker itself. For notes "X **OC123456", IndexOf is 2, Mid
                            ' starts at 3, and the 12 characters from "**OC" onward are passed to
                            ' RetornaNúmero.
                            TxtOrdemCompra.Text = RetornaNúmero(Mid(ListaPedidos(0).obs, ListaPedidos(0).obs.IndexOf("**OC") + 1, 12))
                            Mensagem.Text = " ORDEM DE COMPRA " & TxtOrdemCompra.Text.Trim & " " & Mensagem.Text
                        End If
                    Else
                        SeuPedido = " Seu Pedido Num. " & ListaPedidos(0).SeuPedido & " "
                        Mensagem.Text = Mensagem.Text & " Seu Pedido Nº " & ListaPedidos(0).SeuPedido
                    End If
                Else
                    If UCase(Trim(Fu_le_Meuini("NotaFiscal", "ImprimirPedidoClienteMac", 3))) = "S" Then
                        If ListaPedidos(0).SeuPedido.Trim = "" Then
                            MsgBox("Atenção! este pedido não possui número do pedido do cliente, verificar.", MsgBoxStyle.Exclamation)
                        End If
                        If ListaPedidos(0).OrdemDeCompra.Trim <> "" Then
                            TxtOrdemCompra.Text = ListaPedidos(0).OrdemDeCompra
                        Else
                            ' InStr returns a position, and any non-zero position counts as True.
                            ' The "OC" marker is tested first; "ORDEM DE COMPRA" itself does not
                            ' contain "OC".
                            If InStr(Trim(ListaPedidos(0).obs), "OC") Or InStr(Trim(ListaPedidos(0).obs), "ORDEM DE COMPRA") Then
                                If InStr(Trim(ListaPedidos(0).obs), "OC") Then
                                    ' The 12 characters taken include the "OC" letters themselves.
                                    TxtOrdemCompra.Text = Mid(ListaPedidos(0).obs, ListaPedidos(0).obs.IndexOf("OC") + 1, 12)
                                Else
                                    ' The start position is one character past the 15-character
                                    ' marker, to skip a separator. For notes "ORDEM DE COMPRA
                                    ' 123456", IndexOf is 0, Mid starts at 17 and returns
                                    ' "123456".
                                    TxtOrdemCompra.Text = Mid(ListaPedidos(0).obs, ListaPedidos(0).obs.IndexOf("ORDEM DE COMPRA") + 17, 6)
                                End If
                                Mensagem.Text = " ORDEM DE COMPRA " & TxtOrdemCompra.Text.Trim & " " & Mensagem.Text
                            End If
                        End If
                    End If
                End If
            End If
            ' The destination state's protocol text is always appended, even when it is empty.
            Mensagem.Text = Mensagem.Text & " " & Estado.Protocolo & " "
            If UCase(Trim(Fu_le_Meuini("NotaFiscal", "ImprimirPedidoGarmevio", 3))) = "S" Then
                Mensagem.Text = Mensagem.Text & " - Nosso Pedido: " & ListaPedidos(0).número & " "
            End If
            If UCase(Trim(Fu_le_Meuini("NotaFiscal", "ImprimirVendedor", 3))) = "S" Then
                Mensagem.Text = Mensagem.Text & " - Vendedor: " & ListaPedidos(0).vendedor & " "
            End If
            'mostra os itens na grade
            MostrarItensNota()
            Recalcula_Totais()
            ListaItensNota = OItensNota.ConsultarItensNota(NúmeroDaNota.Text)
            If ListaItensNota Is Nothing Then
                MsgBox("Erro Durante Leitura de Itens da Nota. ")
            End If
            '> 0, então a formaPagto foi achado no pedido e quer dizer que é para abrir a tela do recebimento automaticamente.
            TrocaValorDuplicatas = False
            ' TrocaValorDuplicatas is cleared before VerificarFormaPagtoNoPedido can run. When the
            ' order has no payment form, the configured default is used, or the same routine runs
            ' if that setting is blank.
            If ListaPedidos(0).FormaPagto > 0 Then
                VerificarFormaPagtoNoPedido()
            Else
                If Trim(Fu_le_Meuini("NotaFiscal", "FormaPagamentoPadrao", 100)) <> "" Then
                    ComboFormaPagto.Text = Trim(Fu_le_Meuini("NotaFiscal", "FormaPagamentoPadrao", 100))
                Else
                    VerificarFormaPagtoNoPedido()
                End If
            End If
            ' This sets the final freight text: the raw Frete setting, or "0 - Emitente" when it
            ' is blank.
            If Trim(Fu_le_Meuini("NotaFiscal", "Frete", 3)) = "" Then
                ComboFrete.Text = "0 - Emitente"
            Else
                ComboFrete.Text = Trim(Fu_le_Meuini("NotaFiscal", "Frete", 20))
            End If
            '
            If Trim(Fu_le_Meuini("NotaFiscal", "ImprimirMarca", 20)) <> "" Then
                Marca.Text = Trim(Fu_le_Meuini("NotaFiscal", "ImprimirMarca", 20))
            End If

            ' A packaging default also forces the volume count to 1 when it is blank.
            If Trim(Fu_le_Meuini("NotaFiscal", "EmbalagemPadrao", 20)) <> "" Then
                If Trim(Quantidade.Text) = "" Then
                    Quantidade.Text = 1
                End If
                ComboEmbalagem.Text = Trim(Fu_le_Meuini("NotaFiscal", "EmbalagemPadrao", 20))
            End If
            '
            CondPagto = OCondPagto.ConsultarCondiçãoPorCódigo(ListaPedidos(0).Condição)
            If Not CondPagto Is Nothing Then
                ComboCondPagto.Text = CondPagto.descrição
                CalcularDuplicatas()
            Else
                ' With PagamentoPadrao set to "S", an empty condition and a finalidade starting
                ' with "1", the user must pick a condition. The cursor is reset here because this
                ' exit skips the reset at the end.
                If UCase(Trim(Fu_le_Meuini("NotaFiscal", "PagamentoPadrao", 3))) = "S" And Trim(ComboCondPagto.Text) = "" And Mid(comboFinalidade.Text, 1, 1) = "1" Then
                    MsgBox("Favor Selecionar Condição de Pagamento.")
                    ComboCondPagto.Focus()
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    Exit Sub
                Else
                    ' Any CondicaoPagamentoPadrao value other than "S", including blank, is copied
                    ' into the combo before the installments are computed.
                    If Fu_le_Meuini("NotaFiscal", "CondicaoPagamentoPadrao", 200).Trim <> "S" Then
                        ComboCondPagto.Text = Fu_le_Meuini("NotaFiscal", "CondicaoPagamentoPadrao", 200).Trim
                        CalcularDuplicatas()
                    End If
                End If
            End If
            '
            'calcular simples Nacional 
            If Fu_le_Meuini("notafiscal", "calcular_Icms_ST_Difal", 3).ToUpper = "S" AndAlso Estado.SitTributária.ToUpper = "S" Then
                Calcular_ST_Simples_Difal(TotalDaNota.Text)
            End If
            '
            NumPedido.Enabled = False
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If   'ws_erro
    End Sub

#End Region

End Class
