' Loads all item rows of one budget from the orça_itens table and turns each into an
' Orçamento.Model.Orça_itens object. ConsultarOrçamentoPorNúmero builds the SQL text. Consultar
' runs it through the shared Conexao, cmd and MyDR variables. AtualizaCampos maps whichever row
' MyDR is currently on, so it only works inside Consultar's read loop.
Imports System.Data.OleDb
Imports Orçamento.Model

Namespace DAO
Public Class Orça_itens

    ''' <summary>
    ''' The number is concatenated into the SQL text. For Número 152 the query ends "where número=
    ''' 152 order by lançamento ", so items come back in lançamento order.
    ''' </summary>
    Function ConsultarOrçamentoPorNúmero(Número As Double)

        MySql = "select * " &
                "from orça_itens " &
                "where número= " & Número & " order by lançamento "
        Return Consultar(MySql)

    End Function

    ''' <summary>
    ''' Returns a list with one object per row. When the query matches no rows it returns Nothing
    ''' rather than an empty list.
    ''' </summary>
    Private Function Consultar(mysql As String)
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        cmd = New System.Data.OleDb.OleDbCommand(mysql, Conexao)
        Try
            cmd.Connection.Open()
            ' CommandBehavior.CloseConnection ties the connection's lifetime to the reader, and
            ' the Finally block closes it too if it is still open. That is why every row is copied
            ' into the list before returning.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim lista As List(Of Orçamento.Model.Orça_itens) = New List(Of Orçamento.Model.Orça_itens)
            If MyDR.HasRows Then
                While MyDR.Read
                    ws_erro = 0
                    lista.Add(AtualizaCampos())
                End While
                Return lista
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function

    Private Function AtualizaCampos()

        ' DBNull text columns become "" and DBNull numeric ones become Nothing. número is copied
        ' without a DBNull check.
        Dim orçtns As New Orçamento.Model.Orça_itens
        orçtns.número = MyDR("número")
        If IsDBNull(MyDR("produto")) Then orçtns.produto = "" Else orçtns.produto = MyDR("produto")
        If IsDBNull(MyDR("qte")) Then orçtns.qte = Nothing Else orçtns.qte = MyDR("qte")
        If IsDBNull(MyDR("descricao")) Then orçtns.descricao = "" Else orçtns.descricao = MyDR("descricao")
        If IsDBNull(MyDR("valor")) Then orçtns.valor = Nothing Else orçtns.valor = MyDR("valor")
        If IsDBNull(MyDR("descto")) Then orçtns.descto = Nothing Else orçtns.descto = MyDR("descto")
        If IsDBNull(MyDR("pedido")) Then orçtns.pedido = "" Else orçtns.pedido = MyDR("pedido")
        If IsDBNull(MyDR("DataEntrega")) Then orçtns.dataentrega = "" Else orçtns.dataentrega = MyDR("DataEntrega")
        If IsDBNull(MyDR("referência")) Then orçtns.referência = "" Else orçtns.referência = MyDR("referência")
        If IsDBNull(MyDR("Original")) Then orçtns.Original = "" Else orçtns.Original = MyDR("Original")
        If IsDBNull(MyDR("BaseIcmsST")) Then orçtns.BaseIcmsST = Nothing Else orçtns.BaseIcmsST = MyDR("BaseIcmsST")
        If IsDBNull(MyDR("ValIcmsST")) Then orçtns.ValIcmsST = Nothing Else orçtns.ValIcmsST = MyDR("ValIcmsST")
        If IsDBNull(MyDR("NumPedido")) Then orçtns.NumPedido = Nothing Else orçtns.NumPedido = MyDR("NumPedido")
        If IsDBNull(MyDR("Lançamento")) Then orçtns.Lançamento = Nothing Else orçtns.Lançamento = MyDR("Lançamento")
        If IsDBNull(MyDR("ValorIpi")) Then orçtns.ValorIpi = Nothing Else orçtns.ValorIpi = MyDR("ValorIpi")
        If IsDBNull(MyDR("ValorIcmsST")) Then orçtns.ValorIcmsST = Nothing Else orçtns.ValorIcmsST = MyDR("ValorIcmsST")
        If IsDBNull(MyDR("ValorFrete")) Then orçtns.ValorFrete = Nothing Else orçtns.ValorFrete = MyDR("ValorFrete")
        Return orçtns
    End Function

End Class
End Namespace
