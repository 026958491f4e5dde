' Loads the item rows of a budget by its number from the orça_itens table over OLE DB and turns
' each row into a Model.Orça_itens. ConsultarOrçamentoPorNúmero puts the query text in the shared
' mysql variable and hands it to Consultar. Consultar opens the connection, runs the query into
' the shared mydr reader and calls AtualizaCampos once per row. AtualizaCampos reads whatever row
' mydr is on, so it only works while Consultar has the reader positioned.
Imports System.Data.OleDb
Imports Frete_Calcular.Model

Namespace DAO
Public Class Orça_itens

    Public Function ConsultarOrçamentoPorNúmero(Número As Double)
        mysql = "select * from orça_itens where número= ?"

        Return Consultar(mysql, Número)

    End Function
    ''' <summary>
    ''' Returns Nothing rather than an empty list when no row matches, so callers must test for
    ''' Nothing; for example número 1500 with three item rows gives a three-element list.
    ''' </summary>
    Private Function Consultar(mysql As String, Número As Double) As List(Of Model.Orça_itens)

        Conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        ' OLE DB binds the value to the ? placeholder by position, so this parameter name plays no
        ' part in matching.
        cmd.Parameters.AddWithValue("@número", Número)

        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If mydr.HasRows Then
                Dim lista As New List(Of Model.Orça_itens)
                While mydr.Read
                    lista.Add(AtualizaCampos())
                End While
                Return lista
            End If
            Return Nothing

        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If

        End Try
    End Function
    Private Function AtualizaCampos()

        Dim item As New Model.Orça_itens

        With item
            .número = mydr("número")
            ' A DBNull text column becomes an empty string, and a DBNull numeric column becomes
            ' Nothing, which is the default of the property's type.
            If IsDBNull(mydr("produto")) Then .produto = "" Else .produto = mydr("produto")
            If IsDBNull(mydr("qte")) Then .qte = Nothing Else .qte = mydr("qte")
            If IsDBNull(mydr("descricao")) Then .descricao = "" Else .descricao = mydr("descricao")
            If IsDBNull(mydr("valor")) Then .valor = Nothing Else .valor = mydr("valor")
            If IsDBNull(mydr("descto")) Then .descto = Nothing Else .descto = mydr("descto")
            If IsDBNull(mydr("pedido")) Then .pedido = "" Else .pedido = mydr("pedido")
            If IsDBNull(mydr("DataEntrega")) Then .dataentrega = "" Else .dataentrega = mydr("DataEntrega")
            If IsDBNull(mydr("referência")) Then .referência = "" Else .referência = mydr("referência")
            If IsDBNull(mydr("Original")) Then .Original = "" Else .Original = mydr("Original")
            If IsDBNull(mydr("BaseIcmsST")) Then .BaseIcmsST = Nothing Else .BaseIcmsST = mydr("BaseIcmsST")
            If IsDBNull(mydr("ValIcmsST")) Then .ValIcmsST = Nothing Else .ValIcmsST = mydr("ValIcmsST")
            If IsDBNull(mydr("NumPedido")) Then .NumPedido = Nothing Else .NumPedido = mydr("NumPedido")
            If IsDBNull(mydr("Lançamento")) Then .Lançamento = Nothing Else .Lançamento = mydr("Lançamento")

        End With
        Return item
    End Function
End Class
End Namespace
