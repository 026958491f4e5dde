' Reads a region either by its numeric code or by its exact description and returns it as a
' Model.Região. It returns Nothing when no row matches or the query fails. Both lookups go through
' Consultar, which fills the shared MyDR and calls AtualizaCampos on the first row.
Imports Pedidos.ModuloPedidos

Namespace DAO
Public Class Região

    Public Function consultarRegiãoPorCódigo(códigodaRegião As Double)

        ' The code is concatenated into the SQL text, so Consultar gets no parameters; 5 gives
        ' "select * from Regiao where codigo =5".
        MySql = "select * from Regiao where codigo =" & códigodaRegião
        Return Consultar(MySql)

    End Function


    Public Function consultarRegiãoPorDescricao(DescriçãodaRegião As String)

        MySql = "select * from Regiao where descricao = ?"
        Return Consultar(MySql, DescriçãodaRegião)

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

    Private Function AtualizaCampos() As Model.Região

        Dim oRegião As New Model.Região

        ' There is no DBNull check here: a null codigo makes CDbl throw inside Consultar's Try,
        ' which shows the error and returns Nothing.
        oRegião.codigo = CDbl(MyDR("codigo"))
        oRegião.Descricao = MyDR("descricao")

        Return oRegião

    End Function

End Class
End Namespace
