' Loads the item rows of one order from the pedidos table into Model_PedidoItens objects.
' ConsultarPedidoItens builds the query, Consultar opens a new OleDb connection and walks the
' reader, and AtualizaCampos copies the reader's current row. Consultar and AtualizaCampos share
' the reader MyDr1, so AtualizaCampos only works while Consultar's loop is positioned on a row.
' The rows go into the module-level ListaItensDoPedido, and that same list is what the query
' returns.
Imports System.Data.OleDb

Public Class DAO_PedidoItens

    Public Function ConsultarPedidoItens(ByVal NumPedido As String)
        ' Val(Trim(...)) makes the order number numeric before it is spliced into the SQL, so "
        ' 0123 " becomes 123 and text with no leading digits becomes 0. Rows whose produto is
        ' '00000' or '0' are excluded; DAO_PedidoTotais reads exactly those rows, so the two
        ' queries split each order between them.
        MySql = "select * from pedidos where número=" & Val(Trim(NumPedido)) & " and produto <> '00000' and produto <> '0' order by lançamento "
        Return Consultar(MySql)
    End Function

    Private Function Consultar(ByVal mysql As String)

        ' The connection is opened before the Try, so a failure to open reaches the caller instead
        ' of the message box.
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        Try
            cmd = New OleDbCommand(mysql, Conexao)
            ' CloseConnection makes closing the reader also close the connection; the state check
            ' in Finally handles the case where no reader was opened.
            MyDr1 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While MyDr1.Read
                ' Rows are appended to the shared list, which nothing here clears, so rows from an
                ' earlier call stay at the front unless the caller empties the list first.
                ListaItensDoPedido.Add(AtualizaCampos())
            End While
        Catch ex As Exception
            ' A failure on any row also lands here, including a null in a column read without an
            ' IsDBNull test, and the rows added before it are still returned.
            MsgBox("Ocorreram Erros Durante Leitura dos Itens do Pedido. " & Err.Description)
        Finally
            If MyDr1 IsNot Nothing Then
                MyDr1.Close()
            End If
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
        Return ListaItensDoPedido

    End Function

    ''' <summary>
    ''' Builds a new object for each row. Columns read without an IsDBNull test, such as número,
    ''' produto, cliente, qte, Valor and status, must be non-null or the conversion throws. Null
    ''' text columns become a single space and null numeric columns become 0.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim Pedidos As New Model_PedidoItens

        Pedidos.número = MyDr1("número")
        Pedidos.lançamento = MyDr1("lançamento")
        Pedidos.produto = MyDr1("produto")
        Pedidos.lançamento = MyDr1("lançamento")
        If IsDBNull(MyDr1("referência")) Then
            Pedidos.referência = " "
        Else
            Pedidos.referência = MyDr1("referência")
        End If
        Pedidos.cliente = MyDr1("cliente")
        Pedidos.vendedor = MyDr1("vendedor")
        Pedidos.qte = MyDr1("qte")
        Pedidos.valor = MyDr1("Valor")
        Pedidos.desconto = MyDr1("desconto")
        If IsDBNull(MyDr1("acrescimo")) Then
            Pedidos.acrescimo = 0
        Else
            ' Trim yields a string, which VB converts back to Decimal for acrescimo; Transporte
            ' and Condição go through the same round trip to Integer.
            Pedidos.acrescimo = Trim(MyDr1("acrescimo"))
        End If

        If IsDBNull(MyDr1("custo")) Then
            Pedidos.custo = 0
        Else
            Pedidos.custo = MyDr1("custo")
        End If
        If IsDBNull(MyDr1("Pagto")) Then
            Pedidos.Pagto = 0
        Else
            Pedidos.Pagto = MyDr1("Pagto")
        End If
        Pedidos.Operação = MyDr1("Operação")
        Pedidos.status = MyDr1("status")
        If IsDBNull(MyDr1("nome")) Then
            Pedidos.nome = " "
        Else
            Pedidos.nome = Trim(MyDr1("nome"))
        End If

        If IsDBNull(MyDr1("Transporte")) Then
            Pedidos.Transporte = 0
        Else
            Pedidos.Transporte = Trim(MyDr1("Transporte"))
        End If
        If IsDBNull(MyDr1("Condição")) Then
            Pedidos.Condição = 0
        Else
            Pedidos.Condição = Trim(MyDr1("Condição"))
        End If
        If IsDBNull(MyDr1("obs")) Then
            Pedidos.obs = " "
        Else
            Pedidos.obs = MyDr1("obs")
        End If
        If IsDBNull(MyDr1("SeuPedido")) Then
            Pedidos.SeuPedido = " "
        Else
            Pedidos.SeuPedido = MyDr1("SeuPedido")
        End If
        If IsDBNull(MyDr1("flag")) Then
            Pedidos.flag = 0
        Else
            Pedidos.flag = MyDr1("flag")
        End If
        Pedidos.cupom = MyDr1("cupom")
        If IsDBNull(MyDr1("PerIcms")) Then
            Pedidos.PerIcms = 0
        Else
            Pedidos.PerIcms = MyDr1("PerIcms")
        End If
        If IsDBNull(MyDr1("ValIcms")) Then
            Pedidos.ValIcms = 0
        Else
            Pedidos.ValIcms = MyDr1("ValIcms")
        End If
        If IsDBNull(MyDr1("PerIpi")) Then
            Pedidos.PerIpi = 0
        Else
            Pedidos.PerIpi = MyDr1("PerIpi")
        End If

        If IsDBNull(MyDr1("DatadeEntrega")) Then
            ' Nothing stored in a Date gives Date.MinValue, so a missing delivery date reads as
            ' that value rather than as null.
            Pedidos.DatadeEntrega = Nothing
        Else
            Pedidos.DatadeEntrega = MyDr1("DatadeEntrega")
        End If

        If IsDBNull(MyDr1("comissao")) Then
            Pedidos.comissao = 0
        Else
            Pedidos.comissao = MyDr1("comissao")
        End If
        If IsDBNull(MyDr1("tabela")) Then
            Pedidos.tabela = 0
        Else
            Pedidos.tabela = MyDr1("tabela")
        End If
        If IsDBNull(MyDr1("ComissRepres")) Then
            Pedidos.ComissRepres = 0
        Else
            Pedidos.ComissRepres = MyDr1("ComissRepres")
        End If
        If IsDBNull(MyDr1("TipoPedido")) Then
            Pedidos.TipoPedido = 0
        Else
            Pedidos.TipoPedido = MyDr1("TipoPedido")
        End If

        If IsDBNull(MyDr1("StatusPedido")) Then
            Pedidos.StatusPedido = 0
        Else
            Pedidos.StatusPedido = MyDr1("StatusPedido")
        End If
        If IsDBNull(MyDr1("NumNota")) Then
            Pedidos.NumNota = " "
        Else
            Pedidos.NumNota = MyDr1("NumNota")
        End If

        If IsDBNull(MyDr1("Representante")) Then
            Pedidos.Representante = 0
        Else
            Pedidos.Representante = MyDr1("Representante")
        End If

        Return Pedidos
    End Function

End Class
