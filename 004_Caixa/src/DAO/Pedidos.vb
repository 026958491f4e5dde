' Loads rows of the pedidos table into lists of Model.Pedidos. Each public method only fixes the
' SQL and its values, in placeholder order, and hands them to Consultar, which reads every row
' through AtualizaCampos. Results come back as a list or Nothing, and the shared globals MySql,
' cmd, Conexao and MyDrPedidos are overwritten on every call.
Imports System.Data.OleDb

Namespace DAO
''' <summary>
''' Reads the pedidos table: the header row of an order has lançamento 0, its items lançamento 1 onwards.
''' </summary>
Public Class Pedidos

    ''' <summary>
    ''' Number passed untrimmed; rows come lowest lançamento first, the header (0) ahead of the
    ''' items.
    ''' </summary>
    Public Function ConsultarPedido(ByVal NumPedido As String)
        MySql = "select * from pedidos where número= ? order by lançamento "
        Return Consultar(MySql, NumPedido)
    End Function
    ''' <summary>
    ''' Same rows as ConsultarPedido with the number trimmed; callers skipping index 0 rely on the
    ''' header sorting first.
    ''' </summary>
    Public Function ConsultarPedidoItens(ByVal NumPedido As String)
        MySql = " select * from pedidos where número= ? order by lançamento "
        Return Consultar(MySql, Trim(NumPedido))
    End Function
    Public Function ConsultarItensDoPedido(ByVal filtro As String, ByVal NumPedido As String)
        ' filtro goes in raw and may add conditions but no ? placeholders, since only the number
        ' is bound.
        MySql = " select * from pedidos where número= ? and lançamento <> 0 " & filtro & " order by lançamento "
        Return Consultar(MySql, Trim(NumPedido))
    End Function
    Public Function ConsultarPedidoItensLançamento(ByVal NumPedido As String)
        ' '> 0' also leaves out any negative lançamento that '<> 0' would keep.
        MySql = " select * from pedidos where número= ? and lançamento > 0 order by lançamento "
        Return Consultar(MySql, Trim(NumPedido))
    End Function
    Public Function ConsultarPedidoItensPorProduto(ByVal NumPedido As String, ByVal Produto As String)
        ' No order by, so row order is left to the database.
        MySql = " select * from pedidos where número= ? and produto = ?"
        Return Consultar(MySql, Trim(NumPedido), Trim(Produto))
    End Function
    Public Function ConsultarPedidoseupedido(ByVal NumPedido As String)
        MySql = "select * from pedidos where seupedido= ? order by lançamento "
        Return Consultar(MySql, NumPedido)
    End Function
    Public Function ConsultarLotePedidos(ByVal flag As String, ByVal data As Date)
        ' Values bind in order flag then data; the date must equal the stored value exactly.
        MySql = "select * from pedidos where flag = ? and data = ? and lançamento = 0 order by número "
        Return Consultar(MySql, flag, data)
    End Function
    Public Function ConsultarPedidosPorVendedor(ByVal flag As String, ByVal data As Date)
        ' Sorted by vendedor and then número.
        MySql = "select * from pedidos where flag = ? and data = ? and lançamento = 0 order by vendedor, número "
        Return Consultar(MySql, flag, data)
    End Function

    ''' <summary>Nothing when no row matches or on an error.</summary>
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object) As List(Of Model.Pedidos)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next
        Try
            cmd.Connection.Open()
            MyDrPedidos = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' No rows gives Nothing, not an empty list, so callers test Is Nothing.
            If MyDrPedidos.HasRows Then
                Dim Pedidos As New List(Of Model.Pedidos)
                While MyDrPedidos.Read
                    Pedidos.Add(AtualizaCampos())
                End While
                Return Pedidos
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Errors are shown and also return Nothing, so callers cannot tell them from an empty
            ' result.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    ''' <summary>
    ''' Maps the reader's current row, so it must be called after a successful Read. Nulls become
    ''' defaults: empty or single-space text, 0 for numbers, '0' for codes kept as text, False for
    ''' cupom and midnight for dates.
    ''' </summary>
    Private Function AtualizaCampos() As Model.Pedidos
        Dim pedidos As New Model.Pedidos
        ' número and lançamento are read without a DBNull check.
        pedidos.número = MyDrPedidos!número
        pedidos.lançamento = MyDrPedidos!lançamento
        pedidos.produto = If(IsDBNull(MyDrPedidos!produto), "", MyDrPedidos!produto)
        pedidos.referência = If(IsDBNull(MyDrPedidos!referência), " ", MyDrPedidos!referência)
        pedidos.Descrição = If(IsDBNull(MyDrPedidos!descrição), " ", MyDrPedidos!descrição)
        pedidos.Descrição2 = If(IsDBNull(MyDrPedidos!descrição2), " ", MyDrPedidos!descrição2)
        pedidos.cliente = If(IsDBNull(MyDrPedidos!cliente), 0, MyDrPedidos!cliente)
        pedidos.vendedor = If(IsDBNull(MyDrPedidos!vendedor), 0, MyDrPedidos!vendedor)
        pedidos.qte = If(IsDBNull(MyDrPedidos!qte), 0, MyDrPedidos!qte)
        pedidos.valor = If(IsDBNull(MyDrPedidos!valor), 0, MyDrPedidos!valor)
        pedidos.desconto = If(IsDBNull(MyDrPedidos!desconto), 0, MyDrPedidos!desconto)
        pedidos.acrescimo = If(IsDBNull(MyDrPedidos!acrescimo), 0, MyDrPedidos!acrescimo)
        pedidos.custo = If(IsDBNull(MyDrPedidos!custo), 0, MyDrPedidos!custo)
        pedidos.data = If(IsDBNull(MyDrPedidos!data), CDate("00:00:00"), MyDrPedidos!data)
        pedidos.hora = If(IsDBNull(MyDrPedidos!hora), CDate("00:00:00"), MyDrPedidos!hora)
        pedidos.Pagto = If(IsDBNull(MyDrPedidos!Pagto), 0, MyDrPedidos!Pagto)
        pedidos.Operação = If(IsDBNull(MyDrPedidos!Operação), 0, MyDrPedidos!Operação)
        ' '0' matches the not-received default used by the order grid.
        pedidos.status = If(IsDBNull(MyDrPedidos!status), "0", MyDrPedidos!status)
        ' nome and obs are trimmed; the other text fields keep their spaces.
        pedidos.nome = If(IsDBNull(MyDrPedidos!nome), " ", Trim(MyDrPedidos!nome))
        pedidos.Transporte = If(IsDBNull(MyDrPedidos!Transporte), 0, MyDrPedidos!Transporte)
        pedidos.Condição = If(IsDBNull(MyDrPedidos!Condição), 0, MyDrPedidos!Condição)
        pedidos.obs = If(IsDBNull(MyDrPedidos!obs), " ", Trim(MyDrPedidos!obs))
        pedidos.SeuPedido = If(IsDBNull(MyDrPedidos!SeuPedido), " ", MyDrPedidos!SeuPedido)
        pedidos.flag = If(IsDBNull(MyDrPedidos!flag), "0", MyDrPedidos!flag)
        pedidos.cupom = If(IsDBNull(MyDrPedidos!cupom), False, MyDrPedidos!cupom)
        pedidos.PerIcms = If(IsDBNull(MyDrPedidos!PerIcms), 0, MyDrPedidos!PerIcms)
        pedidos.ValIcms = If(IsDBNull(MyDrPedidos!ValIcms), 0, MyDrPedidos!ValIcms)
        pedidos.PerIpi = If(IsDBNull(MyDrPedidos!PerIpi), 0, MyDrPedidos!PerIpi)
        pedidos.ValIpi = If(IsDBNull(MyDrPedidos!ValIpi), 0, MyDrPedidos!ValIpi)
        pedidos.tabela = If(IsDBNull(MyDrPedidos!tabela), "0", MyDrPedidos!tabela)
        pedidos.Representante = If(IsDBNull(MyDrPedidos!Representante), 0, MyDrPedidos!Representante)
        pedidos.TipoPedido = If(IsDBNull(MyDrPedidos!TipoPedido), "0", MyDrPedidos!TipoPedido)
        pedidos.StatusPedido = If(IsDBNull(MyDrPedidos!StatusPedido), "0", MyDrPedidos!StatusPedido)
        pedidos.NumNota = If(IsDBNull(MyDrPedidos!NumNota), " ", MyDrPedidos!NumNota)
        pedidos.Volume = If(IsDBNull(MyDrPedidos!volume), "", MyDrPedidos!volume)
        Return pedidos
    End Function
End Class
End Namespace
