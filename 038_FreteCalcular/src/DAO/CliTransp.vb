' Looks up the clitransp row for a customer code and copies codcli and codTransp into a
' Model.CliTransp. It returns Nothing when no row matches, and query errors are passed on to the
' caller.
Namespace DAO
Public Class CliTransp
    Public Function ConsultarPorCliente(códigoCliente As String)
        mysql = "select * from clitransp where codcli= ?"
        ' The code is trimmed, so "  42 " matches a stored "42".
        Return Consultar(mysql, Trim(códigoCliente))
    End Function

    Private Function Consultar(mysql As String, codigo As String)
        Conexao = New OleDb.OleDbConnection(connectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        cmd.Parameters.AddWithValue("?", codigo)
        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first matching row is used; AtualizaCampos reads it while the reader is
            ' still open.
            If mydr.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    Private Function AtualizaCampos()
        Dim CliTransp As New Model.CliTransp
        CliTransp.Codcli = mydr("codcli")
        CliTransp.codTransp = mydr("codTransp")
        Return CliTransp
    End Function
End Class
End Namespace
