' Finds one brand in the marca table by código or by brand name and maps it to a Model.Marcas.
' Each call opens a new connection, maps only the first row, and returns Nothing either on no
' match or on an error after showing a message box.
Imports Produtos.Model
Namespace DAO
Public Class Marcas
    Public Function ConsultarmarcaPorCódigo(ByVal código As String)
        MySql = "select * from marca where código= ?"
        Return Consultar(MySql, código)
    End Function
    Public Function ConsultarMarcaPorNome(ByVal Nome As String)
        MySql = "select * from marca where marca=?"
        Return Consultar(MySql, Nome)
    End Function

    Private Function Consultar(ByVal sql As String, ByVal valor As Object)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(sql, Conexao)
        cmd.Parameters.AddWithValue("?", If(valor, ""))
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
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim Entidade As New Model.Marcas
        With Entidade
            ' código is converted without a DBNull check, so it must not be null; a null marca
            ' becomes an empty string rather than a space.
            .código = CType(MyDR("código"), Integer)
            If IsDBNull(MyDR("marca")) Then
                .marca = ""
            Else
                .marca = CType(MyDR("marca"), String)
            End If
        End With
        Return Entidade
    End Function
End Class
End Namespace
