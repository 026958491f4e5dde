' Reads rows of the caixa table over OleDb and returns them as lists of Model.Caixa. Each public
' query sets a SQL text with ? placeholders and hands it, with values in placeholder order, to one
' of two private runners, which read every row and map it through the mapper that fits the query's
' columns. Runners and mappers share the mysql, Conexao, cmd and MyDR variables, so a mapper works
' only while MyDR sits on a row. No match and any error both end in Nothing, the error after a
' message box.
Namespace DAO
Public Class Caixa
    ''' <summary>
    ''' Mid keeps the first ten characters, so a value carrying a time after the date is matched on
    ''' its date text only; If(…, "") passes an empty string when Mid yields Nothing.
    ''' </summary>
    Function ConsultarCaixaPorData(Data As String)
      
        mysql = "select * from caixa where data = ?"
        Return Consultar(mysql, If(Mid(Data, 1, 10), ""))
    End Function
    ''' <summary>
    ''' A Nothing document is bound as an empty string, which matches only rows whose documento is
    ''' empty.
    ''' </summary>
    Function ConsultarCaixaPorDocumento(Documento As String)
        mysql = "select * from caixa where documento= ?"
        Return Consultar(mysql, If(Documento, ""))
    End Function
    ''' <summary>
    ''' Because of &gt;=, rows of that day and of every later day are returned, not only that day.
    ''' </summary>
    Function ConsultarCaixaPorLote(Data As Date)
        ' The date part is bound as a parameter. Only rows with a non-empty documento count.
        mysql = "select * from caixa where data >= ?  and documento is not null and documento <> ''"
        Return Consultar(mysql, Data.Date)
    End Function
    ''' <summary>
    ''' Each result row holds only recebimento and the summed valor, so it must be mapped by
    ''' ConsultarLoteRecebimentos, giving one Model.Caixa per distinct recebimento.
    ''' </summary>
    Function ConsultarCaixaPorRecebimento(Data As String)
       
        mysql = "select recebimento,sum(valor) as valor  from caixa where data = ?  group by recebimento   "

        Return ConsultarLoteRecebimentos(mysql, If(Mid(Data, 1, 10), ""))
    End Function
    ''' <summary>
    ''' Values are added in array order because OleDb binds ? placeholders by position, not by name.
    ''' Callers must test for Nothing, since an empty result is never an empty list.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray parametros() As Object)
        Dim Caixa As Model.Caixa
        Dim Lista As New List(Of Model.Caixa)

        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                Do While MyDR.Read()
                    Caixa = AtualizaCampos()
                    Lista.Add(Caixa)
                Loop
                Return Lista
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function ConsultarLoteRecebimentos(mysql As String, ParamArray parametros() As Object)
        Dim Caixa As Model.Caixa
        Dim Lista As New List(Of Model.Caixa)

        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                Do While MyDR.Read()
                    Caixa = AtualizaCamposLoteRecebimentos()
                    Lista.Add(Caixa)
                Loop
                Return Lista
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim Caixa As New Model.Caixa
        Caixa.data = MyDR("data")
        Caixa.DC = MyDR("DC")
        Caixa.Recebimento = MyDR("recebimento")
        Caixa.documento = If(IsDBNull(MyDR("documento")), "", MyDR("documento"))
        Caixa.valor = MyDR("valor")
        Caixa.pedidos = If(IsDBNull(MyDR("pedidos")), "", MyDR("pedidos"))
        ' documento, pedidos and obs are turned from Null into an empty string.
        If IsDBNull(MyDR("obs")) Then
            Caixa.Obs = ""
        Else
            Caixa.Obs = MyDR("obs")
        End If


        Return Caixa
    End Function
    ''' <summary>
    ''' A Null recebimento becomes "" and a Null valor becomes 0.0; SUM gives Null when every valor
    ''' in a group is Null.
    ''' </summary>
    Private Function AtualizaCamposLoteRecebimentos()
        Dim Caixa As New Model.Caixa

        If IsDBNull(MyDR("recebimento")) Then
            Caixa.Recebimento = ""
        Else
            Caixa.Recebimento = MyDR("recebimento")
        End If

        If IsDBNull(MyDR("valor")) Then
            Caixa.valor = 0.0
        Else
            Caixa.valor = MyDR("valor")
        End If


        Return Caixa
    End Function
End Class
End Namespace
