' Finds the transport code linked to a client in clitransp over OleDb and returns it as a
' Model.CliTransp, or Nothing when the client has no row. It uses the shared Conexao, cmd and
' MyDR, and passes errors on to the caller instead of showing them.
Imports Pedidos.BLL
Namespace DAO
Public Class CliTransp
    Public Function ConsultarPorCliente(códigoCliente As String)
        mysql = "select * from clitransp where codcli= ?"
        Return Consultar(mysql, Trim(códigoCliente))
    End Function

    Private Function Consultar(mysql As String, codigo As String)
        Dim CliTransp As Model.CliTransp
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        cmd.Parameters.AddWithValue("?", codigo)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            ' Only the first matching row is read; any further rows for the same client are
            ' ignored.
            If (MyDR.Read() = True) Then

                CliTransp = AtualizaCampos()
                Return CliTransp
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

        Dim CliTransp As New Model.CliTransp
        CliTransp.Codcli = MyDR("codcli")
        CliTransp.codTransp = MyDR("codTransp")
     
        Return CliTransp
    End Function
End Class
End Namespace
