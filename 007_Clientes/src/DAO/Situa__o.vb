' Looks up one situação row by its exact description through OleDb and maps it to a
' Model.Situação, or returns Nothing when no row matches or the query fails. The public lookup
' sets the query text, Consultar opens a fresh connection, binds the single positional parameter
' and reads the first row, and AtualizaCampos then copies that row from the shared reader MyDR, so
' it only works after a successful Read.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data
Imports System

Namespace DAO
Public Class Situação

    Function ConsultarSituaçãoPorDescrição(Situação As String)
        MySql = "select * from situação where sit_descrição=?"
        Return Consultar(MySql, Situação)
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal valor As Object)

        Conexao = New OleDbConnection(ConnectionString)  'variável conexão é instanciada
        cmd = New OleDbCommand(mysql, Conexao)
        ' A Nothing value is sent as an empty string, so the placeholder always receives a value.
        cmd.Parameters.AddWithValue("?", If(valor, CObj(String.Empty)))

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If (MyDR.Read()) Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close() 'Encerrando a conexão com o BD
            End If
        End Try
    End Function

    Private Function AtualizaCampos() As Model.Situação
        Dim NewTransportadora As New Model.Situação
        With NewTransportadora
            .código = MyDR.Item("sit_codigo")
            .Descrição = MyDR.Item("sit_descrição")
        End With
        Return NewTransportadora
    End Function

End Class
End Namespace
