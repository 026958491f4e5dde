' Holds one SQL Server connection per instance. Conectar builds and opens it from module-level
' server, catalog, user and password values. ExecuteQuery runs SQL text over it into a DataSet,
' and Fechar closes it. Conectar must run before ExecuteQuery, because objconexao stays Nothing
' until then.
Imports System.Data.SqlClient

Public Class AcessoDB

    Private objconexao As SqlConnection

    Public Sub Conectar()
        Try
            objconexao = New SqlConnection("DATA SOURCE=" & NomeDoBanco & ";INITIAL CATALOG=" & BancoDeDados & ";USER ID=" & UsuarioSql & ";PASSWORD=" & senhaSQL)
            objconexao.Open()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub Fechar()
        Try
            ' Does nothing if Conectar never ran or the connection is already closed.
            If IsNothing(objconexao) = False Then
                If objconexao.State = ConnectionState.Open Then
                    objconexao.Close()
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function ExecuteQuery(ByVal comando As String) As DataSet
        Dim dsRetorno As New DataSet
        Dim daRetorno As New SqlDataAdapter
        Dim sqlcmmComando As New SqlCommand


        Try
            sqlcmmComando = objconexao.CreateCommand
            sqlcmmComando.CommandText = comando
            daRetorno = New SqlDataAdapter(sqlcmmComando)
            daRetorno.Fill(dsRetorno)

        Catch ex As Exception
            Throw ex
        End Try
        Return dsRetorno

    End Function

End Class
