' Reads and updates the fenraNo table over OleDb, opening a new connection on each call. The
' public queries put their SQL in the shared mysql variable and pass it, with positional values,
' to Consultar. Consultar turns each row into a Model.FenraNo through AtualizaCampos while the
' shared reader MyDr is on that row. Errors show a message box and set the shared ws_erro to 1.
Imports System.Data.OleDb

Namespace DAO
Public Class FenraNo



    ''' <summary>The imports whose range of orders (PedidoInicial to PedidoFinal) holds NumPedido.</summary>
    Public Function ConsultarPedido(ByVal NumPedido As String)
        ' The same NumPedido fills both placeholders, so a row with PedidoInicial 100 and
        ' PedidoFinal 150 is returned for 120, since 100 <= 120 and 150 >= 120.
        mysql = "select * from fenraNo where PedidoInicial <= ? and PedidoFinal >= ?"
        Return Consultar(mysql, NumPedido, NumPedido)
    End Function

    Public Function ConsultarNomePedido(ByVal Nome As String)
        mysql = "select * from fenraNo where nome= ?"
        Return Consultar(mysql, Nome)
    End Function

    Public Function ExecutarConsulta(ByVal Mysql As String)
        Return Atualizar(Mysql)
    End Function

    ''this function runs a sql query (either insert, create table etc.) against MS Access
    Private Function Atualizar(ByVal mysql As String)
        ConexaoFenraNo = New OleDbConnection(ConnectionStringFenraNo)
        cmd = New OleDbCommand(mysql, ConexaoFenraNo)
        Try
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(Err.Description)
            ws_erro = "1"
            Return Nothing
        Finally
            If ConexaoFenraNo.State = ConnectionState.Open Then
                ConexaoFenraNo.Close()
            End If
        End Try
    End Function

    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object)
        ConexaoFenraNo = New OleDbConnection(ConnectionStringFenraNo)
        cmd = New OleDbCommand(mysql, ConexaoFenraNo)
        For Each parametro As Object In parametros
            ' OleDb ignores the "?" name and binds by position, so values must follow the order of
            ' the placeholders in the SQL.
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try
            cmd.Connection.Open()
            MyDr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim cliente As New List(Of Model.FenraNo)

            If MyDr.HasRows = True Then
                While MyDr.Read
                    ' ws_erro is reset to 0 only when a row is read; an empty result keeps its
                    ' earlier value and returns Nothing, not an empty list.
                    ws_erro = 0
                    cliente.Add(AtualizaCampos())
                End While
                Return cliente
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ws_erro = 1
            MsgBox("Ocorreram Erros Durante Leitura do Pedido. " & Err.Description)
        Finally
            If ConexaoFenraNo.State = ConnectionState.Open Then
                ConexaoFenraNo.Close()
            End If
        End Try

    End Function


    Private Function AtualizaCampos()
        Dim ped As New Model.FenraNo

        ' These four columns have no DBNull check, so a null raises an exception that Consultar
        ' catches, which fails the whole query.
        ped.DataImportação = CDate(MyDr("DataImportação"))
        ped.DataArquivo = CDate(MyDr("DataArquivo"))
        ped.Nome = CStr(MyDr("Nome"))
        ped.Horário = CStr(MyDr("Horário"))


        If IsDBNull(MyDr("QtdePedidos")) Then
            ped.QtdePedidos = 0
        Else
            ped.QtdePedidos = CInt(MyDr("QtdePedidos"))
        End If

        If IsDBNull(MyDr("PedidoInicial")) Then
            ped.PedidoInicial = 0.0
        Else
            ped.PedidoInicial = CDbl(MyDr("PedidoInicial"))
        End If

        If IsDBNull(MyDr("PedidoFinal")) Then
            ped.PedidoFinal = 0.0
        Else
            ped.PedidoFinal = CDbl(MyDr("PedidoFinal"))
        End If

        Return ped
    End Function
End Class
End Namespace
