' Looks up one purchase order in the compras table by its número and copies the first matching row
' into a Model.Compras, or returns Nothing when no row matches or the query fails.
' ConsultarPorPedido builds the query text and passes it to Consultar, which opens the connection,
' runs the reader and calls AtualizaCampos on the current row. The query text, connection, command
' and reader are held in the variables MySql, Conexao, cmd and MyDR, which the other DAO classes
' also use. AtualizaCampos therefore depends on Consultar having already advanced MyDR to a row.
Imports System.Data
Namespace DAO
Public Class Compras
    Function ConsultarPorPedido(ByVal pedido As String)
        '============================================================
        'Criar o script 
        '============================================================
        MySql = "select * from compras  where número= ?"
        ' The order number fills the single ? placeholder in the query.
        Return Consultar(MySql, pedido)
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As String)
        '============================================================
        'executa o script passado abaixo
        '============================================================

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        ' OleDb binds parameters by position, not by name, so the values must be given in the same
        ' order as the ? marks; a Nothing value is sent as an empty string.
        For Each valor As String In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            ' Clearing MyDR first means that if Open or ExecuteReader throws, the Finally block
            ' does not close a reader left over from an earlier call.
            MyDR = Nothing
            cmd.Connection.Open()
            ' CloseConnection ties the connection's lifetime to the reader, so closing MyDR also
            ' closes Conexao.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            '============================================================
            'testar se existem dados na conexao
            If MyDR.Read = True Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If


        Catch ex As Exception
            ' The error is only shown to the user, and the same Nothing is returned as for "not
            ' found", so callers cannot tell the two cases apart.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If MyDR IsNot Nothing Then MyDR.Close()
            Conexao.Close()
        End Try

    End Function
    Private Function AtualizaCampos()
        '============================================================
        'converte os dados da query para o objeto
        '============================================================
        Dim Obj As New Model.Compras

        ' número is copied without a DBNull check, unlike every other column below.
        Obj.Número = MyDR.Item("número")

        ' Null date columns become Nothing, while null text columns below become empty strings.
        If IsDBNull(MyDR.Item("datapedido")) = True Then
            Obj.DataPedido = Nothing
        Else
            Obj.DataPedido = MyDR.Item("datapedido")
        End If

        If IsDBNull(MyDR.Item("CodFor")) = True Then
            Obj.CodFor = ""
        Else
            Obj.CodFor = MyDR.Item("CodFor")
        End If

        If IsDBNull(MyDR.Item("Condições")) = True Then
            Obj.Condições = ""
        Else
            Obj.Condições = MyDR.Item("Condições")
        End If

        If IsDBNull(MyDR.Item("Obs")) = True Then
            Obj.Obs = ""
        Else
            Obj.Obs = MyDR.Item("Obs")
        End If

        If IsDBNull(MyDR.Item("DataPrevista")) = True Then
            Obj.DataPrevista = Nothing
        Else
            Obj.DataPrevista = MyDR.Item("DataPrevista")
        End If

        If IsDBNull(MyDR.Item("HoraPrevista")) = True Then
            Obj.HoraPrevista = ""
        Else
            Obj.HoraPrevista = MyDR.Item("HoraPrevista")
        End If

        If IsDBNull(MyDR.Item("DataRecebida")) = True Then
            Obj.DataRecebida = Nothing
        Else
            Obj.DataRecebida = MyDR.Item("DataRecebida")
        End If

        If IsDBNull(MyDR.Item("Contato")) = True Then
            Obj.Contato = ""
        Else
            Obj.Contato = MyDR.Item("Contato")
        End If

        If IsDBNull(MyDR.Item("situação")) = True Then
            Obj.situação = ""
        Else
            Obj.situação = MyDR.Item("situação")
        End If

        If IsDBNull(MyDR.Item("comprador")) = True Then
            Obj.comprador = ""
        Else
            Obj.comprador = MyDR.Item("comprador")
        End If

        Return Obj
    End Function

   
End Class
End Namespace
