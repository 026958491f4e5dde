' Reads and updates rows of the pedidos table over OleDb, opening a new connection on each call.
' The three public queries differ only in their WHERE clause. Each stores its SQL in the shared
' mysql variable and hands it, with a positional value, to Consultar. Consultar builds one
' Model.Pedidos per row through AtualizaCampos while the shared reader MyDr is on that row.
' ExecutarConsulta passes caller-built SQL to Atualizar, and failures show a message box and set
' ws_erro to 1.
Imports System.Data.OleDb

Namespace DAO
Public Class Pedidos

    Public Function ConsultarPedido(ByVal NumPedido As String)
        ' Returns every row of one order number sorted by lançamento, including the produto
        ' '00000' rows that ConsultarPedidoItens leaves out.
        mysql = "select * from pedidos where número= ? order by lançamento "
        Return Consultar(mysql, NumPedido)
    End Function

    Public Function ConsultarPedidoCliente(ByVal NumPedido As String)
        ' Matches on the SeuPedido column instead of the order number and keeps only rows whose
        ' lançamento is 0.
        mysql = "select * from pedidos where seupedido=? and lançamento =0 "
        Return Consultar(mysql, NumPedido)
    End Function


    ''' <summary>
    ''' The setting is read again on every call, so a change takes effect on the next query, and
    ''' only a result equal to "S" adds the status filter. Both queries drop produto '00000' rows
    ''' and sort by lançamento.
    ''' </summary>
    Public Function ConsultarPedidoItens(ByVal NumPedido As String)
        'Se o parametro de Faturamento parcial estiver=S é porque
        'foram faturados alterando o STATUS =*  na alteração do pedido
        If Fu_le_Meuini("Pedido", "FaturarParcial", 5) = "S" Then
            mysql = " select * from pedidos where número=? and produto <> '00000' and status ='*' order by lançamento "
        Else
            mysql = " select * from pedidos where número=? and produto <> '00000' order by lançamento "

        End If
        ' The order number is trimmed here but not in the other two queries.
        Return Consultar(mysql, Trim(NumPedido))
    End Function


    Public Function ExecutarConsulta(ByVal Mysql As String)
        Return Atualizar(Mysql)
    End Function

    ''' <summary>
    ''' Returns Nothing on success and on failure, so only ws_erro = "1" shows an error. The State
    ''' check never skips Open, because the connection was just created.
    ''' </summary>
    Private Function Atualizar(ByVal mysql As String)
        ConexaoGarmevio = New OleDbConnection(connectionStringGarmevio)
        cmd = New OleDbCommand(mysql, ConexaoGarmevio)
        Try
            If ConexaoGarmevio.State = ConnectionState.Closed Then ConexaoGarmevio.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(Err.Description)
            ws_erro = "1"
            Return Nothing
        Finally
            If ConexaoGarmevio.State = ConnectionState.Open Then
                ConexaoGarmevio.Close()
            End If
        End Try
    End Function

    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object)
        ' Uses the Conexao field rather than ConexaoGarmevio, which Atualizar uses, though both
        ' are built from connectionStringGarmevio.
        Conexao = New OleDbConnection(connectionStringGarmevio)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try
            cmd.Connection.Open()
            MyDr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim pedidos As New List(Of Model.Pedidos)

            If MyDr.HasRows = True Then
                While MyDr.Read
                    ' ws_erro is reset to 0 only when a row is read; with no rows it keeps its
                    ' earlier value and Nothing is returned instead of an empty list.
                    ws_erro = 0
                    pedidos.Add(AtualizaCampos())
                End While
                Return pedidos
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ws_erro = 1
            MsgBox("Ocorreram Erros Durante Leitura do Pedido. " & Err.Description)

        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies the row MyDr is on into a new Model.Pedidos, so the caller must already have called
    ''' Read. número, lançamento, produto, cliente, vendedor, Valor, desconto and cupom have no
    ''' IsDBNull check, so a null in any of them throws. Consultar catches that and abandons the
    ''' whole result.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim ped As New Model.Pedidos
        ped.número = CInt(MyDr("número"))
        ped.lançamento = CInt(MyDr("lançamento"))
        ped.produto = CStr(MyDr("produto"))

        ' Null text columns default to a single space; nome and obs are also trimmed when present.
        If IsDBNull(MyDr("descrição")) Then
            ped.Descrição = " "
        Else
            ped.Descrição = CStr(MyDr("descrição"))
        End If

        ped.lançamento = CInt(MyDr("lançamento"))

        If IsDBNull(MyDr("referência")) Then
            ped.referência = " "
        Else
            ped.referência = CStr(MyDr("referência"))
        End If

        ped.cliente = CInt(MyDr("cliente"))
        ped.vendedor = CInt(MyDr("vendedor"))

        If IsDBNull(MyDr("qte")) Then
            ped.qte = 0
        Else
            ped.qte = CDec(MyDr("qte"))
        End If
        ped.valor = CDec(MyDr("Valor"))
        ped.desconto = CDec(MyDr("desconto"))
        
        If IsDBNull(MyDr("acrescimo")) Then
            ped.acrescimo = 0
        Else
            ped.acrescimo = CDec(MyDr("acrescimo"))
        End If

        If IsDBNull(MyDr("custo")) Then
            ped.custo = 0
        Else
            ped.custo = CDec(MyDr("custo"))
        End If

        If IsDBNull(MyDr("Pagto")) Then
            ped.Pagto = 0
        Else
            ped.Pagto = CInt(MyDr("Pagto"))
        End If

        If IsDBNull(MyDr("Operação")) Then
            ped.Operação = 0
        Else
            ped.Operação = CInt(MyDr("Operação"))
        End If

        If IsDBNull(MyDr("status")) Then
            ped.status = 0
        Else
            ped.status = CStr(MyDr("status"))
        End If

        If IsDBNull(MyDr("nome")) Then
            ped.nome = " "
        Else
            ped.nome = Trim(CStr(MyDr("nome")))
        End If

        If IsDBNull(MyDr("Transporte")) Then
            ped.Transporte = 0
        Else
            ' Transporte and Condição are read as text, trimmed, then converted, so " 12 " becomes
            ' 12. Text that is not a number throws and fails the query.
            ped.Transporte = CInt(Trim(CStr(MyDr("Transporte"))))
        End If

        If IsDBNull(MyDr("Condição")) Then
            ped.Condição = 0
        Else
            ped.Condição = CInt(Trim(CStr(MyDr("Condição"))))
        End If


        If IsDBNull(MyDr("obs")) Then
            ped.obs = " "
        Else
            ped.obs = Trim(CStr(MyDr("obs")))
        End If


        If IsDBNull(MyDr("SeuPedido")) Then
            ped.SeuPedido = " "
        Else
            ped.SeuPedido = CStr(MyDr("SeuPedido"))
        End If

        If IsDBNull(MyDr("itemCompra")) Then
            ped.ItemCompra = " "
        Else
            ped.ItemCompra = CStr(MyDr("itemCompra"))
        End If

        If IsDBNull(MyDr("flag")) Then
            ped.flag = 0
        Else
            ped.flag = CStr(MyDr("flag"))
        End If

        ped.cupom = CBool(MyDr("cupom"))

        If IsDBNull(MyDr("PerIcms")) Then
            ped.PerIcms = 0
        Else
            ped.PerIcms = CDec(MyDr("PerIcms"))
        End If

        If IsDBNull(MyDr("ValIcms")) Then
            ped.ValIcms = 0
        Else
            ped.ValIcms = CDec(MyDr("ValIcms"))
        End If

        If IsDBNull(MyDr("PerIpi")) Then
            ped.PerIpi = 0
        Else
            ped.PerIpi = CDec(MyDr("PerIpi"))
        End If

        If IsDBNull(MyDr("DatadeEntrega")) Then
            ' A missing delivery date becomes Nothing, the default value of the property's type.
            ped.DatadeEntrega = Nothing
        Else
            ped.DatadeEntrega = CDate(MyDr("DatadeEntrega"))
        End If

        If IsDBNull(MyDr("comissao")) Then
            ped.comissao = 0
        Else
            ped.comissao = CDec(MyDr("comissao"))
        End If

        If IsDBNull(MyDr("tabela")) Then
            ped.tabela = 0
        Else
            ' From here on, values are assigned as the reader returns them, without a conversion
            ' function, so each relies on implicit conversion to the property's type.
            ped.tabela = MyDr("tabela")
        End If
        If IsDBNull(MyDr("ComissRepres")) Then
            ped.ComissRepres = 0
        Else
            ped.ComissRepres = CDec(MyDr("ComissRepres"))
        End If
        If IsDBNull(MyDr("TipoPedido")) Then
            ped.TipoPedido = 0
        Else
            ped.TipoPedido = MyDr("TipoPedido")
        End If
        If IsDBNull(MyDr("StatusPedido")) Then
            ped.StatusPedido = 0
        Else
            ped.StatusPedido = MyDr("StatusPedido")
        End If
        If IsDBNull(MyDr("NumNota")) Then
            ped.NumNota = " "
        Else
            ped.NumNota = MyDr("NumNota")
        End If
        If IsDBNull(MyDr("Representante")) Then
            ped.Representante = 0
        Else
            ped.Representante = MyDr("Representante")
        End If
        ' The check names "correio" and the read names "Correio". The reader falls back to a
        ' case-insensitive match, so both reach the same column, as "Valor" does earlier.
        If IsDBNull(MyDr("correio")) Then
            ped.Correio = ""
        Else
            ped.Correio = MyDr("Correio")
        End If
        If IsDBNull(MyDr("OrdemDeCompra")) Then
            ped.OrdemDeCompra = ""
        Else
            ped.OrdemDeCompra = MyDr("OrdemDeCompra")
        End If
        If IsDBNull(MyDr("formapagto")) Then
            ped.FormaPagto = ""
        Else
            ped.FormaPagto = MyDr("formapagto")
        End If
        Return ped

    End Function

End Class
End Namespace
