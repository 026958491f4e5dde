' Marks an order's item rows and header as invoiced in the pedidos table through OleDb. It also
' renames the fetched duplicatas after the invoice number, and spreads the discount, freight and
' expense totals across the item grid rows. The update routine opens and closes a new connection
' for each statement, and it collects failures in P and the log instead of throwing. All three
' apportioning routines work the same way: a row's share is its value over ValorProdutos, rounded
' to two places as a percentage and again as an amount, and the rounding leftover is settled on
' the last grid row.
Imports System.Data.OleDb
Imports NotaFiscal.Model

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each item from index Lançamento onward is updated in its own Try, so a failing row adds its
    ''' message to P and is logged while later rows still run. Afterwards the header row (lançamento
    ''' 0) of the order number taken from the first list item is updated, so the list needs at least
    ''' one item.
    ''' </summary>
    Private Sub AtualizarStatusEmPedido(ByVal Lançamento As Double)
        For i = Lançamento To ListaPedidos.Count - 1
            Try
                'Atualizar tabela de pedidos,
                Sql = " update pedidos set  statuspedido='03',numnota = ?,"
                Sql = Sql & " emissão=?,"
                Sql = Sql & " faltas = '0' ,"
                Sql = Sql & " faturar='0',"
                Sql = Sql & " faturado = ? "
                Sql = Sql & " where " & "número=? and produto =? and lançamento =?"

                Conexao = New OleDbConnection(ConnectionString)
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("@numnota", Trim(NúmeroDaNota.Text))
                ' The emission date and billed quantity are sent as CStr text, so their format
                ' follows the current culture.
                cmd.Parameters.AddWithValue("@emissao", CStr(Today))
                cmd.Parameters.AddWithValue("@faturado", CStr(ListaPedidos.Item(i).qte))
                cmd.Parameters.AddWithValue("@numero", ListaPedidos.Item(i).número)
                cmd.Parameters.AddWithValue("@produto", ListaPedidos.Item(i).produto)
                cmd.Parameters.AddWithValue("@lancamento", ListaPedidos.Item(i).lançamento)
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()
                'salvar log com detalhes da venda
                MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " & "Atualizando Pedido Faturado, Produto: " & ListaPedidos.Item(i).produto & " " & Trim(NúmeroDaNota.Text) & " - " & Sql), App_Path() & "LogNFeXML.dat")
            Catch ex As Exception
                P += "Erro Atualizando Pedido Faturado, Produto: " & ListaPedidos.Item(i).produto & " " & Err.Description & vbCrLf
                'salvar log com detalhes da venda
                MeuLog.log(String.Format("{0}", Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " & "Erro Atualizando Pedido Faturado, Produto: " & ListaPedidos.Item(i).produto & " " & Err.Description & " " & Trim(NúmeroDaNota.Text) & " - " & Sql), App_Path() & "LogNFeXML.dat")
            Finally
                ' This runs whether or not the update failed, so each iteration's connection is
                ' closed before the next one is created.
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
        Next

        'atualiza cabeçalho
        Dim númeroDoPedido = ListaPedidos.Item(0).número
        ' The baixarestoque setting under caixa picks the header status: "S" (case and surrounding
        ' spaces ignored) writes '0', and any other value writes '4'.
        If Fu_le_Meuini("caixa", "baixarestoque", 3).Trim.ToUpper = "S" Then
            Sql = " update pedidos set  status='0', statuspedido='03',numnota = ? where " & "número=?  and lançamento =0"
        Else
            Sql = " update pedidos set  status='4', statuspedido='03',numnota = ? where " & "número=?  and lançamento =0"
        End If
        Try
            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("@numnota", Trim(NúmeroDaNota.Text))
            cmd.Parameters.AddWithValue("@numero", númeroDoPedido)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            P += "Erro Atualizando Pedido Faturado(Header) " & Err.Description & vbCrLf
            'salvar log com detalhes da venda
            MeuLog.log(String.Format(Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " & "Erro Atualizando Pedido Faturado(Header)  " & Err.Description & " " & Trim(NúmeroDaNota.Text) & " - " & Sql), App_Path() & "LogNFeXML.dat")
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub

    Public Sub AtualizarDuplicatas()
        ListadeDuplicatas = OWduplicatas.ConsultarWDuplicatasPorCliente(codcli.Text, NúmeroDaNota.Text)

        ' On a Nothing result, recalculation happens only when TrocaValorDuplicatas is False, and
        ' ws_erro = 1 flags the failure to the caller.
        If ListadeDuplicatas Is Nothing Then
            MsgBox("Atenção! Verificar condição de pagamento, e tentar novamente." & Err.Description)
            'Quando por algum motivo a variável TrocaValorDuplicatas = False.
            If TrocaValorDuplicatas = False Then
                CalcularDuplicatas()
            End If
            ws_erro = 1
            Exit Sub
        End If

        For i = 0 To ListadeDuplicatas.Count - 1
            ' Each duplicata becomes the invoice number plus the ninth character of its current
            ' Duplicata, e.g. "xxxxxxxx2" with invoice 5678 gives "56782". NotaFiscal must be set
            ' before Duplicata is overwritten, or it would read that character from the rewritten
            ' value.
            ListadeDuplicatas.Item(i).NotaFiscal = NúmeroDaNota.Text & Mid(ListadeDuplicatas.Item(i).Duplicata, 9, 1)
            ListadeDuplicatas.Item(i).Duplicata = NúmeroDaNota.Text & Mid(ListadeDuplicatas.Item(i).Duplicata, 9, 1)
        Next
    End Sub

    ''' <summary>
    ''' Writes each row's discount share into cell 26 from its cell 6 value. Example: three rows of
    ''' 100 with ValorProdutos 300 and discount 10 give 33.33% and 3.33 each, a sum of 9.99, and the
    ''' last row is raised to 3.34.
    ''' </summary>
    Public Sub RatearDesconto()
        'rateio do desconto
        Dim LinhaMaiorVenda As Integer
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        If ValorProdutos.Text = 0 Then Exit Sub
        Dim ws_rateioDesconto, ws_somaRateio As Decimal
        ws_rateioDesconto = 0
        ws_somaRateio = 0
        For Each r In DataGridView1.Rows
            ws_rateioDesconto = FormatNumber(DataGridView1.Rows(r.index).Cells(6).Value / ValorProdutos.Text * 100, 2)
            ws_rateioDesconto = FormatNumber(Descontos.Text * ws_rateioDesconto / 100, 2)
            'controlando linha do rateio, deve ser a de maior valor
            ws_somaRateio += ws_rateioDesconto
            ' A row whose share would push the running sum past Descontos gets 0 instead, so
            ' inside the loop the sum never exceeds the discount.
            If ws_somaRateio > Descontos.Text Then
                ws_somaRateio -= ws_rateioDesconto
                ws_rateioDesconto = 0
            End If
            DataGridView1.Rows(r.index).Cells(26).Value = ws_rateioDesconto
            ' After the loop this holds the last row's index, and that row absorbs the rounding
            ' difference below.
            LinhaMaiorVenda = r.index
        Next

        If ws_somaRateio > Descontos.Text Then
            DataGridView1.Rows(LinhaMaiorVenda).Cells(26).Value = DataGridView1.Rows(LinhaMaiorVenda).Cells(26).Value - (ws_somaRateio - Descontos.Text)
        End If
        If ws_somaRateio < Descontos.Text Then
            DataGridView1.Rows(LinhaMaiorVenda).Cells(26).Value = FormatNumber(DataGridView1.Rows(LinhaMaiorVenda).Cells(26).Value + (Descontos.Text - ws_somaRateio), 2)
        End If
    End Sub
    ''' <summary>
    ''' Uses the same scheme for freight into cell 22, but reads the "Vr Total" column and also caps
    ''' the running percentage at 100. ws_percRateioFrete and ws_TotalRateio are reset on each call,
    ''' while ws_rateioFrete and ws_contador end holding the last row's share and index.
    ''' </summary>
    Public Sub RatearFrete()
        If ValorProdutos.Text = 0 Then Exit Sub
        ws_percRateioFrete = 0
        ws_TotalRateio = 0
        If Me.DataGridView1.Rows.Count = 0 Then Exit Sub
        For Each r In Me.DataGridView1.Rows
            ws_rateioFrete = FormatNumber(CDec(DataGridView1.Rows(r.index).Cells("Vr Total").Value) / ValorProdutos.Text * 100, 2)
            ws_percRateioFrete += ws_rateioFrete
            ' Example: if earlier rows total 66.67% and this row rounds to 33.34%, the sum 100.01
            ' cuts this row back to 33.33%.
            If ws_percRateioFrete > 100 Then
                ws_rateioFrete -= (ws_percRateioFrete - 100)
            End If
            ws_rateioFrete = FormatNumber(Frete.Text * Convert.ToDouble(ws_rateioFrete) / 100, 2)
            'controlando linha do rateio, deve ser a de maior valor
            ws_TotalRateio = FormatNumber(ws_TotalRateio + ws_rateioFrete, 2)
            If ws_TotalRateio > Frete.Text Then
                ws_rateioFrete -= FormatNumber(ws_TotalRateio - Frete.Text, 2)
                ws_TotalRateio -= FormatNumber(ws_TotalRateio - Frete.Text, 2)
            End If
            ws_contador = r.index
            DataGridView1.Rows(r.index).Cells(22).Value = ws_rateioFrete
            ws_contador = r.index
        Next
        If ws_TotalRateio > Frete.Text Then Exit Sub
        ' A total above Frete has already returned, so the gap Frete minus ws_TotalRateio is zero
        ' or positive here, and each branch adds it to the last row's share. Example: three rows
        ' of 100 with freight 10 give 3.33 each, and the last becomes 3.34.
        If ws_percRateioFrete > "100,00" Then
            If Frete.Text - ws_TotalRateio > 0 Then
                ws_rateioFrete += (Frete.Text - ws_TotalRateio)
            Else
                ws_rateioFrete -= (Frete.Text - ws_TotalRateio)
            End If
        Else
            If Frete.Text - ws_TotalRateio > 0 Then
                ws_rateioFrete += (Frete.Text - ws_TotalRateio)
            Else
                ws_rateioFrete -= (Frete.Text - ws_TotalRateio)
            End If
        End If
        DataGridView1.Rows(ws_contador).Cells(22).Value = ws_rateioFrete
    End Sub
    ''' <summary>
    ''' Natures whose description contains "Remessa para troca" are skipped. Otherwise the expense
    ''' goes into cell 27 like the discount but with no in-loop cap, so the last row takes the whole
    ''' rounding difference in either direction.
    ''' </summary>
    Public Sub RatearDespesas()
        If Me.Natureza.Descrição.Contains("Remessa para troca") Then Exit Sub
        'rateio das despesas
        If ValorProdutos.Text = 0 Then Exit Sub
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        Dim LinhaMaiorVenda As Integer
        Dim ws_rateioDespesas, ws_somaRateio As Decimal
        ws_rateioDespesas = 0
        ws_somaRateio = 0
        For Each r In DataGridView1.Rows
            ws_rateioDespesas = FormatNumber(DataGridView1.Rows(r.index).Cells(6).Value / ValorProdutos.Text * 100, 2)
            ws_rateioDespesas = FormatNumber(Despesas.Text * ws_rateioDespesas / 100, 2)
            ws_somaRateio += ws_rateioDespesas
            DataGridView1.Rows(r.index).Cells(27).Value = ws_rateioDespesas
            LinhaMaiorVenda = r.index
        Next
        'se o total rateado foi maior q a despesa ele subtrai a diferença
        'de acordo com o que já ficou registrado acima, da última linha por causa do maior valor
        If ws_somaRateio > Despesas.Text Then
            DataGridView1.Rows(LinhaMaiorVenda).Cells(27).Value = FormatNumber(DataGridView1.Rows(LinhaMaiorVenda).Cells(27).Value - (ws_somaRateio - Despesas.Text), 2)
        End If
        'se o total rateado foi menor q a despesa ele adiciona a diferença
        If ws_somaRateio < Despesas.Text Then
            DataGridView1.Rows(LinhaMaiorVenda).Cells(27).Value = FormatNumber(DataGridView1.Rows(LinhaMaiorVenda).Cells(27).Value + (Despesas.Text - ws_somaRateio), 2)
        End If
    End Sub
End Class
