' Reads the totals row of one order, meaning the pedidos row whose produto is '00000' or '0', into
' the module-level PedidoTotais object. ConsultarPedidoTotais builds the query, Consultar opens
' the connection and reads at most one row, and AtualizaCampos copies that row from the shared
' reader MyDr1. AtualizaCampos therefore only works while Consultar has the reader on a row. Every
' call overwrites the same PedidoTotais instance instead of creating a new one.
Imports System.Data.OleDb

Public Class DAO_PedidoTotais

    Public Function ConsultarPedidoTotais(ByVal NumPedido As String)
        ' Val(Trim(...)) makes the order number numeric, so "00042" becomes 42. Only the produto
        ' '00000' or '0' rows match, which is the opposite of the filter in DAO_PedidoItens.
        MySql = "select * from pedidos where número= " & Val(Trim(NumPedido)) & " and (produto = '00000' or produto = '0') order by lançamento "
        Return Consultar(MySql)
    End Function

    Private Function Consultar(ByVal mysql As String)

        Try
            Conexao = New OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmd = New OleDbCommand(mysql, Conexao)
            ' The reader is opened without CloseConnection, so Finally closes the connection
            ' itself.
            MyDr1 = cmd.ExecuteReader
            ' Only the first row in lançamento order is mapped. If no row matches, or an error
            ' occurs, the function ends without a Return and gives back Nothing, so callers have
            ' to check for that.
            If MyDr1.Read Then
                ' Finally still runs after this Return, so the reader is closed only after the
                ' fields have been copied.
                Return AtualizaCampos()
            End If
        Catch ex As Exception
            MsgBox("Ocorreram Erros Durante Leitura dos Totais do Pedido. " & Err.Description)
        Finally
            If MyDr1 IsNot Nothing Then
                MyDr1.Close()
            End If
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Writes into the module-level PedidoTotais, so an object returned by an earlier call changes
    ''' as well when another order is read.
    ''' </summary>
    Private Function AtualizaCampos() As Model_PedidoTotais

        ' número goes into a Decimal field here, while the item model stores it as Integer.
        ' Columns read without an IsDBNull test must be non-null, or the conversion throws and
        ' Consultar shows its message.
        PedidoTotais.número = MyDr1("número")
        PedidoTotais.lançamento = MyDr1("lançamento")
        PedidoTotais.produto = MyDr1("produto")
        If IsDBNull(MyDr1("referência")) Then
            PedidoTotais.referência = " "
        Else
            PedidoTotais.referência = MyDr1("referência")
        End If
        PedidoTotais.cliente = MyDr1("cliente")
        PedidoTotais.vendedor = MyDr1("vendedor")
        PedidoTotais.qte = MyDr1("qte")
        PedidoTotais.valor = MyDr1("Valor")
        PedidoTotais.desconto = MyDr1("desconto")
        If IsDBNull(MyDr1("acrescimo")) Then
            PedidoTotais.acrescimo = 0
        Else
            ' Unlike in the item mapper, acrescimo is converted without being trimmed first.
            PedidoTotais.acrescimo = MyDr1("acrescimo")
        End If
        If IsDBNull(MyDr1("custo")) Then
            PedidoTotais.custo = 0
        Else
            PedidoTotais.custo = MyDr1("custo")
        End If
        If IsDBNull(MyDr1("Pagto")) Then
            PedidoTotais.Pagto = 0
        Else
            PedidoTotais.Pagto = MyDr1("Pagto")
        End If
        PedidoTotais.Operação = MyDr1("Operação")
        PedidoTotais.status = MyDr1("status")
        If IsDBNull(MyDr1("nome")) Then
            PedidoTotais.nome = " "
        Else
            PedidoTotais.nome = Trim(MyDr1("nome"))
        End If
        If IsDBNull(MyDr1("Transporte")) Then
            PedidoTotais.Transporte = 0
        Else
            PedidoTotais.Transporte = Trim(MyDr1("Transporte"))
        End If
        If IsDBNull(MyDr1("Condição")) Then
            PedidoTotais.Condição = 0
        Else
            PedidoTotais.Condição = Trim(MyDr1("Condição"))
        End If
        If IsDBNull(MyDr1("obs")) Then
            PedidoTotais.obs = " "
        Else
            PedidoTotais.obs = MyDr1("obs")
        End If
        If IsDBNull(MyDr1("SeuPedido")) Then
            PedidoTotais.SeuPedido = " "
        Else
            PedidoTotais.SeuPedido = MyDr1("SeuPedido")
        End If
        ' flag, tabela, TipoPedido and StatusPedido are String fields, so a null in any of them
        ' becomes the text "0".
        If IsDBNull(MyDr1("flag")) Then
            PedidoTotais.flag = 0
        Else
            PedidoTotais.flag = MyDr1("flag")
        End If

        PedidoTotais.cupom = MyDr1("cupom")
        If IsDBNull(MyDr1("PerIcms")) Then
            PedidoTotais.PerIcms = 0
        Else
            PedidoTotais.PerIcms = MyDr1("PerIcms")
        End If
        If IsDBNull(MyDr1("ValIcms")) Then
            PedidoTotais.ValIcms = 0
        Else
            PedidoTotais.ValIcms = MyDr1("ValIcms")
        End If
        If IsDBNull(MyDr1("PerIpi")) Then
            PedidoTotais.PerIpi = 0
        Else
            PedidoTotais.PerIpi = MyDr1("PerIpi")
        End If

        If IsDBNull(MyDr1("DatadeEntrega")) Then
            ' Assigning Nothing to a Date stores Date.MinValue, so a missing delivery date cannot
            ' be told apart from that value.
            PedidoTotais.DatadeEntrega = Nothing
        Else
            PedidoTotais.DatadeEntrega = MyDr1("DatadeEntrega")
        End If
        If IsDBNull(MyDr1("comissao")) Then
            PedidoTotais.comissao = 0
        Else
            PedidoTotais.comissao = MyDr1("comissao")
        End If
        If IsDBNull(MyDr1("tabela")) Then
            PedidoTotais.tabela = 0
        Else
            PedidoTotais.tabela = MyDr1("tabela")
        End If
        If IsDBNull(MyDr1("ComissRepres")) Then
            PedidoTotais.ComissRepres = 0
        Else
            PedidoTotais.ComissRepres = MyDr1("ComissRepres")
        End If
        If IsDBNull(MyDr1("TipoPedido")) Then
            PedidoTotais.TipoPedido = 0
        Else
            PedidoTotais.TipoPedido = MyDr1("TipoPedido")
        End If

        If IsDBNull(MyDr1("StatusPedido")) Then
            PedidoTotais.StatusPedido = 0
        Else
            PedidoTotais.StatusPedido = MyDr1("StatusPedido")
        End If
        If IsDBNull(MyDr1("NumNota")) Then
            PedidoTotais.NumNota = " "
        Else
            PedidoTotais.NumNota = MyDr1("NumNota")
        End If

        If IsDBNull(MyDr1("Representante")) Then
            PedidoTotais.Representante = 0
        Else
            PedidoTotais.Representante = MyDr1("Representante")
        End If
        ' FormaPagto is read only for the totals row, because Model_PedidoItens has no such field.
        If IsDBNull(MyDr1("FormaPagto")) Then
            PedidoTotais.FormaPagto = " "
        Else
            PedidoTotais.FormaPagto = MyDr1("FormaPagto")
        End If

        Return PedidoTotais

    End Function

End Class
