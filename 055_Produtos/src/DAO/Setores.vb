' Looks up one sector in the setor table by code or description and maps it to a Model.ModelSetor.
' Each call opens its own connection from ConnectionString, maps only the first row and closes the
' connection in Finally. A failure shows a message box and returns Nothing, the same value as a
' miss.
Imports Produtos.Model
Namespace DAO
Public Class Setores
    Public Function ConsultarSetorPorCódigo(ByVal código As String)
        MySql = "select * from setor where setor_codigo= ?"
        Return Consultar(MySql, código)
    End Function
    ''' <summary>
    ''' Uses an equality match on setor_descricao; when names are duplicated, only the first row
    ''' returned is mapped.
    ''' </summary>
    Public Function ConsultarSetorPorNome(ByVal Nome As String)
        MySql = "select * from setor where setor_descricao=?"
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
        Dim Entidade As New Model.ModelSetor
        With Entidade
            ' setor_codigo is converted without a DBNull check, so a null code throws inside
            ' Consultar; a null setor_descricao becomes "".
            .código = CType(MyDR("setor_codigo"), Integer)
            If IsDBNull(MyDR("setor_descricao")) Then
                .descrição = ""
            Else
                .descrição = CType(MyDR("setor_descricao"), String)
            End If
        End With
        Return Entidade
    End Function
End Class
End Namespace
