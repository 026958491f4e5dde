' Reads order lines for one order number from the pedidos table, skipping rows whose lançamento is
' zero. ConsultarPedido appends each row's columns to the lists of the shared Pedidos object and
' returns it. carregaDataTableGridPedido joins the same rows with produtos and returns a grid
' table with a subtotal per line.
Imports System.Data
Imports System.Data.OleDb

Public Class cPedido_DAO

    Private ds As New DataSet

    ''' <summary>
    ''' Trims and converts the number, so " 15 " becomes 15. Returns Nothing when no row matches or
    ''' an error is shown. Otherwise it returns the Pedidos object.
    ''' </summary>
    Public Function ConsultarPedido(ByVal NumeroPedido As String)

        Sql = "select número,produto,cliente,qte,valor,desconto from pedidos where lançamento <> 0 and número = ?"
        Try
            Conexao = New OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

            Cmd = New OleDbCommand(Sql, Conexao)
            Cmd.Parameters.AddWithValue("?", CInt(Trim(NumeroPedido)))
            Mydr = Cmd.ExecuteReader

            Dim resultado As cPedido_Variaveis = Nothing
            While Mydr.Read
                resultado = AtualizaCampoPedido()
            End While
            Return resultado


        Catch ex As Exception
            MsgBox("Ocorreram Erros Durante Leitura dos Pedidos. " & ex.Message)
        Finally
            If Mydr IsNot Nothing AndAlso Not Mydr.IsClosed Then Mydr.Close()
            If Conexao IsNot Nothing AndAlso Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Appends one element to each list, so index i across the lists describes the same row.
    ''' Convert.ToString turns DB nulls into empty strings. Entries build up on the shared Pedidos
    ''' object across calls.
    ''' </summary>
    Private Function AtualizaCampoPedido() As cPedido_Variaveis

        Try
            Pedidos.numPedido.Add(Convert.ToString(Mydr("número")))
            Pedidos.codProduto.Add(Convert.ToString(Mydr("produto")))
            Pedidos.codCliente.Add(Convert.ToString(Mydr("cliente")))
            Pedidos.qte.Add(Convert.ToString(Mydr("qte")))
            Pedidos.valor.Add(Convert.ToString(Mydr("valor")))
            Pedidos.desconto.Add(Convert.ToString(Mydr("desconto")))

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Return Pedidos

    End Function

    ''' <summary>
    ''' Carrgar tabela Gride do formulário compra
    ''' </summary>
    Friend Function carregaDataTableGridPedido(ByVal NumeroPedido As String) As DataTable

        ' SubTotal is Qte times valor minus desconto, so 3 × 10 − 5 gives 25. Lines whose produto
        ' has no matching estoque_codigo are left out.
        Sql = "SELECT produto, estoque_descrição as Descrição,Qte,Valor,Desconto, (Qte * valor - desconto) as  SubTotal, Cliente FROM pedidos pd,produtos pr "
        Sql &= " WHERE pd.produto = pr.estoque_codigo and lançamento <> 0 and número = ?"

        Try
            Conexao = New OleDbConnection(ConnectionString)

            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

            da = New OleDbDataAdapter(Sql, Conexao)
            da.SelectCommand.Parameters.AddWithValue("?", CInt(Trim(NumeroPedido)))
            ' A fresh DataSet on each call means the returned table holds only this order's lines.
            ds = New DataSet
            da.Fill(ds, "pedidos")

            Return ds.Tables("pedidos")

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

        Return Nothing

    End Function


End Class

''' <summary>
''' Parallel lists, one element per order row, appended in the same order by AtualizaCampoPedido.
''' </summary>
Public Class cPedido_Variaveis
    Friend numPedido As New List(Of String)
    Friend codProduto As New List(Of String)
    Friend codCliente As New List(Of String)
    Friend qte As New List(Of String)
    Friend valor As New List(Of String)
    Friend desconto As New List(Of String)
End Class
