' Runs caller-built SQL text over OleDb: one path executes a statement and returns True or False,
' the other reports whether a query yields at least one row. Each call opens a new connection from
' ConnectionString and closes it before returning.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Namespace DAO
Public Class Comando
    Public Function ExecutarComando(ByVal Instrução As String)
        Return Consultar(Instrução)
    End Function
    Function ConsultarExisteRegistro(ByVal Instrução As String)
        Return ConsultarExiste(Instrução)
    End Function
    ''' <summary>
    ''' Conexao and cmd are assigned rather than declared here, so each call replaces their previous
    ''' values.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        Try
            cmd = New OleDb.OleDbCommand(mysql, Conexao)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            ' The message box is modal, so the False result reaches the caller only after the user
            ' dismisses it.
            MsgBox("Erro ao executar comando. " & Err.Description)
            Return False
        Finally
            Conexao.Close()
        End Try
    End Function
    Private Function ConsultarExiste(ByVal mysql As String)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' A single successful Read means at least one row matched; no further rows are read.
            If MyDR.Read Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' After this the function ends without a Return, so a failed check yields Nothing
            ' rather than False.
            ws_erro = 1
            MsgBox("Ocorreram Erros Durante Leitura. " & Err.Description)
        Finally
            ' State is tested because Open may have thrown before the connection ever opened.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
End Class
End Namespace
