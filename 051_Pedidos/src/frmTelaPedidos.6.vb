' Posts a saved order to the stock tables: the order's items are reloaded by number, then either
' written as outgoing movements or as incoming adjustments, each followed by an update to the
' product's running totals. GravandoRetira instead copies the order's rows into the pickup table,
' replacing an earlier pickup only when its flag is still "0". All three share the form's state:
' UltimoPedido1 picks the order, Conexao, cmd, Sql and MySql are reused between steps, Lançamento
' numbers new rows, and TipoBcoDados = "SQL" switches date and decimal formatting between the two
' database styles.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class frmTelaPedidos
    Inherits Form


    ''' <summary>
    ''' Posts each order item as an outgoing movement and adds its quantity to produtos.saídas, then
    ''' marks the order with status 1; the pause before reading gives the just-saved order time to
    ''' be found.
    ''' </summary>
    Sub GravarMovimentoBaixarEstoque()

        Threading.Thread.Sleep(2000)
        ListadePedidos = Opedidos.ConsultarPedidoItens(UltimoPedido1)
        Dim contador As Integer
        ' With no items found nothing is written, so the order keeps its old status.
        If ListadePedidos Is Nothing Then

            MsgBox("Pedido Não encontrado, Baixando Estoque/Movimento", vbCritical)

            Exit Sub
        End If

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        ' When the setting is "S", VerificarLançamentoTabela is called once before the loop and
        ' the lançamento column is added to each insert below.
        If Fu_le_Meuini("pedido", "AtualizarlançamentoMovimento", 3).Trim.ToUpper = "S" Then
            VerificarLançamentoTabela("movimento")


        End If
        ' The loop starts at index 1, so the entry at index 0 of the list is not posted.
        For contador = 1 To ListadePedidos.Count - 1

            If Fu_le_Meuini("pedido", "AtualizarlançamentoMovimento", 3).Trim.ToUpper = "S" Then
                Sql = " INSERT INTO Movimento(lançamento,CodPro,Data, Tipo, CliFor, NumDoc, Qte, Custo, ValUnitário, desconto, Vendedor, Hora, qteAnterior, cliente)"
            Else
                Sql = " INSERT INTO Movimento(CodPro,Data, Tipo, CliFor, NumDoc, Qte, Custo, ValUnitário, desconto, Vendedor, Hora, qteAnterior, cliente)"
            End If

            Sql = Sql + " values ("

            If Fu_le_Meuini("pedido", "AtualizarlançamentoMovimento", 3).Trim.ToUpper = "S" Then
                Sql = Sql & Lançamento & ",?"

            Else
                Sql = Sql & "?"
            End If
            ' The SQL path converts the date with ConverteDataSQL, while the other path writes it
            ' as day-month-year text.
            If TipoBcoDados = "SQL" Then
                Sql = Sql + ",'" & ConverteDataSQL(Today.ToShortDateString) & "'"
            Else
                Sql = Sql + ",'" & VB6.Format(Today, "dd-MM-yyyy") & "'"
            End If
            Sql = Sql + ",'S'"
            Sql = Sql & "," & ListadePedidos(contador).cliente

            Sql = Sql + ",'" & UltimoPedido1 & "'"


            If TipoBcoDados = "SQL" Then
                ' For an exchange (ws_troca = "S") the movement quantity is negated, so a quantity
                ' of 2 is stored as -2.
                If ws_troca = "S" Then
                    Sql = Sql & ",'" & TrocaPontoVirgula(ListadePedidos(contador).qte * -1) & "'"

                Else
                    Sql = Sql & ",'" & TrocaPontoVirgula(ListadePedidos(contador).qte) & "'"
                End If
                ' On the SQL path commas become dots in cost, price and discount, so 12,50 is
                ' written as 12.50.
                Sql = Sql & ",'" & Replace(ListadePedidos(contador).custo, ",", ".") & "'"
                Sql = Sql & ",'" & Replace(ListadePedidos(contador).valor, ",", ".") & "'"
                Sql = Sql & ",'" & Replace(ListadePedidos(contador).desconto, ",", ".") & "'"
            Else
                If ws_troca = "S" Then
                    Sql = Sql & ",'" & (ListadePedidos(contador).qte * -1) & "'"

                Else
                    Sql = Sql & ",'" & ListadePedidos(contador).qte & "'"
                End If
                Sql = Sql & ",'" & ListadePedidos(contador).custo & "'"
                Sql = Sql & ",'" & ListadePedidos(contador).valor & "'"
                Sql = Sql & ",'" & ListadePedidos(contador).desconto & "'"

            End If
            ' Exchanges record seller 1 instead of the item's own seller.
            If ws_troca = "S" Then
                Sql = Sql + ",'1'"
            Else
                Sql = Sql & "," & ListadePedidos(contador).vendedor
            End If
            Sql = Sql + ",'" & VB6.Format(Now, "hh:mm:ss") & "'"
            Sql = Sql + ",'" & CStr(0) & "'"

            ' The final placeholder is the cliente column and receives the item's nome, while the
            ' first placeholder receives the product code; OleDb binds "?" by position, so the
            ' AddWithValue calls must stay in this order.
            Sql = Sql + ",?)"
            ' The counter advances for every item, even when the lançamento column is not written
            ' or the insert later fails.
            Lançamento = Lançamento + 1

            cmd = New OleDbCommand(Sql, Conexao)
            ' Appending "" turns a Nothing value into an empty string before binding.
            cmd.Parameters.AddWithValue("?", ListadePedidos(contador).produto & "")
            cmd.Parameters.AddWithValue("?", ListadePedidos(contador).nome & "")
            Try
                cmd.CommandText = Sql
                cmd.ExecuteNonQuery()
            Catch ex As Exception

                ' A failed insert only shows a message; the stock update for the same item still
                ' runs and the loop continues.
                MsgBox("Erro Gerando Movimento do Produto: " & ListadePedidos(contador).produto & " Estoque Não Atualizado. " & Err.Description)
            Finally

            End Try
            If TipoBcoDados = "SQL" Then
                ' Exchanges subtract the quantity from saídas and normal sales add it, the reverse
                ' of the signed movement quantity written above.
                If ws_troca = "S" Then
                    Sql = "update produtos set saídas = saídas - '" & TrocaPontoVirgula(ListadePedidos(contador).qte) & "' where estoque_codigo = ?"
                Else
                    Sql = "update produtos set saídas = saídas + '" & TrocaPontoVirgula(ListadePedidos(contador).qte) & "' where estoque_codigo = ?"
                End If
            Else
                If ws_troca = "S" Then
                    Sql = "update produtos set saídas = saídas - '" & ListadePedidos(contador).qte & "' where estoque_codigo = ?"
                Else
                    Sql = "update produtos set saídas = saídas + '" & ListadePedidos(contador).qte & "' where estoque_codigo = ?"
                End If


            End If


            Try
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.CommandText = Sql
                cmd.Parameters.AddWithValue("?", ListadePedidos(contador).produto & "")
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro atualizando estoque do Produto: " & ListadePedidos(contador).produto & " Estoque Não Atualizado. " & Err.Description)
            End Try

        Next
        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

            ' The order is marked with status 1 after the loop whatever happened to individual
            ' items.
            Sql = "update pedidos set status = 1 where número = " & UltimoPedido1 & ""
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Atualizando Status do Pedido. " & Err.Description)
        End Try
        Conexao.Close()
    End Sub
    ''' <summary>
    ''' Posts each order item as a stock adjustment with previous quantity 0 and adds its quantity
    ''' to produtos.entradas, using the same item reload and index-from-1 loop as the outgoing
    ''' routine.
    ''' </summary>
    Sub GravarEntradasEstoque()

        Threading.Thread.Sleep(2000)
        ListadePedidos = Opedidos.ConsultarPedidoItens(UltimoPedido1)
        Dim contador As Integer
        If ListadePedidos Is Nothing Then

            MsgBox("Pedido Não encontrado, Baixando Estoque/Movimento", vbCritical)

            Exit Sub
        End If

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        ' Unlike movements, adjustment rows always carry the lançamento number, advanced once per
        ' item.
        VerificarLançamentoTabela("ajuste")

        For contador = 1 To ListadePedidos.Count - 1

            Sql = " INSERT INTO ajuste(lançamento,Código,Data,anterior,qte,Usuario,obs) values ("

            Sql = Sql & Lançamento & ",?"
            If TipoBcoDados = "SQL" Then
                Sql = Sql + ",'" & ConverteDataSQL(Today.ToShortDateString) & "','0','"
            Else
                Sql = Sql + ",'" & VB6.Format(Today, "dd-MM-yyyy") & "','0','"
            End If

            ' The user code is concatenated into the text; the last placeholder becomes the obs
            ' note, for example "Pedido: 120 - Parafuso".
            Sql = Sql & ListadePedidos(contador).qte & "'," & CódigoDoUsuário & ",?)"
            Lançamento = Lançamento + 1
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", ListadePedidos(contador).produto & "")
            cmd.Parameters.AddWithValue("?", "Pedido: " & UltimoPedido1 & " - " & ListadePedidos(contador).nome)
            Try
                cmd.CommandText = Sql
                cmd.ExecuteNonQuery()
            Catch ex As Exception

                MsgBox("Erro Gerando Ajuste do Produto: " & ListadePedidos(contador).produto & " Estoque Não Atualizado. " & Err.Description)
            Finally

            End Try
            ' The quantity is written without dot conversion on both database styles.
            Sql = "update produtos set entradas = entradas + '" & ListadePedidos(contador).qte & "' where estoque_codigo = ?"

            Try
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.CommandText = Sql
                cmd.Parameters.AddWithValue("?", ListadePedidos(contador).produto & "")
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro atualizando estoque do Produto: " & ListadePedidos(contador).produto & " Estoque Não Atualizado. " & Err.Description)
            End Try
        Next
        Conexao.Close()
    End Sub

    ''' <summary>
    ''' A fresh connection replaces Conexao before the existing-pickup check.
    ''' </summary>
    Sub GravandoRetira()
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        ListaDeRetira = ORetira.ConsultarRetiraPorPedido(UltimoPedido1)
        ' An existing pickup is deleted only after the user confirms and only while its first row
        ' has flag "0"; otherwise the routine closes the connection and leaves without inserting.
        If ListaDeRetira IsNot Nothing Then
            'Atenção! Já existe retira para este número de pedido, confirma substituição?
            If MsgBox("Atenção! Já existe retira para este número de pedido, confirma substituição?", vbYesNo + vbQuestion) = vbYes Then

                If ListaDeRetira(0).flag = "0" Then
                    If TipoBcoDados = "SQL" Then
                        MySql = " delete  from retirada where pedido='" & UltimoPedido1 & "'"
                    Else
                        ' The non-SQL branch uses the "delete *" form.
                        MySql = " delete * from retirada where pedido='" & UltimoPedido1 & "'"
                    End If

                    cmd = New OleDbCommand(MySql, Conexao)
                    cmd.CommandText = MySql
                    cmd.ExecuteNonQuery()
                Else
                    MsgBox("Atenção! Retira já agrupada ou baixada, não pode ser substituída! Operação Cancelada.", MsgBoxStyle.Critical)
                    Conexao.Close()
                    Exit Sub
                End If

            Else
                Conexao.Close()
                Exit Sub
            End If


        End If
            ' Only order rows whose lançamento is not 0 are copied.
            Sql = "select * from pedidos where número = " & UltimoPedido1 & " and lançamento <> 0 "
            cmd = New OleDbCommand(Sql, Conexao)
            ' CloseConnection makes closing the reader also close Conexao, which happens in the
            ' Finally block.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Try
                While MyDR.Read()
                    ' This value fills the acrescimo column with 0, while flag is written as the
                    ' literal '0' and pagto as Null.
                    Dim Flag As String = CStr(0)
                    If TipoBcoDados = "SQL" Then
                        ' With the retira setting at "S", the lançamento value comes from
                        ' VerificarLançamentoTabelaCampo for each row.
                        If Fu_le_Meuini("retira", "atualizarlancamento", 3).Trim.ToUpper = "S" Then
                        MySql = "insert into retirada (Cliente, Pedido, Produto, Referência, qte, data, hora, valor, vendedor, flag, desconto, acrescimo, pagto,lançamento) "
                        MySql = MySql & "values(?, ?, ?,Null,'" & Replace(MyDR.Item("qte"), ",", ".") & "', '" & ConverteDataSQL(DataPedido.Value) & "',"
                        MySql = MySql & "'" & TimeOfDay & "','" & Replace(MyDR.Item("Valor"), ",", ".") & "', " & MyDR.Item("Vendedor") & ", '0', '" & Replace(MyDR.Item("desconto"), ",", ".") & "', " & (Flag) & ", Null," & (VerificarLançamentoTabelaCampo("retirada", "lançamento")) & ")"
                        Else
                            MySql = "insert into retirada (Cliente, Pedido, Produto, Referência, qte, data, hora, valor, vendedor, flag, desconto, acrescimo, pagto) "
                            MySql = MySql & "values(?, ?, ?,Null,'" & Replace(MyDR.Item("qte"), ",", ".") & "', '" & ConverteDataSQL(DataPedido.Value) & "',"
                            MySql = MySql & "'" & TimeOfDay & "','" & Replace(MyDR.Item("Valor"), ",", ".") & "', " & MyDR.Item("Vendedor") & ", '0', '" & Replace(MyDR.Item("desconto"), ",", ".") & "', " & (Flag) & ", Null)"
                        End If
                    Else

                        MySql = "insert into retirada (Cliente, Pedido, Produto, Referência, qte, data, hora, valor, vendedor, flag, desconto, acrescimo, pagto) "
                        MySql = MySql & "values(?, ?, ?,Null,'" & MyDR.Item("qte") & "', '" & DataPedido.Value & "',"
                        ' The non-SQL branch writes the date as DataPedido.Value and formats the
                        ' price with two decimals and grouping instead of replacing commas.
                        MySql = MySql & "'" & TimeOfDay & "','" & VB6.Format(MyDR.Item("Valor"), "###,##0.00") & "', " & MyDR.Item("Vendedor") & ", '0', '" & MyDR.Item("desconto") & "', " & (Flag) & ", Null)"
                    End If


                    ' The connection is reopened only if it is found closed before the insert.
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    cmd = New OleDbCommand(MySql, Conexao)
                    cmd.CommandText = MySql
                    ' The three placeholders take cliente, order number and product in that order.
                    cmd.Parameters.AddWithValue("?", MyDR.Item("Cliente").ToString())
                    cmd.Parameters.AddWithValue("?", MyDR.Item("número").ToString())
                    cmd.Parameters.AddWithValue("?", MyDR.Item("produto").ToString())
                    cmd.ExecuteNonQuery()


                End While

            Catch ex As Exception
                ' The first failing row ends the loop, so the rows after it are not copied.
                MsgBox(Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Erro")
            Finally
                MyDR.Close()
            End Try


    End Sub


End Class
