' Reads status records for orders and returns them as a List(Of Model.PedidosStatus). Both public
' queries only set the SQL and pass their values to Consultar. Consultar runs the query on
' ConnectionString, maps every row with AtualizaCampos, and returns Nothing when nothing matches
' or an error occurs.
Imports System.Data
Imports System.Data.OleDb

Namespace DAO
Public Class PedidosStatus

    ''' <summary>
    ''' Values are bound in the order número then status, matching the order of the ? placeholders;
    ''' for example, ("150", "E") looks for número 150 with status E.
    ''' </summary>
    Public Function ConsultarPedidoStatus(NumPedido As String, status As String)
        MySql = "select * from pedidosStatus where número= ? and status =?"
        Return Consultar(MySql, NumPedido, status)
    End Function


    ''' <summary>
    ''' Rows are mapped by the same AtualizaCampos, so the StatusdoPedido result must contain the
    ''' columns it reads, such as número and dataStatus; otherwise the exception is caught in
    ''' Consultar and Nothing is returned.
    ''' </summary>
    Public Function ConsultarStatusdoPedido(codigo As String)
        MySql = "select * from StatusdoPedido where codigo  =?"
        Return Consultar(MySql, codigo)
    End Function


    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each valor In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim lista As List(Of Model.PedidosStatus) = New List(Of Model.PedidosStatus)
            If MyDR.HasRows() Then
                While MyDR.Read()
                    ' criado a variavel que sai do metodo terá uma mensagem de erro e vou ter que verificar se 
                    ' esta variavel esta como vazio para confirmar que houve ecluso na tabela
                    ' caso onteha mensagem de ewrro quer d izer que houve ewrro acho que aqui é 0 sem erro e 1 com erro
                    ws_erro = 0
                    lista.Add(AtualizaCampos())
                End While

                Return lista
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' After the message the function falls through without a Return, so the caller gets
            ' Nothing and ws_erro is left at 1.
            ws_erro = 1
            MsgBox("Ocorreram Erros Durante Leitura do Status do pedido. " & Err.Description)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Function
    Private Function AtualizaCampos() As Object
        Dim TabelaPS As New Model.PedidosStatus
        TabelaPS.número = MyDR("número")
        If IsDBNull(MyDR("Status")) Then
            TabelaPS.Status = ""
        Else
            TabelaPS.Status = MyDR("Status")
        End If
        ' A null date is set to Nothing, which leaves the property at its type's default value.
        If IsDBNull(MyDR("dataStatus")) Then
            TabelaPS.dataStatus = Nothing
        Else
            TabelaPS.dataStatus = MyDR("dataStatus")
        End If
        If IsDBNull(MyDR("dataRecebida")) Then
            TabelaPS.dataRecebida = Nothing
        Else
            TabelaPS.dataRecebida = MyDR("dataRecebida")
        End If
        If IsDBNull(MyDR("RecebidoPor")) Then
            TabelaPS.RecebidoPor = ""
        Else
            TabelaPS.RecebidoPor = MyDR("RecebidoPor")
        End If
        If IsDBNull(MyDR("Documento")) Then
            TabelaPS.Documento = ""
        Else
            TabelaPS.Documento = MyDR("Documento")
        End If
        If IsDBNull(MyDR("Obs")) Then
            TabelaPS.Obs = ""
        Else
            TabelaPS.Obs = MyDR("Obs")
        End If
        Return TabelaPS
    End Function
End Class
End Namespace
