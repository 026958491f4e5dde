' Fetches one row from the usuario table by numeric id or by name and returns it as a
' Model.usuarios holding only the id and name. Both lookups go through Consultar, which returns
' Nothing when no row matches and passes any exception on to the caller.
Imports System.Data.OleDb
Namespace DAO
Public Class Usuario
    Public Function ConsultarUsuarioPorCódigo(ByVal Código As Integer)
        ' Código is an Integer, so it enters the SQL as plain digits instead of a bound parameter.
        MySql = "select * from usuario where idusuario =" & Código
        Return Consultar(MySql)
    End Function
    Public Function ConsultarUsuarioPorNome(ByVal Nome As String)
        MySql = "select * from usuario where usuario= ?"
        Return Consultar(MySql, Nome)
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray Parametros() As Object)

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each Parametro As Object In Parametros
            cmd.Parameters.AddWithValue("?", Parametro)
        Next

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first row is read. If several users share a name, the others are ignored.
            If MyDR.Read Then
                Return AtualizaCampos()
            End If
            Return Nothing

        Catch EX As Exception
            Throw EX

        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    Private Function AtualizaCampos()
        Dim U As New Model.usuarios
        With U
            .idUsuario = MyDR("idUsuario")
            .Nome = MyDR("usuario")
        End With
        Return U
    End Function
End Class
End Namespace
