' Reads pickup rows from retirada into a List(Of Model.Retira). Both public methods build their
' SQL in MySql and hand it to Consultar along with the one value for its single ? placeholder.
' Consultar reads every row through AtualizaCampos, which maps each column with Campo and a
' default for nulls.
Imports System.Data.OleDb

Namespace DAO
Public Class Retira

    Public Function ConsultarPorPedido(ByVal NumPedido As String)
        MySql = "select * from retirada where pedido = ?"
        Return Consultar(MySql, NumPedido)
    End Function

    ''' <summary>Condições is appended to the customer filter as the caller wrote it (" and flag <> 'P' and data ...").</summary>
    Public Function ConsultarPorPeríodo(ByVal Cliente As String, ByVal Condições As String)
        ' Only the value "SQL" takes the SQL Server form. Any other TipoBcoDados uses
        ' int(cliente), so the column is compared as a whole number.
        If TipoBcoDados = "SQL" Then
            ' Condições sits between the customer filter and the ordering, so it must either be
            ' empty or start with " and".
            MySql = "select * from retirada where cliente = ? " & Condições & " order by data, pedido"
        Else
            MySql = "select * from retirada where int(cliente) = ? " & Condições & " order by data, pedido"
        End If
        Return Consultar(MySql, Val(Cliente))
    End Function

    ''' <summary>The rows as a List(Of Model.Retira), or Nothing when there are none.</summary>
    Private Function Consultar(ByVal mysql As String, ByVal valor As Object)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        ' If keeps a Nothing order number from leaving the parameter without a value.
        cmd.Parameters.AddWithValue("?", If(valor, ""))
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' When there are no rows this returns Nothing, not an empty list, so callers test for
            ' Nothing.
            If MyDR.HasRows Then
                Dim lista As New List(Of Model.Retira)
                Do While MyDR.Read
                    lista.Add(AtualizaCampos())
                Loop
                Return lista
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns padrão for a null column; for example, a null qte reads as 0 and a null data as
    ''' Nothing.
    ''' </summary>
    Private Function Campo(ByVal nome As String, ByVal padrão As Object) As Object
        If IsDBNull(MyDR(nome)) Then Return padrão
        Return MyDR(nome)
    End Function

    Private Function AtualizaCampos() As Model.Retira
        Dim retira As New Model.Retira
        retira.cliente = Campo("cliente", 0)
        retira.pedido = Campo("pedido", "0")
        retira.produto = Campo("produto", "0")
        retira.lançamento = Campo("lançamento", 0)
        retira.referência = Campo("referência", "")
        retira.qte = Campo("qte", 0)
        retira.data = Campo("data", Nothing)
        retira.hora = Campo("hora", Nothing)
        retira.valor = Campo("valor", 0)
        retira.vendedor = Campo("vendedor", 0)
        retira.flag = Campo("flag", "0")
        retira.desconto = Campo("desconto", 0)
        retira.acrescimo = Campo("acrescimo", 0)
        retira.pagto = Campo("pagto", Nothing)
        Return retira
    End Function

End Class
End Namespace
