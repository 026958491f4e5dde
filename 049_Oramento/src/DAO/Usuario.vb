' Finds a user in the usuario table by id or name and maps the first matching row into a usuarios
' object holding only id and name. Consultar rethrows errors, so callers receive the exception
' while the Finally block still closes the connection.
Imports Orçamento.Model
Imports System.Data
Imports System.Data.OleDb

Namespace DAO
Public Class Usuario

    Public Function ConsultarUsuarioPorCódigo(Código As Integer)
        ' Código is an Integer, so only digits reach the SQL and no parameter is bound.
        MySql = "select * from usuario where idusuario =" & Código
        Return Consultar(MySql)
    End Function
    Public Function ConsultarUsuarioPorNome(Nome As String)
        MySql = "select * from usuario where usuario= ?"
        Return Consultar(MySql, If(Nome, ""))
    End Function
    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim objusuario As New usuarios
        objusuario.idUsuario = MyDR("idUsuario")
        ' The name comes from the usuario column; neither column is checked for DBNull.
        objusuario.Nome = MyDR("usuario")
        Return objusuario
    End Function
End Class
End Namespace
