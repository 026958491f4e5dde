' Turns the selected lines of a quote grid into rows of the Pedidos table that share one order
' number. VerificarUltimoPedido reserves that number in the shared Pedido field by reading the
' counter in status, adding one and writing it back. GravarItensDoPedido then inserts one row per
' selected line and an optional freight row, marks each source line in orça_itens and totals
' SomaPedido. Gravar_Header inserts a summary row carrying that total. All three share class
' fields such as Conexao, cmd, sql, Pedido and SomaPedido, so the reservation must come first and
' the header must come after the items.
Imports System
Imports System.Collections.Generic
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Data
Partial Public Class Orcamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each INSERT is built as text that mixes fixed literals with ? placeholders. OleDb binds
    ''' parameters by position, so every valores.Add must follow the same order as its ? in sql, and
    ''' the column list must stay aligned one for one with the values.
    ''' </summary>
    Public Sub GravarItensDoPedido()
        Dim seq As Integer
        ' Set to 1 only when an item insert fails; failures of the orça_itens update or the
        ' freight insert leave it at 0.
        ws_erro = 0
        ' The connection stays open across the loop and is closed at the end only when neither
        ' Exit Sub is taken.
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        ' Reset because Gravar_Header later stores this total as the order value.
        SomaPedido = 0
        With Datagriditem
            For Each row In .Rows
                ' Only selected rows become order lines; unselected rows do not advance seq.
                If row.selected = True Then
                    ' Lançamento numbers the lines from 1, and the freight row takes the next
                    ' number after the last item.
                    seq += 1
                    ' *** Compoe os Itens do Pedido ***************
                    Dim valores As New List(Of Object)
                    ' The column order decides where each value lands; for example, faturar gets
                    ' the second bound quantity and orçamento gets the quote number bound near the
                    ' end.
                    sql = "Insert into Pedidos(número,Lançamento,Produto,Cliente,Vendedor,qte,valor,Desconto,Custo,Data,pagto,operação,status,hora,nome,transporte,condição,obs,SeuPedido,PerIcms,"
                    sql &= "ValIcms,PerIpi,ValIpi,DataDeEntrega,Comissao,tabela,Representante,ComissRepres,statuspedido,tipoPedido,descrição,descrição2,acrescimo,faturar,faturado,faltas,"
                    sql &= " pesoproduto,volume,numnota,emissão,orçamento,cancelado,DataCancelado,canceladoObs,motivo,cupom,flag )"
                    ' Produto and Cliente are bound from the row's produto cell and from
                    ' txtcodigo; Val turns an empty vendor selection into 0.
                    sql = sql & " Values(" & Pedido & ", " & seq & ", ?, ?, " & Val(cmbresponsavel.SelectedValue) & ","
                    valores.Add(.Rows(row.index).Cells("produto").Value.ToString)
                    valores.Add(txtcodigo.Text)
                    sql &= "?,"
                    valores.Add(.Rows(row.index).Cells("quantidade").Value.ToString)
                    ' For SQL Server the text values get a dot as the decimal separator, so
                    ' "12,50" becomes "12.50"; other backends receive the cell text unchanged.
                    If TipoBcoDados = "SQL" Then
                        sql &= "?,"
                        valores.Add(.Rows(row.index).Cells("valor unitário").Value.ToString.Replace(",", "."))
                        sql &= "?,"
                        valores.Add(.Rows(row.index).Cells("desconto").Value.ToString.Replace(",", "."))
                    Else
                        sql &= "?,"
                        valores.Add(.Rows(row.index).Cells("valor unitário").Value.ToString)
                        sql &= "?,"
                        valores.Add(.Rows(row.index).Cells("desconto").Value.ToString)
                    End If
                    ' The literals fill Custo, Data, pagto, operação, status and hora; the
                    ' customer name is inlined with its single quotes doubled.
                    sql &= "'0',"
                    sql = sql & "'" & Today & "',"
                    sql &= 0 & ","
                    sql = sql & 1 & ",'0','" & TimeOfDay & "',"
                    sql = sql & "'" & txtcliente.Text.Replace("'", "''") & "'," & Val(cmbtransportadora.SelectedValue) & "," & Val(cmbPag.SelectedValue) & ","
                    sql &= "?,"
                    valores.Add("** Ref. Orcamento: " & Trim(txtnumero.Text) & " ** " & TxtObs.Text)
                    sql &= "' ',"
                    sql &= "'0','0',"
                    sql &= "'0','0',"
                    ' The delivery cell is read as eight digits in day, month, year order; a blank
                    ' value, a mask containing "/  /" or "00000000" stores NULL.
                    If (Not IsDBNull(.Rows(row.index).Cells("data de entrega").Value)) Or (.Rows(row.index).Cells("data de entrega").Value = "0") Then
                        If (InStr(.Rows(row.index).Cells("data de entrega").Value, "/  /")) Or (Trim(.Rows(row.index).Cells("data de entrega").Value) = "") Then
                            sql = sql & "null,"
                        ElseIf (.Rows(row.index).Cells("data de entrega").Value = "00000000") Then
                            sql &= "null,"
                        Else
                            sql &= "?,"
                            ' Rebuilds the date as dd/mm/yyyy from characters 1-2, 3-4 and 5-8 of
                            ' the cell.
                            valores.Add(Mid(.Rows(row.index).Cells("data de entrega").Value, 1, 2) & "/" & Mid(.Rows(row.index).Cells("data de entrega").Value, 3, 2) & "/" & Mid(.Rows(row.index).Cells("data de entrega").Value, 5, 4))
                        End If
                    Else
                        sql &= "null,"
                    End If
                    '-------------------- Novo Campo (Comissão) -------------------------
                    sql &= "'0',"
                    ' "A Vista" maps to 1, "Tabela" to 2, "Promoção" to 3, and any other text,
                    ' including empty, to 2.
                    Select Case TxtTabela.Text
                        Case "A Vista"
                            sql = sql & "1,"
                        Case "Tabela"
                            sql = sql & "2,"
                        Case "Promoção"
                            sql = sql & "3,"
                        Case Else
                            sql = sql & "2,"
                    End Select
                    sql &= "0,"
                    sql &= "'0',"
                    sql &= "'"
                    sql &= "00"
                    sql = sql & "',"
                    sql &= "' ',"
                    sql &= "' ',"
                    sql &= "' ',"
                    sql &= "'0',"
                    ' faturar receives the quantity a second time, as its own parameter.
                    sql &= "?,'0'"
                    valores.Add(.Rows(row.index).Cells("quantidade").Value.ToString)
                    sql &= ",'0'"
                    sql &= ",'0'"
                    sql &= ",'0'"
                    sql &= ",' '"
                    sql &= ",' '"
                    ' orçamento gets the untrimmed quote number, while obs uses the trimmed one.
                    sql &= ",?"
                    valores.Add(txtnumero.Text)
                    sql &= ",0"
                    sql &= ",null"
                    sql &= ",' ' "
                    sql &= ",' '"
                    sql &= ",'0','0')"
                    Try
                        If Conexao.State = ConnectionState.Closed Then
                            Conexao.Open()
                        End If
                        cmd = New OleDbCommand(sql, Conexao)
                        cmd.CommandText = sql
                        ' Added in list order, which matches the order of the ? marks.
                        For Each valor As Object In valores
                            cmd.Parameters.AddWithValue("?", valor)
                        Next
                        cmd.ExecuteNonQuery()
                        LogAlteracao(sql)
                    Catch ex As Exception
                        ' Stops the whole method: the remaining rows, the freight row and
                        ' Conexao.Close are skipped, and rows already inserted stay in the table.
                        MsgBox("Erro ao Inserir Itens No Pedido: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
                        ws_erro = 1
                        LogErro(ex.Message)
                        Exit Sub
                    Finally
                    End Try
                    ' *** Atualiza o Produto que Gerou Pedido ************
                    sql = "update orça_itens set numpedido=" & Pedido & ",pedido ='P' where número =? and produto =?"
                    ' Marks the quote line with the same quote number and product as converted
                    ' into order Pedido. A failure here is only shown and logged, and the loop
                    ' goes on.
                    Try
                        cmd = New OleDbCommand(sql, Conexao)
                        cmd.CommandText = sql
                        cmd.Parameters.AddWithValue("?", txtnumero.Text)
                        cmd.Parameters.AddWithValue("?", .Rows(row.index).Cells("produto").Value.ToString)
                        cmd.ExecuteNonQuery()
                        LogAlteracao(sql)
                    Catch ex As Exception
                        MsgBox("Erro na Atualização do Status do Número do Pedido em Orçamento: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
                        LogErro(ex.Message)
                    Finally
                    End Try

                    ' Adds unit price times quantity rounded to two places, so 12,50 × 3 adds
                    ' 37,50. The desconto cell is not subtracted.
                    SomaPedido += FormatNumber(.Rows(row.index).Cells("valor unitário").Value * .Rows(row.index).Cells("quantidade").Value, 2)
                End If
            Next
        End With
        '--------------------- pega Codigo de Frete conforme transportadora selecionada para incluir frete como produto../
        If txtFrete.Text > 0 And VerificarCódigoDoFrete() Then
            ' Written only when txtFrete is above zero and VerificarCódigoDoFrete returns True;
            ' CódigoFrete is used as the product code.
            Dim valoresFrete As New List(Of Object)
            seq += 1
            sql = "Insert into Pedidos(número,Lançamento,Produto,Cliente,Vendedor,qte,valor,Desconto,Custo,Data,pagto,operação,status,hora,nome,transporte,condição,obs,SeuPedido,PerIcms,"
            sql &= "ValIcms,PerIpi,ValIpi,DataDeEntrega,Comissao,tabela,Representante,ComissRepres,statuspedido,tipoPedido,descrição,descrição2,acrescimo,faturar,faturado,faltas,"
            sql &= " pesoproduto,volume,numnota,emissão,orçamento,cancelado,DataCancelado,canceladoObs,motivo,flag,cupom)"
            ' qte is fixed at '1' and valor holds the freight amount, so quantity times value
            ' equals the freight.
            sql = sql & " Values(" & Pedido & ", " & seq & ", '" & CódigoFrete & "', ?, " & Val(cmbresponsavel.SelectedValue) & ",'1',"
            valoresFrete.Add(txtcodigo.Text)
            If TipoBcoDados = "SQL" Then
                sql &= "?,"
                valoresFrete.Add(txtFrete.Text.Replace(",", "."))
            Else
                sql &= "?,"
                valoresFrete.Add(txtFrete.Text)
            End If
            sql &= "'0',"
            sql &= "'0',"
            sql = sql & "'" & Today & "',"
            sql &= 0 & ","
            sql = sql & 1 & ",'0','" & TimeOfDay & "',"
            sql = sql & "'" & txtcliente.Text.Replace("'", "''") & "'," & Val(cmbtransportadora.SelectedValue) & "," & Val(cmbPag.SelectedValue) & ","
            sql &= "? ,"
            valoresFrete.Add("** Ref. Orcamento: " & Trim(txtnumero.Text) & " ** " & TxtObs.Text)
            ' Unlike the item rows, SeuPedido is bound to the trimmed quote number and
            ' DataDeEntrega is always NULL.
            sql &= "?,"
            valoresFrete.Add(Trim(txtnumero.Text))
            sql &= "'0','0',"
            sql &= "'0','0',"
            sql &= "null,"
            sql &= "'0',"
            Select Case TxtTabela.Text
                Case "A Vista"
                    sql = sql & "1,"
                Case "Tabela"
                    sql = sql & "2,"
                Case "Promoção"
                    sql = sql & "3,"
                Case Else
                    sql = sql & "2,"
            End Select
            sql &= "0,"
            sql &= "'0',"
            sql &= "'"
            sql &= "00"
            sql = sql & "',"
            sql &= "' ',"
            sql &= "' ',"
            sql &= "' ',"
            sql &= "'0',"

            ' faturar is '1', matching the single freight unit.
            sql &= "'1','0'"
            sql &= ",'0'"
            sql &= ",'0'"
            sql &= ",'0'"
            sql &= ",' '"
            sql &= ",' '"
            sql &= ",?"
            valoresFrete.Add(txtnumero.Text)
            sql &= ",0"
            sql &= ",null"
            sql &= ",' ' "
            sql &= ",' ','0','0'"
            sql &= ")"
            Try
                If Conexao.State = ConnectionState.Closed Then
                    Conexao.Open()
                End If
                cmd = New OleDbCommand(sql, Conexao)
                cmd.CommandText = sql
                For Each valor As Object In valoresFrete
                    cmd.Parameters.AddWithValue("?", valor)
                Next
                cmd.ExecuteNonQuery()
                LogAlteracao(sql)
            Catch ex As Exception
                ' Exits before freight is added to SomaPedido and without closing Conexao; ws_erro
                ' stays unchanged.
                MsgBox("Erro ao Inserir Frete No Pedido: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
                LogErro(ex.Message)
                Exit Sub
            Finally
            End Try
            ' Brings the header total to items plus freight.
            SomaPedido += FormatNumber(txtFrete.Text, 2)
        End If
        Conexao.Close()
    End Sub
    ''' <summary>
    ''' Reserves the next order number: a stored 150 gives Pedido 151, and status then holds 151. If
    ''' status returns no row, Pedido keeps its prior value and that value is written back.
    ''' </summary>
    Public Sub VerificarUltimoPedido()

        ws_erro = 0
        Conexao = New OleDbConnection(ConnectionString)
        sql = "select pedidovenda from status"
        cmd = New OleDbCommand(sql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then Pedido = MyDR.Item("PedidoVenda") + 1
            LogAlteracao(sql)
        Catch ex As Exception
            MsgBox("Erro Durante Leitura de Status do Pedido. ", MsgBoxStyle.Critical)
            LogErro(ex.Message)
            ws_erro = 1
            ' A failed read exits before the update, so the counter is left untouched.
            Exit Sub
        Finally
        End Try
        '-------------update---------
        Try
            ' With no WHERE clause, every row of status receives the new number.
            sql = "update status set pedidovenda='" & Pedido & "'"
            cmd = New OleDbCommand(sql, Conexao)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            LogAlteracao(sql)
        Catch ex As Exception
            MsgBox("Erro ao Atualizar Pedido em Status: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            LogErro(ex.Message)
            ws_erro = 1
            Exit Sub
        Finally
            ' Runs even after the Exit Sub above, so the connection is always closed.
            Conexao.Close()
        End Try
        '-------------- fim do update -----------
    End Sub

    ''' <summary>
    ''' Inserts the summary row, with product '00000', Lançamento 0, qte '0' and SomaPedido as
    ''' valor, so it must run after GravarItensDoPedido. It opens its own connection and never sets
    ''' ws_erro.
    ''' </summary>
    Private Sub Gravar_Header()
        Dim valores As New List(Of Object)
        sql = " insert into pedidos (número,produto,lançamento,qte,valor,status,cliente,vendedor,desconto,data,Obs,seupedido,orçamento,statuspedido,transporte,"
        sql &= "condição,tabela,flag,tipopedido,cupom,cancelado,representante)"
        If TipoBcoDados = "SQL" Then
            ' For SQL Server, thousand dots are removed first and the decimal comma then becomes a
            ' dot, so "1.234,56" becomes "1234.56".
            sql = sql & " values (" & Pedido & ",'" & "00000" & "',0,'0','" & Replace(Replace(SomaPedido, ".", ""), ",", ".") & "','0',?,'"
        Else
            sql = sql & " values (" & Pedido & ",'" & "00000" & "',0,'0','" & SomaPedido & "','0',?,'"
        End If
        valores.Add(txtcodigo.Text)
        sql = sql & Val(cmbresponsavel.SelectedValue) & "','"
        sql = sql & "0','" & Today & "',"
        ' Binds cliente, then obs, then seupedido and orçamento, which both get the trimmed quote
        ' number.
        sql = sql & "?,?,?,'" & "00" & "',"
        valores.Add("** Ref. Orcamento: " & Trim(txtnumero.Text) & " ** " & TxtObs.Text)
        valores.Add(Trim(txtnumero.Text))
        valores.Add(Trim(txtnumero.Text))
        sql = sql & Val(cmbtransportadora.SelectedValue) & ","
        sql = sql & Val(cmbPag.SelectedValue) & ",'"
        ' Uses the same tabela mapping as the item rows, but the code is written as a quoted
        ' value.
        Select Case TxtTabela.Text
            Case "A Vista"
                sql &= "1"
            Case "Tabela"
                sql &= "2"
            Case "Promoção"
                sql &= "3"
            Case Else
                sql &= "2"
        End Select
        ' flag, tipopedido, cupom, cancelado and representante all receive '0'.
        sql &= "','0','0','0','0','0')"

        Try
            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(sql, Conexao)
            cmd.Connection.Open()
            cmd.CommandText = sql
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", valor)
            Next
            cmd.ExecuteNonQuery()
            LogAlteracao(sql)
        Catch ex As Exception
            MsgBox("Erro ao Atualizar Pedido(Header) : " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            LogErro(Err.Description)
            Exit Sub
        Finally
            Conexao.Close()
        End Try
    End Sub

End Class
