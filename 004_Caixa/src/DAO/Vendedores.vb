' Looks up a salesperson in the vendedores table by code and returns a Model.Vendedores with its
' code and name. It returns Nothing when no row matches or the query fails; a failure is also
' shown in a message box.
Imports System.Data.OleDb
Namespace DAO
Public Class Vendedores

    Public Function consultarVendedorPorCódigo(ByVal código As String)
        MySql = "select * from vendedores where código= ?"
        ' Val reads the leading digits of the text, so "12A" searches for 12, and an empty or
        ' non-numeric code searches for 0.
        Return Consultar(MySql, Val(código))
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray Parametros() As Object)

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each Parametro As Object In Parametros
            cmd.Parameters.AddWithValue("?", Parametro)
        Next

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first matching row is used.
            If MyDR.Read Then
                Return AtualizaCampos()
            End If
            Return Nothing

        Catch EX As Exception
            MsgBox("Erro: " + Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    Private Function AtualizaCampos()
        Dim objVendedores As New Model.Vendedores

        With objVendedores
            .Código = MyDR("código")
            .Nome = MyDR("nome")
        End With
        Return objVendedores
    End Function

End Class
End Namespace
