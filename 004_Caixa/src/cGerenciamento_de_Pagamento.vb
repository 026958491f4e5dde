' Writes a received order to the main database in separate steps that share the global Conexao,
' cmd and Sql. PegaFormasDePagamentosUsadasNaCompra adds caixa credit rows per payment method, or
' per cheque. Tratamento_De_Movimento raises each item's saídas and adds a movimento row.
' Mudando_Status marks UltimoPedido with status '1'. Limpando_Dados zeroes formapagto.valor and
' the payment globals, so it must come after PegaFormasDePagamentosUsadasNaCompra, which reads
' those amounts.
Imports System.Data.OleDb

''' <summary>
''' Records a received order: a caixa row per payment method given on TelaRecebimento (formapagto.valor; per cheque of
''' the cheque form), the stock going out with a movimento row per item, the order's status; and clears the payment
''' screen. The reverse of Caixa.EstornarEstoque.
''' </summary>
Public Class cGerenciamento_de_Pagamento

    Public Sub PegaFormasDePagamentosUsadasNaCompra(ByVal ListaDePedidos As List(Of Model.Pedidos))
        Dim Formas As List(Of Model.FormaPagto) = New BLL.FormaPagto().ConsultarFormaPagtoLista("")
        ' When no payment methods come back, the method ends before opening a connection.
        If Formas Is Nothing Then Exit Sub
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        For Each Forma As Model.FormaPagto In Formas
            ' The cheques filled on the cheque form (Parcelar) are an entry each: value, date as vencto, bank, agency, note.
            Dim PorCheque As Boolean = Forma.tipo = "CHE" AndAlso VezesParcelasCheque > 0
            ' With three cheques filled, ObsChx runs 1 to 3 and writes three rows from those
            ' cheques' fields. Any other method writes one row with Forma.valor.
            For ObsChx = 1 To If(PorCheque, VezesParcelasCheque, 1)
                Try
                    If PorCheque Then Cheque.ObsChparcelas()
                    Dim Valor As Decimal = If(PorCheque, CDec(Cheque.Campo("TxtValorCh", ObsChx).Text), Forma.valor)
                    ' The two INSERTs differ only in the lançamento column, which is filled from
                    ' ContadorCaixa when CriarLançamentosCaixa is set.
                    If CriarLançamentosCaixa Then
                        Sql = "INSERT INTO Caixa(Data, DC, Recebimento, Valor, documento, vencto, pedidos, valorrecebido, operador, obs, banco, agência, lançamento) values (?,?,?,?,?,?,?,?,?,?,?,?,?)"
                    Else
                        Sql = "INSERT INTO Caixa(Data, DC, Recebimento, Valor, documento, vencto, pedidos, valorrecebido, operador, obs, banco, agência) values (?,?,?,?,?,?,?,?,?,?,?,?)"
                    End If
                    cmd = New OleDbCommand(Sql, Conexao)
                    ' The parameters are positional, so their order must match the column list.
                    ' The 13th parameter is added only for the first INSERT.
                    cmd.Parameters.AddWithValue("?", Caixa.DataDoCaixa.Value.Date)
                    cmd.Parameters.AddWithValue("?", "C")
                    cmd.Parameters.AddWithValue("?", Forma.DescriçãoPagto)
                    cmd.Parameters.AddWithValue("?", Valor)
                    ' Both documento and pedidos take the número of entry 0, the order's header.
                    cmd.Parameters.AddWithValue("?", CStr(ListaDePedidos(0).número))
                    ' For a cheque, vencto is that cheque's date; otherwise it is the till's day.
                    cmd.Parameters.AddWithValue("?", If(PorCheque, CDate(Cheque.Campo("TxtDataCh", ObsChx).Text), Caixa.DataDoCaixa.Value.Date))
                    cmd.Parameters.AddWithValue("?", CStr(ListaDePedidos(0).número))
                    cmd.Parameters.AddWithValue("?", Valor)
                    cmd.Parameters.AddWithValue("?", NomeDoUsuário & "")
                    ' ObsCheque is cut to 100 characters for any cheque-type method, even when it
                    ' is not split; other methods get a single space.
                    cmd.Parameters.AddWithValue("?", If(Forma.tipo = "CHE", Mid(ObsCheque & "", 1, 100), " "))
                    cmd.Parameters.AddWithValue("?", If(PorCheque, Cheque.Campo("TxtBanco", ObsChx).Text, " "))
                    cmd.Parameters.AddWithValue("?", If(PorCheque, Cheque.Campo("TxtAgência", ObsChx).Text, " "))
                    If CriarLançamentosCaixa Then
                        cmd.Parameters.AddWithValue("?", ContadorCaixa)
                        ' The counter advances once per row built: two rows get 41 and 42, and the
                        ' next receipt starts at 43.
                        ContadorCaixa += 1
                    End If
                    cmd.ExecuteNonQuery()
                    Caixa.LInhaLog = Caixa.LInhaLog & Now & " - recebido em " & Forma.DescriçãoPagto & ": " & Valor & vbNewLine
                Catch ex As Exception
                    MsgBox("Erro gravando recebimento no caixa. " & ex.Message, MsgBoxStyle.Critical)
                End Try
            Next
        Next
        Conexao.Close()
    End Sub

    ''' <summary>
    ''' Entry 0 is skipped because it is the header. Each item raises saídas by qte, then inserts a
    ''' movimento row of tipo "S".
    ''' </summary>
    Public Sub Tratamento_De_Movimento(ByVal ListaDePedidos As List(Of Model.Pedidos))
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        ' Entry 0 is the order's header; the items follow.
        For i As Integer = 1 To ListaDePedidos.Count - 1
            Try
                Sql = "update produtos set saídas = saídas + ? where estoque_codigo = ?"
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", ListaDePedidos(i).qte)
                cmd.Parameters.AddWithValue("?", ListaDePedidos(i).produto & "")
                ' saídas is updated before the movimento insert, in its own statement.
                cmd.ExecuteNonQuery()

                If CriarLançamentosMovimento Then
                    Sql = "INSERT INTO movimento(CodPro, Data, tipo, CliFor, NumDoc, qte, ValUnitário, desconto, vendedor, Hora, lançamento) values (?,?,?,?,?,?,?,?,?,?,?)"
                Else
                    Sql = "INSERT INTO movimento(CodPro, Data, tipo, CliFor, NumDoc, qte, ValUnitário, desconto, vendedor, Hora) values (?,?,?,?,?,?,?,?,?,?)"
                End If
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", ListaDePedidos(i).produto & "")
                cmd.Parameters.AddWithValue("?", Caixa.DataDoCaixa.Value.Date)
                cmd.Parameters.AddWithValue("?", "S")
                cmd.Parameters.AddWithValue("?", ListaDePedidos(i).cliente)
                cmd.Parameters.AddWithValue("?", CStr(ListaDePedidos(i).número))
                cmd.Parameters.AddWithValue("?", ListaDePedidos(i).qte)
                cmd.Parameters.AddWithValue("?", ListaDePedidos(i).valor)
                cmd.Parameters.AddWithValue("?", ListaDePedidos(i).desconto)
                cmd.Parameters.AddWithValue("?", ListaDePedidos(i).vendedor)
                ' Hora takes the current clock time, while Data is the till's chosen day, which
                ' can differ from today.
                cmd.Parameters.AddWithValue("?", Now)
                If CriarLançamentosMovimento Then
                    ' This works the same as ContadorCaixa: one number per movimento row built.
                    cmd.Parameters.AddWithValue("?", ContadorMovimento)
                    ContadorMovimento += 1
                End If
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                ' A failure on one item is logged and shown, then the loop goes on with the next
                ' item.
                Caixa.LInhaLog = Caixa.LInhaLog & Now & " erro ao baixar estoque: " & ListaDePedidos(i).produto & " pedido " & UltimoPedido & vbNewLine
                MsgBox("Erro Baixa de Estoque no produto: " & ListaDePedidos(i).produto & " " & ex.Message)
            End Try
        Next
        Conexao.Close()
    End Sub

    Public Sub Mudando_Status()
        Try
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
            Sql = "update pedidos set status ='1' where número =?"
            cmd = New OleDbCommand(Sql, Conexao)
            ' UltimoPedido must convert with CLng; if it cannot, the exception is caught and
            ' reported.
            cmd.Parameters.AddWithValue("?", CLng(UltimoPedido))
            cmd.ExecuteNonQuery()
            Conexao.Close()
        Catch ex As Exception
            MsgBox("Erro atualizando status em pedido. " & ex.Message)
        End Try
    End Sub

    ''' <summary>Takes back every amount given on the payment screen.</summary>
    Public Sub Limpando_Dados()
        Try
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
            ' Every formapagto row's valor is set back to the text '0,00', with no WHERE clause.
            cmd = New OleDbCommand("update formapagto set valor = '0,00'", Conexao)
            cmd.ExecuteNonQuery()
            Conexao.Close()
        Catch ex As Exception
            MsgBox("Erro limpando formas de pagamento. " & ex.Message)
        End Try
        AddPagto1xDIN = 0
        AddPagto1xCTC = 0
        AddPagto1xCHE = 0
        AddPagto1xOUT = 0
        troco = 0
        troco2 = 0
        ObsCheque = ""
        ' Resetting VezesParcelasCheque to 0 stops the next receipt from splitting cheques until
        ' the cheque form is filled again.
        VezesParcelasCheque = 0
        TelaRecebimento.txtRecebido.Text = "0,00"
        TelaRecebimento.txtRecebido.ForeColor = Color.Black
        TelaRecebimento.LabelTituloRecebido.ForeColor = Color.Black
        TelaRecebimento.cmdConfirmarPagamento.Enabled = False
        TelaRecebimento.GridPagamento()
    End Sub

End Class
