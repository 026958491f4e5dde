' Looks up one product line in the linha table by code or description and maps it to a
' Model.ModelLinha. Each query opens a fresh connection from ConnectionString, reads at most the
' first row and closes the connection in Finally. Errors are shown in a message box and turned
' into Nothing, so a caller gets Nothing both when nothing matches and when the query fails.
Imports Produtos.Model
Namespace DAO
Public Class Linha
    Public Function ConsultarLinhaPorCódigo(ByVal código As String)
        MySql = "select * from linha where linha_codigo= ?"
        Return Consultar(MySql, código)
    End Function
    ''' <summary>
    ''' Uses an equality match on linha_descricao; when descriptions are duplicated, only the first
    ''' row returned is mapped.
    ''' </summary>
    Public Function ConsultarLinhaPorNome(ByVal Nome As String)
        MySql = "select * from linha where linha_descricao=?"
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
            ' Inside this Catch, Err.Description holds the caught exception's message, so the box
            ' shows the provider's error text.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function
    Private Function ConsultarLista(ByVal sql As String)
        ConexaoEmpresa = New OleDb.OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDb.OleDbCommand(sql, ConexaoEmpresa)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                Dim Lista As New List(Of Model.Empresa)
                Do While MyDR.Read
                    Lista.Add(AtualizaCampos())
                Loop
                Return Lista
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim Entidade As New Model.ModelLinha
        With Entidade
            ' linha_codigo has no DBNull check, so a null code makes CType throw inside
            ' Consultar's Try and the user sees the message box; a null description becomes "".
            .código = CType(MyDR("linha_codigo"), Integer)
            If IsDBNull(MyDR("linha_descricao")) Then
                .descrição = ""
            Else
                .descrição = CType(MyDR("linha_descricao"), String)
            End If
        End With
        Return Entidade
    End Function
End Class
End Namespace
