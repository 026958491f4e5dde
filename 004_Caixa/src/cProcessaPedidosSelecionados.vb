''' <summary>
''' Merges several orders into the one with the highest number. AgrupaPedido finds that number.
''' BuscaProdutos copies every item line of the other orders into it under new lançamento numbers,
''' then recomputes its totals in the pedidos and caixa tables. DeletaPedidosMenores then removes
''' the other orders. The steps share the global Conexao, cmd and Sql plus the fields maiorNumPed,
''' MaxLan, ListaPedidos and wErro, and errors are shown with MsgBox instead of being thrown.
''' </summary>
Public Class cProcessaPedidosSelecionados

    ''' <summary>
    ''' Highest order number found by AgrupaPedido. Every insert, update and the return value target
    ''' it, and it is only ever raised, never lowered.
    ''' </summary>
    Private maiorNumPed As Decimal
    ''' <summary>
    ''' Set True by BuscaProdutos when a lookup, an insert or the order total update fails.
    ''' AgrupaPedido reads it to decide whether to delete the source orders.
    ''' </summary>
    Private wErro As Boolean
    ''' <summary>
    ''' Lançamento counter. It is seeded from the target order's current maximum and incremented
    ''' before each copied line is inserted.
    ''' </summary>
    Dim MaxLan As Integer

    ''' <summary>
    ''' Totals over all lines of the merged order, written to its lançamento 0 row and to the caixa
    ''' row.
    ''' </summary>
    Dim ValorPedido As Decimal
    Dim QteTotal As Decimal
    ''' <summary>
    ''' Reads order lines. ListaPedidos first holds one source order's lines, then the merged
    ''' order's lines.
    ''' </summary>
    Dim oListaPedidos As New BLL.Pedidos
    Dim ListaPedidos As New List(Of Model.Pedidos)

    Dim numPedido As New List(Of String)
    Dim numProds As New List(Of String)
    Dim qteProds As New List(Of String)
    Dim valorProds As New List(Of String)
    Dim descontoProds As New List(Of String)
    Dim acresProds As New List(Of String)
    Dim custoProds As New List(Of String)


    Public Function AgrupaPedido(ByVal peds As List(Of String)) As String
        ' For Each converts each string to Decimal, so non-numeric text throws out of
        ' AgrupaPedido. Example: {"105","98","110"} gives 110.
        For Each p As Decimal In peds
            If p > maiorNumPed Then
                maiorNumPed = p
            End If
        Next


        ' Opens the shared connection here because the called methods use it with the state left
        ' by this caller.
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        'Busca dos produto para cada pedido na lista, exceto o maior
        Call BuscaProdutos(peds, maiorNumPed)

        'Deleta todos os pedidos, menos o maior
        If wErro = False Then
            ' Skipped when wErro is True, so a source order is not deleted after its lines failed
            ' to copy.
            Call DeletaPedidosMenores(peds, maiorNumPed)
        End If


        ' BuscaProdutos leaves the connection open, so it is closed here after the deletes.
        If Conexao.State = ConnectionState.Open Then Conexao.Close()

        ' The Decimal is converted implicitly to the declared String return, e.g. "110".
        Return maiorNumPed


    End Function

    ''' <summary>
    ''' Copies the lines of every order in ped other than maiorPed into the order maiorNumPed, then
    ''' rewrites that order's totals. The inserts use the maiorNumPed field, not the maiorPed
    ''' parameter, so the two must agree. Failures set wErro and show a message.
    ''' </summary>
    Public Sub BuscaProdutos(ByVal ped As List(Of String), ByVal maiorPed As Decimal)

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        ' Entries equal to maiorPed are skipped. A repeated smaller number is processed once per
        ' occurrence, so its lines are copied again.
        For Each p As Decimal In ped
            If p <> maiorPed Then
                ' Re-run for each source order, so the maximum includes lines already inserted for
                ' earlier source orders.
                Sql = "SELECT max(lançamento) as [lanc] " &
                    " FROM Pedidos " &
                     "WHERE número = " & maiorPed
                Try
                    cmd = New OleDb.OleDbCommand(Sql, Conexao)
                    MyDR = cmd.ExecuteReader
                    If MyDR.Read Then
                        ' If the target order has no rows, lanc is null and the conversion to
                        ' Integer fails into the Catch below.
                        MaxLan = MyDR("lanc")
                    End If
                    MyDR.Close()
                Catch ex As Exception
                    ' Execution continues after the failure, so MaxLan keeps its earlier value for
                    ' the inserts that follow.
                    MsgBox("Erro na busca do lançamento,cliente e vendedor - Agrupamento de Pedidos SAT. " & ex.Message, 16, "Erro SUB AMP")
                    wErro = True
                End Try
                ' The Decimal p is passed where the BLL expects a String.
                ListaPedidos = oListaPedidos.ConsultarItensdoPedidolançamento(p)

                ' Exit Sub here also skips the totals and the caixa update.
                If ListaPedidos Is Nothing Then
                    MsgBox("Erro inserindo itens do pedido: " & p & " no agrupamento.", 16)
                    wErro = True
                    Exit Sub
                End If

                If Conexao.State = ConnectionState.Closed Then Conexao.Open()

                For i As Integer = 0 To ListaPedidos.Count - 1
                    ' Example: if the target's maximum lançamento is 3 and the source order has
                    ' two lines, they are inserted as lançamentos 4 and 5.
                    MaxLan += 1

                    Try
                        ' Both branches build the same INSERT text, so an edit to one must be
                        ' copied to the other.
                        If TipoBcoDados = "SQL" Then
                            Sql = "INSERT INTO Pedidos(número,lançamento,produto,referência,cliente,vendedor,qte,valor,desconto,acrescimo, "
                            Sql += " custo, Data, Pagto, Operação, status, hora, nome, Transporte,Condição,obs,SeuPedido,flag,cupom, "
                            Sql += " PerIcms, ValIcms, PerIpi, ValIpi,  comissao, tabela,Representante, ComissRepres, TipoPedido, "
                            Sql += " StatusPedido, NumNota, Volume,Descrição,Descrição2,Chave,Motivo,cancelado)"
                            ' Uses the target number and the new lançamento. Quotes in produto are
                            ' doubled, and referência is a single space.
                            Sql += " values(" & maiorNumPed & "," & MaxLan & ",'" & Replace(ListaPedidos.Item(i).produto, "'", "''") & "',' ',"
                            ' cliente and vendedor go in unquoted, as do Pagto, Transporte and
                            ' Condição below, so they must hold numeric text. Decimals are
                            ' concatenated with VB's default conversion, which follows the current
                            ' culture's decimal separator.
                            Sql += ListaPedidos.Item(i).cliente & "," & ListaPedidos.Item(i).vendedor & ",'"
                            Sql += ListaPedidos.Item(i).qte & "','" & ListaPedidos.Item(i).valor & "','"
                            ' acrescimo is always written as '0'.
                            Sql += ListaPedidos.Item(i).desconto & "','0','" & ListaPedidos.Item(i).custo & "','"
                            Sql += ListaPedidos.Item(i).data & "',"
                            Sql += ListaPedidos.Item(i).Pagto & ",'"
                            Sql += ListaPedidos.Item(i).Operação & "','"
                            Sql += Replace(ListaPedidos.Item(i).status, "'", "''") & "','"
                            Sql += ListaPedidos.Item(i).hora & "','"
                            Sql += Replace(ListaPedidos.Item(i).nome, "'", "''") & "',"
                            Sql += ListaPedidos.Item(i).Transporte & ","
                            Sql += ListaPedidos.Item(i).Condição & ",'" & Replace(ListaPedidos.Item(i).obs, "'", "''") & "','"
                            Sql += Replace(ListaPedidos.Item(i).SeuPedido, "'", "''") & "','"
                            ' cupom is written as '0'.
                            Sql += Replace(ListaPedidos.Item(i).flag, "'", "''") & "','0','"
                            Sql += ListaPedidos.Item(i).PerIcms & "','"
                            Sql += ListaPedidos.Item(i).ValIcms & "','"
                            Sql += ListaPedidos.Item(i).PerIpi & "','"
                            ' comissao is written as '0'.
                            Sql += ListaPedidos.Item(i).ValIpi & "','0','"
                            Sql += Replace(ListaPedidos.Item(i).tabela, "'", "''") & "','"
                            Sql += ListaPedidos.Item(i).Representante & "','"
                            ' ComissRepres is written as '0'.
                            Sql += "0" & "','"
                            Sql += Replace(ListaPedidos.Item(i).TipoPedido, "'", "''") & "','"
                            Sql += Replace(ListaPedidos.Item(i).StatusPedido, "'", "''") & "','"
                            Sql += Replace(ListaPedidos.Item(i).NumNota, "'", "''") & "','"
                            Sql += Replace(ListaPedidos.Item(i).Volume, "'", "''") & "','"
                            Sql += Replace(ListaPedidos.Item(i).Descrição, "'", "''") & "','"
                            ' Chave and Motivo get a single space, and cancelado gets '0'.
                            Sql += Replace(ListaPedidos.Item(i).Descrição2, "'", "''") & "',' ',' '"
                            Sql += ",'0')"
                        Else
                            Sql = "INSERT INTO Pedidos(número,lançamento,produto,referência,cliente,vendedor,qte,valor,desconto,acrescimo, "
                            Sql += " custo, Data, Pagto, Operação, status, hora, nome, Transporte,Condição,obs,SeuPedido,flag,cupom, "
                            Sql += " PerIcms, ValIcms, PerIpi, ValIpi,  comissao, tabela,Representante, ComissRepres, TipoPedido, "
                            Sql += " StatusPedido, NumNota, Volume,Descrição,Descrição2,Chave,Motivo,cancelado)"
                            Sql += " values(" & maiorNumPed & "," & MaxLan & ",'" & Replace(ListaPedidos.Item(i).produto, "'", "''") & "',' ',"
                            Sql += ListaPedidos.Item(i).cliente & "," & ListaPedidos.Item(i).vendedor & ",'"
                            Sql += ListaPedidos.Item(i).qte & "','" & ListaPedidos.Item(i).valor & "','"
                            Sql += ListaPedidos.Item(i).desconto & "','0','" & ListaPedidos.Item(i).custo & "','"
                            Sql += ListaPedidos.Item(i).data & "',"
                            Sql += ListaPedidos.Item(i).Pagto & ",'"
                            Sql += ListaPedidos.Item(i).Operação & "','"
                            Sql += Replace(ListaPedidos.Item(i).status, "'", "''") & "','"
                            Sql += ListaPedidos.Item(i).hora & "','"
                            Sql += Replace(ListaPedidos.Item(i).nome, "'", "''") & "',"
                            Sql += ListaPedidos.Item(i).Transporte & ","
                            Sql += ListaPedidos.Item(i).Condição & ",'" & Replace(ListaPedidos.Item(i).obs, "'", "''") & "','"
                            Sql += Replace(ListaPedidos.Item(i).SeuPedido, "'", "''") & "','"
                            Sql += Replace(ListaPedidos.Item(i).flag, "'", "''") & "','0','"
                            Sql += ListaPedidos.Item(i).PerIcms & "','"
                            Sql += ListaPedidos.Item(i).ValIcms & "','"
                            Sql += ListaPedidos.Item(i).PerIpi & "','"
                            Sql += ListaPedidos.Item(i).ValIpi & "','0','"
                            Sql += Replace(ListaPedidos.Item(i).tabela, "'", "''") & "','"
                            Sql += ListaPedidos.Item(i).Representante & "','"
                            Sql += "0" & "','"
                            Sql += Replace(ListaPedidos.Item(i).TipoPedido, "'", "''") & "','"
                            Sql += Replace(ListaPedidos.Item(i).StatusPedido, "'", "''") & "','"
                            Sql += Replace(ListaPedidos.Item(i).NumNota, "'", "''") & "','"
                            Sql += Replace(ListaPedidos.Item(i).Volume, "'", "''") & "','"
                            Sql += Replace(ListaPedidos.Item(i).Descrição, "'", "''") & "','"
                            Sql += Replace(ListaPedidos.Item(i).Descrição2, "'", "''") & "',' ',' '"
                            Sql += ",'0')"
                        End If

                        cmd = New OleDb.OleDbCommand(Sql, Conexao)
                        cmd.ExecuteNonQuery()

                    Catch excecao As Exception
                        ' The loop continues after a failed insert, and that MaxLan value stays
                        ' used, leaving a gap in the numbering.
                        MsgBox("Erro na inserção dos novos produtos - Agrupamento de Pedidos SAT. " & excecao.Message, 16)
                        wErro = True
                    End Try
                Next
            End If
        Next

        ' Closes and reopens the shared connection before reading the merged order back.
        Conexao.Close()
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        ' Rereads the target order's lines, now including the copied ones.
        ListaPedidos = oListaPedidos.ConsultarItensdoPedidolançamento(maiorNumPed)

        If ListaPedidos Is Nothing Then
            MsgBox("Erro verificando número do pedido no agrupamento (totalizando): " & maiorNumPed, 16)
            wErro = True
            Exit Sub
        End If

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        ValorPedido = 0.0
        QteTotal = 0.0

        For i As Integer = 0 To ListaPedidos.Count - 1
            ValorPedido += ListaPedidos.Item(i).qte * ListaPedidos.Item(i).valor
            QteTotal += ListaPedidos.Item(i).qte
        Next


        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

            ' The totals go to the row with lançamento 0 of the target order.
            Sql = " update pedidos set qte='" & QteTotal &
                "',valor = '" & ValorPedido & "' where número =" & maiorNumPed &
                            " and lançamento =0 "

            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("Erro atualizando valor total do pedido: " & maiorNumPed & " no agrupamento.", 16)
            wErro = True
            ' Exit Sub here skips the caixa update.
            Exit Sub
        End Try

        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

            ' Updates the caixa row whose documento equals the target order number written as
            ' text.
            Sql = " update caixa set valor = '" & ValorPedido &
                "' where documento ='" & maiorNumPed & "'"

            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            ' This failure does not set wErro, so the deletion still runs.
            MsgBox("Erro atualizando valor total no caixa: " & maiorNumPed & " no agrupamento.", 16)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row of each order in ped except maiorPed. It does not open Conexao, so the
    ''' caller must have opened it.
    ''' </summary>
    Public Sub DeletaPedidosMenores(ByVal ped As List(Of String), ByVal maiorPed As Decimal)

        For Each p As Decimal In ped
            If p <> maiorPed Then
                Try
                    ' The SQL branch uses "delete from"; the other branch uses the "delete * from"
                    ' form.
                    If TipoBcoDados = "SQL" Then
                        Sql = "delete " &
                            " from pedidos where número = " & p
                    Else
                        Sql = "delete *" &
                            " from pedidos where número = " & p

                    End If

                    cmd = New OleDb.OleDbCommand(Sql, Conexao)
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    ' A failed delete does not set wErro; the loop moves on to the next order.
                    MsgBox("Erro ao deletar pedidos menores - Agrupamento de Pedidos SAT. " & ex.Message, 16, "Erro SUB DPM")
                End Try
            End If
        Next

    End Sub

End Class
