' Shared helpers for the order screen frmTelaPedidos: fill its lookup combo boxes from the main
' database, read order settings from the INI file into shared variables, spread an order-wide
' discount over the line items, and look up a client's situation, classification, carrier and
' payment condition. Line items live in one of the tables Pedido1, Pedido2 or Pedido3 on the
' ConexaoWped database, picked by which tab page can take focus and kept in the shared
' AbaTabelaPedido. The discount routines first call RecalculoGlobal, which adds the lines'
' existing discounts into the shared DESCONTO_RATEIO, and then split that amount across the rows.
' All routines share the module-level Sql, cmd and MyDR objects, so they run one after another
' rather than together.
Imports System.Data.OleDb

Friend Class CodigosUtilitarios

    Public Shared VProd As Double

    ''' <summary>
    ''' Loads every lookup combo on frmTelaPedidos. Each query has its own Try block, so a failed
    ''' table shows a message and the remaining combos still load.
    ''' </summary>
    Public Shared Sub CarregarCombos()
        Try
            ' The main connection is opened here once, before any query. If it cannot be opened,
            ' the message is shown and End stops the whole application, because none of the combos
            ' could be filled without it.
            Conexao = New OleDbConnection(connectionString)
            Conexao.Open()
        Catch ex As Exception
            MsgBox("Erro na Abertura do Banco de Dados. " & Err.Description)
            End
        End Try


        '************** POPULANDO OS COMBOES ***************
        Sql = "Select CódigoOperação,DescrOperação from Operação order by DescrOperação "
        ' Each block follows the same steps: fill a fresh DataTable through an adapter on Conexao,
        ' then bind it with the text column as DisplayMember and the code column as ValueMember,
        ' so SelectedValue returns the code.
        Try
            cmd = New OleDbCommand(Sql, Conexao)
            Dim da As New OleDbDataAdapter(Sql, Conexao)
            Dim dt As New DataTable
            da.Fill(dt)

            ' carregaCombo is False only while the binding changes and goes back to True once
            ' binding succeeds. If Fill or the binding throws, the flag stays False.
            carregaCombo = False
            ' Setting DataSource to Nothing first drops any earlier binding, so calling this
            ' routine again replaces the list rather than mixing the old and new tables.
            frmTelaPedidos.cboxOperacaoTB1.DataSource = Nothing
            frmTelaPedidos.cboxOperacaoTB1.DataSource = dt
            frmTelaPedidos.cboxOperacaoTB1.DisplayMember = "DescrOperação"
            frmTelaPedidos.cboxOperacaoTB1.ValueMember = "CódigoOperação"
            carregaCombo = True
        Catch ex As Exception
            MsgBox("Erro na Busca de Operação(Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try

        Sql = "Select código,descrição from condições order by descrição asc"
        Try
            cmd = New OleDbCommand(Sql, Conexao)

            Dim da As New OleDbDataAdapter(Sql, Conexao)
            Dim dt As New DataTable
            da.Fill(dt)

            carregaCombo = False
            frmTelaPedidos.cboxCondPagtoTB1.DataSource = Nothing
            frmTelaPedidos.cboxCondPagtoTB1.DataSource = dt
            frmTelaPedidos.cboxCondPagtoTB1.DisplayMember = "descrição"
            frmTelaPedidos.cboxCondPagtoTB1.ValueMember = "código"
            carregaCombo = True
        Catch ex As Exception
            MsgBox("Erro na Busca de Condições(Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try

        ' Sellers whose name is 'inativo' are left out of this combo, while the representative
        ' combo below uses the same table without that filter.
        Sql = "Select código,nome from vendedores where nome <> 'inativo' order by nome asc"
        Try
            cmd = New OleDbCommand(Sql, Conexao)

            Dim da As New OleDbDataAdapter(Sql, Conexao)
            Dim dt As New DataTable
            da.Fill(dt)

            carregaCombo = False
            frmTelaPedidos.cboxVendedorTB1.DataSource = Nothing
            frmTelaPedidos.cboxVendedorTB1.DataSource = dt
            frmTelaPedidos.cboxVendedorTB1.DisplayMember = "nome"
            frmTelaPedidos.cboxVendedorTB1.ValueMember = "código"
            carregaCombo = True
        Catch ex As Exception
            MsgBox("Erro na Busca de Vendedores(Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try

        Sql = "Select código,empresa from transportadora order by empresa asc"
        Try
            cmd = New OleDbCommand(Sql, Conexao)
            Dim da As New OleDbDataAdapter(Sql, Conexao)
            Dim dt As New DataTable
            da.Fill(dt)

            carregaCombo = False
            frmTelaPedidos.cboxTransporteTB1.DataSource = Nothing
            frmTelaPedidos.cboxTransporteTB1.DataSource = dt
            frmTelaPedidos.cboxTransporteTB1.DisplayMember = "Empresa"
            frmTelaPedidos.cboxTransporteTB1.ValueMember = "código"
            carregaCombo = True
        Catch ex As Exception
            MsgBox("Erro na Busca de Transportadora(Combo). " & Err.Description, MsgBoxStyle.OkOnly, "ERRO")
        End Try

        Sql = "Select código,nome from vendedores order by nome asc"
        Try
            cmd = New OleDbCommand(Sql, Conexao)
            Dim da As New OleDbDataAdapter(Sql, Conexao)
            Dim dt As New DataTable
            da.Fill(dt)

            carregaCombo = False
            frmTelaPedidos.cboxRepresentante.DataSource = Nothing
            frmTelaPedidos.cboxRepresentante.DataSource = dt
            frmTelaPedidos.cboxRepresentante.DisplayMember = "nome"
            frmTelaPedidos.cboxRepresentante.ValueMember = "código"
            carregaCombo = True
        Catch ex As Exception
            MsgBox("Erro na Busca de Representantes(Combo). " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try
        frmTelaPedidos.cboxTabelaTB1.DisplayMember = "A Vista"
        frmTelaPedidos.cboxTabelaTB1.DisplayMember = "Tabela"
        frmTelaPedidos.cboxTabelaTB1.DisplayMember = "Promoção"
        ' The three price-table names are added only when the list is empty, so a second call does
        ' not duplicate them. These are the same texts that VerificaSituacaoCliente puts into
        ' SitCliente.
        If frmTelaPedidos.cboxTabelaTB1.Items.Count = 0 Then
            frmTelaPedidos.cboxTabelaTB1.Items.Add("A Vista")
            frmTelaPedidos.cboxTabelaTB1.Items.Add("Tabela")
            frmTelaPedidos.cboxTabelaTB1.Items.Add("Promoção")
        End If

        Sql = "Select codigo,Status from StatusPedido order by Status asc"
        Try
            cmd = New OleDbCommand(Sql, Conexao)
            Dim da As New OleDbDataAdapter(Sql, Conexao)
            Dim dt As New DataTable
            da.Fill(dt)

            carregaCombo = False
            frmTelaPedidos.ComboStatus1.DataSource = Nothing
            frmTelaPedidos.ComboStatus1.DataSource = dt
            frmTelaPedidos.ComboStatus1.DisplayMember = "Status"
            frmTelaPedidos.ComboStatus1.ValueMember = "codigo"
            carregaCombo = True
        Catch ex As Exception
            MsgBox("Erro na Busca de Status(Combo). " & Err.Description, MsgBoxStyle.OkOnly, "ERRO")
        End Try

        Sql = "Select codigo,Tipo from TipoPedido order by Tipo asc"
        Try
            cmd = New OleDbCommand(Sql, Conexao)
            Dim da As New OleDbDataAdapter(Sql, Conexao)
            Dim dt As New DataTable
            da.Fill(dt)

            carregaCombo = False
            frmTelaPedidos.ComboTipoPedido.DataSource = Nothing
            frmTelaPedidos.ComboTipoPedido.DataSource = dt
            frmTelaPedidos.ComboTipoPedido.DisplayMember = "Tipo"
            frmTelaPedidos.ComboTipoPedido.ValueMember = "codigo"
            carregaCombo = True
        Catch ex As Exception
            MsgBox("Erro na Busca de Status(Combo). " & Err.Description, MsgBoxStyle.OkOnly, "ERRO")
        End Try

        ' Fills the volume combo with two-digit strings "01" through "20"; Format(i, "00") pads
        ' single digits, for example 7 becomes "07".
        Dim i As Integer
        i = 1
        Do Until i > 20
            frmTelaPedidos.ComboVolume.Items.Add(Format(i, "00"))
            i = i + 1
        Loop

    End Sub
    ''' <summary>
    ''' Reads the order section of the INI file into shared flags and values. Flags count as True
    ''' only when the trimmed, upper-cased value is "S", so a missing or blank key means False.
    ''' </summary>
    Public Shared Sub LendoEstoqueINI()
        If Fu_le_Meuini("pedido", "PermitirRegravar", 3).Trim.ToUpper = "S" Then
            PermitirRegravar = True
        Else
            PermitirRegravar = False
        End If
        If Fu_le_Meuini("pedido", "ResetarOperacaoVenda", 3).Trim.ToUpper = "S" Then
            ResetarOperaçãoVenda = True
        Else
            ResetarOperaçãoVenda = False
        End If
        ' A blank font size or row height falls back to 10 and 40; otherwise the trimmed text is
        ' assigned and converted to the variable's type.
        If Fu_le_Meuini("pedido", "TamanhoFonteGrid", 3).Trim <> "" Then
            FonteGridTela = Fu_le_Meuini("pedido", "TamanhoFonteGrid", 3).Trim
        Else
            FonteGridTela = 10
        End If
        If Fu_le_Meuini("pedido", "AlturaLinhaGrid", 3).Trim <> "" Then
            AlturaGridTela = Fu_le_Meuini("pedido", "AlturaLinhaGrid", 3).Trim
        Else
            AlturaGridTela = 40
        End If
        If Fu_le_Meuini("pedido", "faturarparcial", 3).Trim.ToUpper = "S" Then
            FaturarParcial = True
        Else
            FaturarParcial = False
        End If

        ' When the Status key is missing or blank, it is written as "N", so the next read of that
        ' key finds a value.
        If UCase(Fu_le_Meuini("Pedido", "Status", 3)) = "" Then
            EscreveIni("Pedido", "Status", "N")
        End If
        If UCase(Trim(Fu_le_Meuini("Pedido", "RecalculaPedido", 10))) = "S" Then
            Recalcular = True
        Else
            Recalcular = False
        End If
        AgruparItensINI = Fu_le_Meuini("Pedido", "AgruparItens", 3)
        Comanda = Fu_le_Meuini("Pedido", "Comanda", 3)
        DigitarValorINI = Fu_le_Meuini("Pedido", "DigitarValor", 3)
        PorcentagemMaximoDescontoINI = Fu_le_Meuini("Pedido", "DescontoMaximo", 10)
        ' An empty maximum-discount setting means 100, which places no limit below the full order
        ' value.
        If Trim(PorcentagemMaximoDescontoINI) = "" Then
            PorcentagemMaximoDescontoINI = 100
        End If
        RatearDescontoINI = Fu_le_Meuini("Pedido", "rateardesconto", 3)
        ComissaoNoPedidoINI = Fu_le_Meuini("Pedido", "ComissaoNoPedido", 3)
        BaixarEstoquePedidoINI = Fu_le_Meuini("Sistema", "BaixarEstoquePedido", 3)
        ImprimirClienteINI = Fu_le_Meuini("Pedido", "ImprimirCliente", 3)
        ImprimirTransportadora = Fu_le_Meuini("Pedido", "ImprimirTransportadora", 3)
        ImprimirTelefoneINI = Fu_le_Meuini("Pedido", "ImprimirTelefone", 3)
        ImprimeVendedorINI = Fu_le_Meuini("Pedido", "ImprimeVendedor", 3)

        ImprimirEnderecoINI = Fu_le_Meuini("Pedido", "ImprimirEndereco", 3)
        ImprimirReferênciaINI = Fu_le_Meuini("Pedido", "ImprimirReferencia", 3)
        PerguntarImprimirINI = Fu_le_Meuini("Pedido", "PerguntarImprimir", 3)
        ExibirPedidoNaTelaINI = Fu_le_Meuini("Pedido", "ExibirPedidoNaTela", 3)
        ExibirNúmeroPedidoNaTelaINI = Fu_le_Meuini("Pedido", "MostrarNumeroTela", 3)
        LimparCampoDescontoINI = Fu_le_Meuini("Pedido", "LimparCampoDesconto", 3)
        LimparVendedorINI = Fu_le_Meuini("Pedido", "LimparVendedor", 3)
        ImprimirCopiaINI = Fu_le_Meuini("Pedido", "ImprimirCopia", 3)
        ImprimirINI = Fu_le_Meuini("Pedido", "Imprimir", 3)
        SenhaDescontoINI = Fu_le_Meuini("Pedido", "SenhaDesconto", 15)
        ImprimirA4 = Fu_le_Meuini("Pedido", "PedidoA4", 15)
        SelecionarImpressora = Fu_le_Meuini("Pedido", "SelecionarImpressora", 3)
        Comanda = Fu_le_Meuini("Pedido", "Comanda", 3)
    End Sub

    ''' <summary>
    ''' Spreads the fixed amount DESCONTO_RATEIO over every line of the active order table in
    ''' proportion to each line's share of the subtotal, rewriting unit price and total and zeroing
    ''' the line discount. The shared running totals are reset at the end, so each call starts from
    ''' zero.
    ''' </summary>
    Public Shared Sub RateioDescontoGlobal()
        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If

        ' The table is chosen from the first tab page that can take focus. If none can,
        ' AbaTabelaPedido keeps its previous value.
        If frmTelaPedidos.tbPedido1.CanFocus Then
            AbaTabelaPedido = "Pedido1"
        ElseIf frmTelaPedidos.tbPedido2.CanFocus Then
            AbaTabelaPedido = "Pedido2"
        ElseIf frmTelaPedidos.tbPedido3.CanFocus Then
            AbaTabelaPedido = "Pedido3"
        End If

        ' RecalculoGlobal adds the lines' current discounts into DESCONTO_RATEIO before they are
        ' zeroed below, and it closes ConexaoWped on exit, which is why the connection is checked
        ' again right after.
        RecalculoGlobal()

        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If
        Sql = "select sum(valor*qte) as ValorTotal from " & AbaTabelaPedido & ""
        cmd = New OleDbCommand(Sql, ConexaoWped)
        ' CloseConnection ties ConexaoWped to this reader, so closing the reader also closes the
        ' connection.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read Then
            VALOR_SUBTOTAL = Format(CDbl(MyDR("ValorTotal")), "###,##0.00")
        End If
        Dim QteTotalRT As Decimal = 0

        Sql = "select lançamento,produto, valor, qte,Total from " & AbaTabelaPedido & ""
        cmd = New OleDbCommand(Sql, ConexaoWped)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try

            ' Worked example, with a subtotal of 200 and a discount of 20: a line of 2 x 75 = 150
            ' is 75%, takes 15 and becomes 135, so its unit price is 67.50. A line of 1 x 50 is
            ' 25%, takes 5 and becomes 45. The shares sum to exactly 20, so no adjustment follows.
            Do While MyDR.Read
                TOTAL_RT = FormatNumber(MyDR("valor") * MyDR("qte"), 2)
                ProdutoRT = MyDR("produto")
                PorcentagemRT = FormatNumber((TOTAL_RT / VALOR_SUBTOTAL) * 100, 2)
                ValorRT = FormatNumber(((DESCONTO_RATEIO * PorcentagemRT) / 100), 2)
                TotalDescontoRT = TotalDescontoRT + ValorRT
                PorcentagemTotalRT = PorcentagemTotalRT + PorcentagemRT
                TOTAL_RT = FormatNumber((TOTAL_RT - ValorRT), 2)
                TOTAL_RT = FormatNumber(TOTAL_RT / MyDR("qte"), 2)
                ' Each row is matched on both product and entry number (lançamento). Quotes in the
                ' product code are doubled so the string literal stays valid.
                MySql = "update " & AbaTabelaPedido & " set desconto = '0', valor ='" & TOTAL_RT & "', Total = '" & FormatNumber(TOTAL_RT * MyDR("qte"), 2) & "'  where produto ='" & Replace(ProdutoRT, "'", "''") & "' and lançamento=" & MyDR("lançamento")
                cmd = New OleDbCommand(MySql, ConexaoWped)
                cmd.CommandText = MySql
                cmd.ExecuteNonQuery()
                ' The entry number and quantity of the last row read are kept, so that row can
                ' absorb any rounding gap after the loop.
                Contador = MyDR("lançamento")
                QteTotalRT = MyDR("qte")
            Loop

            ' Rounding each share to cents can miss the target. With three 100.00 lines and a
            ' discount of 10, each share is 3.33 and the total is 9.99. The second branch then
            ' takes the missing 0.01 from the last line, whose total becomes 96.66 instead of
            ' 96.67.
            If DESCONTO_RATEIO < TotalDescontoRT Then
                TOTAL_RT = FormatNumber(TOTAL_RT + (TotalDescontoRT - DESCONTO_RATEIO), 2)
                MySql = "update " & AbaTabelaPedido & " set desconto = '0', valor ='" & TOTAL_RT & "', Total = '" & TOTAL_RT * QteTotalRT & "'  where produto ='" & Replace(ProdutoRT, "'", "''") & "' and lançamento =" & Contador
            End If
            If DESCONTO_RATEIO > TotalDescontoRT Then
                ws_valorAux = FormatNumber((TOTAL_RT * QteTotalRT) - (DESCONTO_RATEIO - TotalDescontoRT), 2)
                MySql = "update " & AbaTabelaPedido & " set desconto = '0', valor ='" & FormatNumber((ws_valorAux / QteTotalRT), 2) & "', Total = '" & ws_valorAux & "'  where produto ='" & Replace(ProdutoRT, "'", "''") & "' and lançamento =" & Contador
            End If
            cmd = New OleDbCommand(MySql, ConexaoWped)
            cmd.CommandText = MySql
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("Erro Rateio erroL202RTP " & Err.Description, MsgBoxStyle.Critical, "Erro")
        End Try
        ' The shared accumulators are zeroed after the label refresh. Without this, the next call
        ' would add its shares on top of this call's totals and trigger a false rounding
        ' correction.
        If ConexaoWped.State = ConnectionState.Open Then
            ConexaoWped.Close()
        End If

        frmTelaPedidos.ValorLabel_TB1()
        PorcentagemRT = 0
        TotalDescontoRT = 0
        ValorRT = 0
        PorcentagemTotalRT = 0
    End Sub
    ''' <summary>
    ''' Applies the percentage typed in txtDescPercentualTB1 to each line's unit price and subtracts
    ''' it in the table, capping the running discount at that percentage of the order total shown in
    ''' lblTotalPedido.
    ''' </summary>
    Public Shared Sub RateioDescontoGlobalPercentual()
        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If

        If frmTelaPedidos.tbPedido1.CanFocus Then
            AbaTabelaPedido = "Pedido1"
        ElseIf frmTelaPedidos.tbPedido2.CanFocus Then
            AbaTabelaPedido = "Pedido2"
        ElseIf frmTelaPedidos.tbPedido3.CanFocus Then
            AbaTabelaPedido = "Pedido3"
        End If

        RecalculoGlobal()

        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If
        Sql = "select sum(valor*qte) as ValorTotal from " & AbaTabelaPedido & ""
        cmd = New OleDbCommand(Sql, ConexaoWped)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read Then
            VALOR_SUBTOTAL = Format(CDbl(MyDR("ValorTotal")), "###,##0.00")
        End If
        Dim QteTotalRT As Decimal = 0

        Sql = "select lançamento,produto, valor, qte,Total from " & AbaTabelaPedido & ""
        cmd = New OleDbCommand(Sql, ConexaoWped)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Dim ws_valor, ws_desco, ws_totalAux, ws_totalDescontado As Decimal

        Dim ws_totalPedidoDesco As String

        ' The target discount for the whole order, rounded to cents. For example, a total of 300
        ' at 10% gives 30.00.
        ws_totalPedidoDesco = FormatNumber(frmTelaPedidos.lblTotalPedido.Text * frmTelaPedidos.txtDescPercentualTB1.Text / 100, 2)

        Try
            Do While MyDR.Read

                ' The discount per unit is the line's price times the percentage. ws_totalAux
                ' accumulates that amount multiplied by the quantity across all lines read so far.
                ws_desco = FormatNumber((MyDR("valor") * frmTelaPedidos.txtDescPercentualTB1.Text) / 100, 2)
                ws_totalAux = FormatNumber(ws_totalAux + (ws_desco * MyDR("qte")), 2)

                ' If the running sum passes the target, the excess is taken back from this line's
                ' unit discount. For example, with a target of 30.00 and a running sum of 28.00, a
                ' line of 2 x 10.50 gives 1.05 per unit and the sum reaches 30.10. The unit
                ' discount then becomes 1.05 - 0.10 / 2 = 1.00.
                If ws_totalAux > ws_totalPedidoDesco Then
                    ws_desco = ws_desco - ((ws_totalAux - ws_totalPedidoDesco) / MyDR("qte"))
                End If

                TOTAL_RT = ws_desco
                ProdutoRT = MyDR("produto")
                ' Price and total are reduced in place from their stored values, so the result
                ' depends on what the table holds at the moment of the call.
                MySql = "update " & AbaTabelaPedido & " set desconto = '0', valor = valor -'" & TOTAL_RT & "', Total = total -  '" & FormatNumber((TOTAL_RT * MyDR("qte")), 2) & "'  where produto ='" & Replace(ProdutoRT, "'", "''") & "' and lançamento=" & MyDR("lançamento")

                cmd = New OleDbCommand(MySql, ConexaoWped)
                cmd.CommandText = MySql
                cmd.ExecuteNonQuery()

                Contador = MyDR("lançamento")
                QteTotalRT = MyDR("qte")
            Loop
        Catch ex As Exception
            MsgBox("Erro Rateio erroL202RTP " & Err.Description, MsgBoxStyle.Critical, "Erro")
        End Try
        If ConexaoWped.State = ConnectionState.Open Then
            ConexaoWped.Close()
        End If

        frmTelaPedidos.ValorLabel_TB1()
        PorcentagemRT = 0
        TotalDescontoRT = 0
        ValorRT = 0
        PorcentagemTotalRT = 0
    End Sub


    ''' <summary>
    ''' Recomputes the active order table's gross total (quantity x price), shows it in
    ''' lblTotalPedido, and adds the sum of the line discounts to DESCONTO_RATEIO. Because that
    ''' value is added rather than assigned, callers see the previous amount plus the line
    ''' discounts.
    ''' </summary>
    Public Shared Sub RecalculoGlobal()
        If frmTelaPedidos.tbPedido1.CanFocus Then
            AbaTabelaPedido = "Pedido1"
        ElseIf frmTelaPedidos.tbPedido2.CanFocus Then
            AbaTabelaPedido = "Pedido2"
        ElseIf frmTelaPedidos.tbPedido3.CanFocus Then
            AbaTabelaPedido = "Pedido3"
        End If

        ' If no tab page could take focus and no table was chosen before, the first order table is
        ' used.
        If AbaTabelaPedido = Nothing Then
            AbaTabelaPedido = "Pedido1"
        End If

        Try
            If ConexaoWped.State = ConnectionState.Closed Then
                ConexaoWped = New OleDbConnection(ConnectionStringWped)
                ConexaoWped.Open()
            End If
        Catch ex As Exception
            MsgBox("Erro Abrindo Conexão Wped: " & Err.Description)
        End Try

        ' The total is calculated in the query as qte * valor, so the stored Total column is not
        ' used for the subtotal here.
        Sql = "SELECT produto, qte, valor, desconto, qte *  valor AS total from " & AbaTabelaPedido & ""
        cmd = New OleDbCommand(Sql, ConexaoWped)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        SomaDesconto_Recalculo = 0
        SubTotal1 = 0
        Do While MyDR.Read
            If MyDR("desconto") <> 0 Then
                SomaDesconto_Recalculo = SomaDesconto_Recalculo + MyDR("desconto")
            End If
            SubTotal1 = SubTotal1 + MyDR("total")
        Loop

        frmTelaPedidos.lblTotalPedido.Text = FormatNumber(SubTotal1, 2)
        DESCONTO_RATEIO = DESCONTO_RATEIO + SomaDesconto_Recalculo

        ' The main connection is reopened if an earlier reader using CloseConnection has closed
        ' it, so later lookups on Conexao find it open.
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        If ConexaoWped.State = ConnectionState.Open Then
            ConexaoWped.Close()
        End If

    End Sub
    ''' <summary>
    ''' Compares the discount built into the stored totals with DESCONTO_RATEIO and moves the
    ''' difference onto the line with the highest lançamento. The table comes from the shared
    ''' AbaTabelaPedido, so it must have been set by an earlier routine.
    ''' </summary>
    Public Shared Sub Arredondamento()
        DESCONTO_RATEIO = 0
        '============================== ARREDONDAMENTO ==================================='
        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If

        Sql = "Select sum(Valor*qte) as [ValorInteiro], Sum(Desconto) as DesconTo, sum(Total) as [SubTotal] from " & AbaTabelaPedido & ""
        cmd = New OleDbCommand(Sql, ConexaoWped)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        Try
            If MyDR.Read Then
                Dim SomaTotal, valor, valor2 As Double
                ' SomaTotal is the gross value minus the sum of the stored Total column, which is
                ' the discount actually built into the line totals. For example, a gross of 300.00
                ' and totals of 290.01 give 9.99.
                SomaTotal = Format(MyDR("ValorInteiro") - MyDR("SubTotal"), "###,##0.00")
                If DESCONTO_RATEIO > SomaTotal Then
                    valor = Format(DESCONTO_RATEIO - SomaTotal, "###,##0.00")

                    ' Only the last entry is changed, through the subquery on max(lançamento), so
                    ' the correction always falls on one row.
                    Sql = "select desconto, total from " & AbaTabelaPedido & " where lançamento in (select max(lançamento) as UltimoLançamento from " & AbaTabelaPedido & ")"
                    cmd = New OleDbCommand(Sql, ConexaoWped)
                    MyDr1 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If MyDr1.Read Then
                        Sql = "update " & AbaTabelaPedido & " set desconto = '" & MyDr1("Desconto") + valor & "', total = '" & MyDr1("total") - valor & "' where lançamento in (select max(lançamento) as UltimoLançamento from " & AbaTabelaPedido & ")"

                        cmd = New OleDbCommand(Sql, ConexaoWped)
                        cmd.CommandText = Sql
                        cmd.ExecuteNonQuery()
                    End If
                ElseIf DESCONTO_RATEIO < SomaTotal Then
                    ' Taking the example above with DESCONTO_RATEIO at 0: valor2 is 9.99, so the
                    ' last line's desconto goes down by 9.99 and its total goes up by 9.99.
                    valor2 = Format(SomaTotal - DESCONTO_RATEIO, "###,##0.00")

                    Sql = "select desconto, total from " & AbaTabelaPedido & " where lançamento in (select max(lançamento) as UltimoLançamento from " & AbaTabelaPedido & ")"
                    cmd = New OleDbCommand(Sql, ConexaoWped)
                    MyDr1 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If MyDr1.Read Then
                        Sql = "update " & AbaTabelaPedido & " set desconto = '" & MyDr1("Desconto") - valor2 & "', total = '" & MyDr1("total") + valor2 & "' where lançamento in (select max(lançamento) as UltimoLançamento from " & AbaTabelaPedido & ")"
                        cmd = New OleDbCommand(Sql, ConexaoWped)
                        cmd.CommandText = Sql
                        cmd.ExecuteNonQuery()
                    End If
                End If

            End If
        Catch ex As Exception
            MsgBox("Erro Arredondamento erroL370Arr " & Err.Description, MsgBoxStyle.OkOnly, "Erro")
        End Try
        If ConexaoWped.State = ConnectionState.Open Then
            ConexaoWped.Close()
        End If
    End Sub
    ''' <summary>
    ''' Maps the client's situation to a price-table name in SitCliente. The code looked up comes
    ''' from the shared Situação value, and nothing happens when it is zero or less.
    ''' </summary>
    Public Shared Sub VerificaSituacaoCliente(ByVal CodClienteSit As String)
        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
        End If
        If Situação > 0 Then
            Sql = "SELECT sit_codigo,sit_descrição FROM situação WHERE sit_codigo=" & Val(Situação)
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Try
                If MyDR.Read Then
                    ' The description is upper-cased before matching. Several situations share a
                    ' price table: A VISTA, REVENDA and ATACADO map to "A Vista", while
                    ' CONSIGNAÇÃO, PROMOÇÃO and SITE map to "Promoção".
                    Select Case MyDR("sit_descrição").ToString.ToUpper
                        Case "A VISTA"
                            SitCliente = "A Vista"
                        Case "REVENDA"
                            SitCliente = "A Vista"
                        Case "ATACADO"
                            SitCliente = "A Vista"
                        Case "CONSIGNAÇÃO"
                            SitCliente = "Promoção"
                        Case "PROMOÇÃO"
                            SitCliente = "Promoção"
                        Case "SITE"
                            SitCliente = "Promoção"
                        Case "TABELA"
                            SitCliente = "Tabela"
                        Case "RETIRA", "RETIRADA"
                            SitCliente = "Retirada"
                        ' For a blocked client, the user is warned and the screen falls back to
                        ' the generic client "000000"/"Consumidor", so the order continues without
                        ' the blocked client.
                        Case "BLOQUEADO", "Bloqueado"
                            SitCliente = "BLOQUEADO"
                            MsgBox("Atenção! Cliente Bloqueado!", vbCritical, "ATENÇÃO!")
                            frmTelaPedidos.txtCodClienteTB1.Text = "000000"
                            frmTelaPedidos.txtNomeCliTB1.Text = "Consumidor"
                            ws_erro = 0
                        ' An unknown description, or no row for the code, leaves SitCliente as
                        ' "TABELA" in upper case.
                        Case Else
                            SitCliente = "TABELA"
                    End Select
                Else
                    SitCliente = "TABELA"
                End If
            Catch ex As Exception
                MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Shows the classification description for the given code in LblClassificação, or clears the
    ''' label when no row matches. Val turns non-numeric input into 0.
    ''' </summary>
    Public Shared Sub VerificaClassificaçãoCliente(ByVal ClassCliente As String)
        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDbConnection(connectionString)
            Conexao.Open()
        End If
        Sql = "SELECT class_codigo,class_descrição FROM classificação WHERE class_codigo=" & Val(ClassCliente)
        cmd = New OleDbCommand(Sql, Conexao)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try
            If MyDR.Read Then
                frmTelaPedidos.LblClassificação.Text = Trim(MyDR("class_descrição"))
            Else
                frmTelaPedidos.LblClassificação.Text = ""
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the client's default carrier and, when a row exists, selects it in the carrier
    ''' combo and stores the code in CliTransp. Otherwise CliTransp is set to an empty string.
    ''' </summary>
    Public Shared Sub VerificaTransportadora(ByVal CodClienteSit As String)
        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDbConnection(connectionString)
            Conexao.Open()
        End If
        Sql = "SELECT CodCli,CodTransp FROM CliTransp where codcli  = '" & Val(CodClienteSit) & "'"
        cmd = New OleDbCommand(Sql, Conexao)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try
            If MyDR.Read Then
                ' SelectedValue is set as an Integer so it can match the codes bound as
                ' ValueMember in CarregarCombos.
                frmTelaPedidos.cboxTransporteTB1.SelectedValue = CInt(Val(MyDR("CodTransp")))
                CliTransp = MyDR("CodTransp")
            Else
                CliTransp = ""
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the client's payment condition in clicondpagto, selects it in the condition combo
    ''' and stores it in CliCondicao. When no row exists, CliCondicao is set to an empty string and
    ''' the combo is left unchanged.
    ''' </summary>
    Public Shared Sub VerificaCondicao(ByVal CodClienteSit As String)
        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDbConnection(connectionString)
            Conexao.Open()
        End If
        Sql = "SELECT cliente,condição FROM clicondpagto WHERE cliente  = " & Val(CodClienteSit) & ""
        cmd = New OleDbCommand(Sql, Conexao)
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try
            If MyDR.Read Then
                ' The selection takes effect only if this value matches a código bound to the
                ' combo by CarregarCombos, which therefore has to run first.
                frmTelaPedidos.cboxCondPagtoTB1.SelectedValue = MyDR("condição")
                CliCondicao = MyDR("condição")
            Else
                CliCondicao = ""
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
        End Try

    End Sub
End Class
