' Finds a product by estoque_codigo and returns its code and description as a Model.Produtos.
Imports System.Data.OleDb
Namespace DAO
Public Class Produtos
    ''' <summary>
    ''' Returns one Model.Produtos, or Nothing when no product has the code or the query fails.
    ''' </summary>
    Public Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String) As Object
        mySql = "select * from produtos where estoque_codigo= ?"
        conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mySql, conexao)
        ' A Nothing code becomes an empty string so the parameter always carries a value.
        cmd.Parameters.AddWithValue("?", If(CódigoProduto, ""))
        Try
            cmd.Connection.Open()
            myDr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If myDr.Read Then
                Dim campos As New Model.Produtos
                campos.estoque_codigo = CStr(myDr.Item("estoque_codigo"))
                ' A null description is read as an empty string.
                campos.estoque_descrição = If(IsDBNull(myDr.Item("estoque_descrição")), "", CStr(myDr.Item("estoque_descrição")))
                Return campos
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' This runs after every Return above, so the connection is closed whether a row was
            ' found, none was, or the query raised.
            If conexao.State = ConnectionState.Open Then
                conexao.Close()
            End If
        End Try
    End Function
End Class
End Namespace
