' Looks up StatusPedido rows by code and returns them as a list of Model.StatusDoPedido.
' ConsultarStatusPedido puts the query in the shared MySql, Consultar runs it through OleDb, and
' AtualizaCampos maps the current row of the shared reader MyDR.
Imports System.Data.OleDb
Imports NotaFiscal.Model

Namespace DAO
Public Class StatusDoPedido
    Public Function ConsultarStatusPedido(ByVal codigo As String)
        MySql = "select * from StatusPedido where codigo=?"
        Return Consultar(MySql, codigo)

    End Function
    Private Function Consultar(ByVal mysql As String, ByVal valor As String)
        ''objeto de conexao
        Conexao = New OleDbConnection(ConnectionString)
        ''executa o comando sql e a conexao criada
        cmd = New OleDbCommand(mysql, Conexao)
        ' OleDb binds parameters by position, so the single ? takes this value; a Nothing code is
        ' sent as an empty string.
        cmd.Parameters.AddWithValue("?", If(valor, ""))

        Try
            ''abre a conexao e executa o select
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim statusdopedido As New List(Of Model.StatusDoPedido)
            If MyDR.HasRows = True Then
                While MyDR.Read
                    ws_erro = 0
                    statusdopedido.Add(AtualizaCampos())
                End While

                Return statusdopedido
            Else
                ' No matching rows yields Nothing rather than an empty list, so callers must test
                ' for Nothing before iterating.
                Return Nothing
            End If
        Catch ex As Exception
            ' ws_erro becomes 1 here and 0 once any row is read; with no rows it keeps its
            ' previous value. Leaving the Catch returns Nothing.
            ws_erro = 1
            MsgBox("Ocorreram Erros Durante Leitura do Status do pedido. " & Err.Description)

        Finally
            ''fecha a conexao
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim statusdopedido As New Model.StatusDoPedido
        statusdopedido.Codigo = MyDR.Item("codigo")
        ' A null Status becomes an empty string; Codigo is assigned without a null check.
        If IsDBNull(MyDR.Item("Status")) = True Then
            statusdopedido.Status = ""
        Else
            statusdopedido.Status = MyDR.Item("Status")
        End If

        Return statusdopedido

    End Function

End Class
End Namespace
