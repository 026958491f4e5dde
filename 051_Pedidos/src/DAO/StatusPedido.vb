' Finds an order status row either by its code or by its status text and maps the first match to a
' Model.StatusPedido. It returns Nothing when there is no match or an error occurs. Both lookups
' share Consultar, which binds the positional values, reads one row into the shared MyDR and lets
' AtualizaCampos copy it.
Imports Pedidos.ModuloPedidos

Namespace DAO
Public Class StatusPedido

    Public Function consultarStatusPorCodigo(codigo As String)

        MySql = "select * from statusPedido  where codigo= ?"
        ' If turns a Nothing argument into an empty string, so a value is always bound to the ?
        ' marker and a missing code simply searches for an empty code.
        Return Consultar(MySql, If(codigo, ""))

    End Function


    Public Function consultarStatusPorDescrição(descrição As String)

        MySql = "select * from statusPedido  where status= ?"
        Return Consultar(MySql, If(descrição, ""))

    End Function


    Private Function Consultar(mysql As String, ParamArray parametros() As Object)

        ConexaoGarmevio = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, ConexaoGarmevio)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoGarmevio.State = ConnectionState.Open Then ConexaoGarmevio.Close()
        End Try

    End Function

    Private Function AtualizaCampos() As Model.StatusPedido

        Dim oStatusPedido As New Model.StatusPedido

        If IsDBNull(MyDR("codigo")) Then
            oStatusPedido.codigo = 0
        Else
            oStatusPedido.codigo = MyDR("codigo")
        End If

        If IsDBNull(MyDR("status")) Then
            ' A null status becomes a single space rather than an empty string, just as a null
            ' codigo becomes 0.
            oStatusPedido.Status = " "
        Else
            oStatusPedido.Status = MyDR("status")
        End If

        Return oStatusPedido

    End Function

End Class
End Namespace
