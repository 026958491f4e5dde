' Loads the kit rows for a product code, trimmed of surrounding spaces, as a list of Model.Kit.
' Consultar binds the code to the single "?" and calls AtualizaCampos for each row of the shared
' reader MyDR. No rows gives Nothing. On error, a message box is shown and the exception is
' rethrown, so callers must handle it.
Imports System.Data.OleDb
Namespace DAO
Public Class kit

    Function ConsultarKitPorCóodigo(ByVal CódigoProduto As String)
        MySql = "select * from kit where codpro= ? order by codpro  "
        Return Consultar(MySql, Trim(CódigoProduto))
    End Function



    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As String)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each valor As String In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim listaCliente As New List(Of Model.Kit)
            If MyDR.HasRows Then
                While MyDR.Read
                    ws_erro = 0
                    listaCliente.Add(AtualizaCampos())
                End While
                Return listaCliente
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            ' Rethrowing keeps the original exception, so the caller sees the real failure.
            Throw
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim MeuKit As New Model.Kit
        MeuKit.Codpro = MyDR("codpro")
        MeuKit.Item = MyDR("item")
        ' FormatNumber with 2 returns text with two decimals; for example, 3 becomes "3.00", with
        ' culture-specific separators.
        MeuKit.Qtde = FormatNumber(MyDR("qtde"), 2)
        ' A null valor leaves Valor as Nothing, while a null referencia below becomes 0.
        If IsDBNull(MyDR("valor")) Then
            MeuKit.Valor = Nothing
        Else
            MeuKit.Valor = FormatNumber(MyDR("valor"), 2)
        End If

        If IsDBNull(MyDR("referencia")) Then
            MeuKit.Referência = 0
        Else
            MeuKit.Referência = FormatNumber(MyDR("referencia"), 2)
        End If

        Return MeuKit

    End Function
End Class
End Namespace
