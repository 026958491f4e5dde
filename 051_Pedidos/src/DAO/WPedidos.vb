Imports Pedidos.Model

Namespace DAO
    Public Class WPedidos


        ''' <summary>
        ''' Returns every row of pedido1 sorted by lançamento, or Nothing when the table is empty or
        ''' the query fails.
        ''' </summary>
        Function ConsultarPedido(NumPedido As String)
            MySql = "select * from pedido1  order by lançamento "
            Return Consultar(MySql)
        End Function
        Function ConsultarPedidoItens(NumPedido As String)
            MySql = " select * from pedido1  order by lançamento "
            Return Consultar(MySql)
        End Function
        ''' <summary>
        ''' Trims produto before filtering, so " ABC " matches rows whose produto is "ABC". The
        ''' value is bound to the ? placeholder as a parameter, not joined into the SQL text.
        ''' </summary>
        Function ConsultarPedidoItensPorProduto(NumPedido As String, Produto As String)
            MySql = " select * from pedido1  where produto=?"
            Return Consultar(MySql, Trim(Produto))
        End Function

        Private Function Consultar(mysql As String, Optional produto As String = Nothing) As List(Of Model.WPedidos)
            ConexaoWped = New OleDb.OleDbConnection(ConnectionStringWped)
            cmd = New OleDb.OleDbCommand(mysql, ConexaoWped)
            If produto IsNot Nothing Then
                cmd.Parameters.AddWithValue("@produto", produto)
            End If
            Try
                cmd.Connection.Open()
                ' CloseConnection ties the connection to the reader. The Finally block still
                ' closes the connection whenever it is left open, including after an exception.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.HasRows Then
                    Dim lista As List(Of Model.WPedidos) = New List(Of Model.WPedidos)
                    While MyDR.Read
                        ' AtualizaCampos reads MyDR's current row, so it may only run after Read
                        ' has returned True.
                        lista.Add(AtualizaCampos())
                    End While
                    Return lista
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
                Return Nothing
            Finally
                If ConexaoWped.State = ConnectionState.Open Then
                    ConexaoWped.Close()

                End If

            End Try


        End Function

        ''' <summary>
        ''' Builds one model from the current MyDR row. Nulls become defaults: a single space for
        ''' text, 0 for numbers, the string "0" for status and tabela, and Nothing for
        ''' DatadeEntrega. lançamento, produto, qte and Valor have no null check, so a null there
        ''' raises an error that Consultar catches, which drops the whole result.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim lista As New Model.WPedidos
            lista.lançamento = CInt(MyDR("lançamento"))
            lista.produto = CStr(MyDR("produto"))
            lista.lançamento = MyDR("lançamento")
            If IsDBNull(MyDR("descrição")) Then
                lista.Descrição = " "
            Else
                lista.Descrição = MyDR("descrição")
            End If

            If IsDBNull(MyDR("descrição2")) Then
                lista.Descrição2 = " "
            Else
                lista.Descrição2 = MyDR("descrição2")
            End If

            If IsDBNull(MyDR("cliente")) = True Then
                lista.cliente = CInt("0")
            Else
                lista.cliente = MyDR("cliente")
            End If
            If IsDBNull(MyDR("vendedor")) = True Then
                lista.vendedor = CInt("0")
            Else
                lista.vendedor = MyDR("vendedor")
            End If

            lista.qte = CDec(MyDR("qte"))
            lista.valor = CDec(MyDR("Valor"))

            If IsDBNull(MyDR("desconto")) = True Then
                lista.desconto = CDec("0")
            Else
                lista.desconto = MyDR("desconto")
            End If
            If IsDBNull(MyDR("acrescimo")) = True Then
                lista.acrescimo = CDec("0")
            Else
                lista.acrescimo = MyDR("acrescimo")
            End If
            If IsDBNull(MyDR("custo")) = True Then
                lista.custo = 0
            Else
                lista.custo = MyDR("custo")

            End If
            If IsDBNull(MyDR("Pagto")) Then
                lista.Pagto = 0
            Else
                lista.Pagto = CInt(MyDR("Pagto"))
            End If

            If IsDBNull(MyDR("Operação")) Then
                lista.Operação = 0
            Else
                lista.Operação = CInt(MyDR("Operação"))
            End If

            If IsDBNull(MyDR("status")) Then
                lista.status = CStr(0)
            Else
                lista.status = CStr(MyDR("status"))
            End If

            If IsDBNull(MyDR("nome")) Then
                lista.nome = " "
            Else
                lista.nome = Trim(CStr(MyDR("nome")))
            End If

            If IsDBNull(MyDR("Transporte")) Then
                lista.Transporte = 0
            Else
                ' Transporte and Condição are trimmed text converted with CInt, so non-numeric
                ' text throws and ends the query the same way.
                lista.Transporte = CInt(Trim(CStr(MyDR("Transporte"))))
            End If

            If IsDBNull(MyDR("Condição")) Then
                lista.Condição = 0
            Else
                lista.Condição = CInt(Trim(CStr(MyDR("Condição"))))
            End If

            If IsDBNull(MyDR("obs")) Then
                lista.obs = " "
            Else
                lista.obs = Trim(CStr(MyDR("obs")))
            End If

            If IsDBNull(MyDR("PerIcms")) Then
                lista.PerIcms = 0
            Else
                lista.PerIcms = MyDR("PerIcms")
            End If

            If IsDBNull(MyDR("ValIcms")) Then
                lista.ValIcms = 0
            Else
                lista.ValIcms = MyDR("ValIcms")
            End If
            If IsDBNull(MyDR("PerIpi")) Then
                lista.PerIpi = 0
            Else
                lista.PerIpi = MyDR("PerIpi")
            End If

            If IsDBNull(MyDR("DatadeEntrega")) Then
                lista.DatadeEntrega = Nothing
            Else
                lista.DatadeEntrega = MyDR("DatadeEntrega")
            End If
            If IsDBNull(MyDR("tabela")) Then
                lista.tabela = CStr(0)
            Else
                lista.tabela = MyDR("tabela")
            End If

            If IsDBNull(MyDR("faturar")) Then
                lista.Faturar = 0
            Else
                lista.Faturar = MyDR("faturar")
            End If

            If IsDBNull(MyDR("Faturado")) Then
                lista.Faturado = 0
            Else
                lista.Faturado = MyDR("Faturado")
            End If

            ' Pending is ordered minus invoiced: qte 10 and Faturado 4 give Pendente 6. A null
            ' Faturado counts as 0, so Pendente then equals qte.
            lista.Pendente = (lista.qte - lista.Faturado)

            Return lista


        End Function

    End Class
End Namespace
