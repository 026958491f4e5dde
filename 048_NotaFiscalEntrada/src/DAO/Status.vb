' Reads and writes the Status table through OleDb. consultarStatus maps the first returned row
' into a Model.Status. AtualizarStatus and AtualizarStatusNSU overwrite columns with UPDATE
' statements that have no WHERE clause, so every row in the table changes. The private helpers
' work through shared variables (MySql, Conexao, cmd, cmd3, MyDR, ws_erro) rather than locals.
' AtualizaCampos reads only from the MyDR that Consultar has just advanced to a row.
Imports NotaFiscalEntrada.Model
Namespace DAO
Public Class Status
    Public Function consultarStatus()
        MySql = "select * from Status "
        Return Consultar(MySql)
    End Function
    Public Function AtualizarStatus(ByVal Numpedido As Double)
        ' The number is concatenated into the SQL text rather than bound, so a value of 125
        ' produces "update status set retiraseq=125".
        MySql = "update status set retiraseq=" & Numpedido
        Return Atualizar(MySql)
    End Function
    Public Function AtualizarStatusNSU(ByVal ultnsu As String, ByVal MaxNSU As String)
        ' OleDb placeholders are positional, so ultnsu fills the first ? and MaxNSU the second;
        ' swapping the arguments swaps the columns they land in.
        MySql = "update status set ultNSU=?,MaxNSU=?"
        Return Atualizar(MySql, ultnsu, MaxNSU)
    End Function
    ''' <summary>
    ''' The result is Nothing whether the update succeeds or fails; a failure is shown and sets
    ''' ws_erro to 1.
    ''' </summary>
    Private Function Atualizar(ByVal mysql As String, ByVal ParamArray parametros() As Object)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        Try
            cmd3 = New OleDb.OleDbCommand(mysql, Conexao)
            For Each parametro As Object In parametros
                cmd3.Parameters.AddWithValue("?", parametro)
            Next
            cmd3.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Atualizando Status. " & Err.Description, MsgBoxStyle.Critical)
            ws_erro = 1
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function Consultar(ByVal mysql As String)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        Try
            ' AtualizaCampos runs inside the Return, before the Finally block closes Conexao, so
            ' it is the only point where MyDR can still be read.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then

                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Any exception, including a missing column inside AtualizaCampos, is swallowed here,
            ' so callers get Nothing both on error and on an empty table and cannot tell them
            ' apart.
            Return Nothing

        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim Status As New Model.Status
        ' The first five columns are assigned without a DBNull check, while the later ones map
        ' DBNull to 0; for example, a null retiraseq gives RetiradaSeq = 0.
        Status.PedidoVenda = MyDR.Item("pedidovenda")
        Status.NúmeroFatura = MyDR.Item("númerofatura")
        Status.NúmeroConsumo = MyDR.Item("NúmeroConsumo")
        Status.NúmeroServiço = MyDR.Item("NúmeroServiço")
        Status.CheckOut = MyDR.Item("CheckOut")
        If IsDBNull(MyDR.Item("retiraseq")) Then
            Status.RetiradaSeq = 0
        Else
            Status.RetiradaSeq = MyDR.Item("retiraseq")
        End If

        If IsDBNull(MyDR.Item("NúmeroFaturaIn")) Then
            Status.NúmeroFaturaIn = 0
        Else
            Status.NúmeroFaturaIn = MyDR.Item("NúmeroFaturaIn")
        End If
        If IsDBNull(MyDR.Item("Duplicata")) Then
            Status.Duplicata = 0
        Else
            Status.Duplicata = MyDR.Item("Duplicata")
        End If
        If IsDBNull(MyDR.Item("CodPro")) Then
            Status.CodPro = 0
        Else
            Status.CodPro = MyDR.Item("CodPro")
        End If
        If IsDBNull(MyDR.Item("codcli")) Then
            Status.CodCli = 0
        Else
            Status.CodCli = MyDR.Item("codcli")
        End If
        If IsDBNull(MyDR.Item("UltNSU")) Then
            Status.UltNSU = 0
        Else
            Status.UltNSU = MyDR.Item("UltNSU")
        End If
        If IsDBNull(MyDR.Item("MaxNSU")) Then
            Status.MaxNSU = 0
        Else
            Status.MaxNSU = MyDR.Item("MaxNSU")
        End If
        Return Status
    End Function
End Class
End Namespace
