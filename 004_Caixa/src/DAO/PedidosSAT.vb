' Looks up one SAT order record by order number, CFe number or key, and maps the first matching
' row into a Model.PedidosSat, or returns Nothing when no row matches. Each public lookup writes
' its query into the shared MySql string and passes it to Consultar. Consultar opens a new OleDb
' connection on ConnectionStringSAT, reads through the shared MyDR reader and calls AtualizaCampos
' while a row is current.
Namespace DAO
Public Class PedidosSAT
    Public Function ConsultarPorPedido(NúmeroDoPedido As Double)
        MySql = "select * from pedidossat where pedido= " & NúmeroDoPedido
        Return Consultar(MySql)
    End Function
    Public Function ConsultarPorCFe(nCFE As Double)
        MySql = "select * from pedidossat where nCfe= " & nCFE
        Return Consultar(MySql)
    End Function
    Public Function ConsultarPorChave(Chave As String)
        MySql = "select * from pedidossat where chave= ?"
        ' The key is bound as a parameter, and a null key becomes "" so a parameter is still added
        ' and the "?" marker always gets a value.
        Return Consultar(MySql, If(Chave, ""))
    End Function
    Private Function ConsultarRegistros(mysql As String)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch e As Exception
            Throw e
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function
    Private Function Consultar(mysql As String, Optional chave As String = Nothing)
        Conexao = New OleDb.OleDbConnection(ConnectionStringSAT)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        ' OleDb binds parameters by position, so the "?" name is not used for matching; the
        ' numeric lookups embed their value in the text and add no parameter.
        If chave IsNot Nothing Then cmd.Parameters.AddWithValue("?", chave)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first matching row is mapped; any further rows are ignored.
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch e As Exception
            Throw e
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function
    ''' <summary>
    ''' Reads the row MyDR is currently on, so it must run only after a successful Read. Null
    ''' columns become 0 for numbers, "" for text and Nothing for Data and Hora.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim pedidoSat As New Model.PedidosSat
        With pedidoSat
            If IsDBNull(MyDR("pedido")) Then
                .Pedido = 0
            Else
                .Pedido = MyDR("pedido")
            End If
            If IsDBNull(MyDR("Data")) Then
                .Data = Nothing
            Else
                .Data = MyDR("Data")
            End If
            If IsDBNull(MyDR("Hora")) Then
                .Hora = Nothing
            Else
                .Hora = MyDR("Hora")
            End If
            If IsDBNull(MyDR("Flag")) Then
                .Flag = ""
            Else
                .Flag = MyDR("Flag")
            End If
            If IsDBNull(MyDR("Motivo")) Then
                .Motivo = ""
            Else
                .Motivo = MyDR("Motivo")
            End If
            If IsDBNull(MyDR("Chave")) Then
                .Chave = ""
            Else
                .Chave = MyDR("Chave")
            End If
            If IsDBNull(MyDR("nCFe")) Then
                .nCFe = 0
            Else
                .nCFe = MyDR("nCFe")
            End If
            If IsDBNull(MyDR("Valor")) Then
                .Valor = 0
            Else
                .Valor = MyDR("Valor")
            End If
            If IsDBNull(MyDR("CPF")) Then
                .CPF = ""
            Else
                .CPF = MyDR("CPF")
            End If
        End With
        Return pedidoSat
    End Function
End Class
End Namespace
