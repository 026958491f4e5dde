' Reads and writes the log table through the connection named by ConnectionStringLog.
' ConsultarLogPorUsuario sends a parameterised query to Consultar. Consultar maps the first
' matching row into a Model.Log via AtualizaCampos, using the shared cmd and MyDR. InserirRegistro
' hands a complete SQL statement to Inserir, which executes it as given on a new connection.
' Errors are shown in a message box.
Imports System.Data.OleDb
Namespace DAO
Public Class Log


    Public Function ConsultarLogPorUsuario(Usuário As String)
        MySql = "select * from log  where usuario  =?"
        ' Returns only the first log entry found for the user, not the full history.
        Return Consultar(MySql, Usuário)
    End Function

    ''' <summary>
    ''' The statement runs unchanged with no parameters, so any values must already be written into
    ''' mysql.
    ''' </summary>
    Public Function InserirRegistro(mysql As String)
        Return Inserir(mysql)
    End Function

    Private Function Consultar(mysql As String, ParamArray parametros() As Object)
        Dim retorno As Object
        ConexaoLog = New OleDbConnection(ConnectionStringLog)
        cmd = New OleDbCommand(mysql, ConexaoLog)
        For Each parametro As Object In parametros
            ' Each argument fills the next "?" in order; a Nothing argument becomes DBNull.
            cmd.Parameters.AddWithValue("?", If(parametro, DBNull.Value))
        Next

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read = True Then
                retorno = AtualizaCampos()
            Else
                retorno = Nothing
            End If
        Catch ex As Exception
            ' On failure the message is shown and no row is mapped.
            MsgBox("Erro: " & Err.Description)
        Finally
            ' Closing the connection also ends the CloseConnection reader, so the model has to be
            ' built before this point.
            If ConexaoLog.State = ConnectionState.Open Then
                ConexaoLog.Close()
            End If
        End Try
        Return retorno
    End Function

    Private Function Inserir(mysql As String)
        ConexaoLog = New OleDbConnection(ConnectionStringLog)
        cmd = New OleDbCommand(mysql, ConexaoLog)
        Dim retorno As Object
        Try
            If ConexaoLog.State = ConnectionState.Closed Then
                ConexaoLog.Open()
            End If
            cmd = New OleDbCommand(mysql, ConexaoLog)
            cmd.CommandText = mysql
            ' Runs the statement; the affected-row count is discarded.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            If ConexaoLog.State = ConnectionState.Open Then
                ConexaoLog.Close()
            End If
        End Try
        Return retorno
    End Function

    ''' <summary>
    ''' Copies the current MyDR row; data is taken directly, while every other column falls back to
    ''' "" when null.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim modelo As Model.Log = New Model.Log
        modelo.Data = MyDR("data")
        If IsDBNull(MyDR("hora")) Then modelo.Hora = "" Else modelo.Hora = MyDR("hora")
        If IsDBNull(MyDR("usuario")) Then modelo.Usuario = "" Else modelo.Usuario = MyDR("usuario")
        If IsDBNull(MyDR("tela")) Then modelo.Tela = "" Else modelo.Tela = MyDR("tela")
        If IsDBNull(MyDR("acao")) Then modelo.Acao = "" Else modelo.Acao = MyDR("acao")
        If IsDBNull(MyDR("Motivo")) Then modelo.Motivo = "" Else modelo.Motivo = MyDR("Motivo")
        If IsDBNull(MyDR("Instrucao1")) Then modelo.Instrucao1 = "" Else modelo.Instrucao1 = MyDR("Instrucao1")
        If IsDBNull(MyDR("Instrucao2")) Then modelo.Instrucao2 = "" Else modelo.Instrucao2 = MyDR("Instrucao2")
        If IsDBNull(MyDR("Documento")) Then modelo.Documento = "" Else modelo.Documento = MyDR("Documento")
        If IsDBNull(MyDR("Obs")) Then modelo.Obs = "" Else modelo.Obs = MyDR("Obs")
        Return modelo
    End Function

End Class
End Namespace
