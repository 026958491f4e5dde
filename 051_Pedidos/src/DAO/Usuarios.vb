' Loads one user row by its numeric id into a Model.Usuarios, and returns Nothing when the id has
' no row or the read fails. Consultar opens the connection, fills the shared MyDR and calls
' AtualizaCampos on the first row.
Imports Pedidos.ModuloPedidos


Namespace DAO
Public Class Usuarios

    Public Function consultarUsuarioPorCódigo(códigodoUsuario As String)

        MySql = "select * from usuario where idusuario= ?"
        ' Val reads the leading number of the text, so "42" and "42x" both look up id 42, and a
        ' blank id becomes 0.
        Return Consultar(MySql, Val(códigodoUsuario))

    End Function

    Private Function Consultar(mysql As String, ParamArray parametros() As Object)

        ConexaoGarmevio = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, ConexaoGarmevio)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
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
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoGarmevio.State = ConnectionState.Open Then ConexaoGarmevio.Close()
        End Try

    End Function

    Private Function AtualizaCampos() As Model.Usuarios

        Dim oUsuarios As New Model.Usuarios

        ' Unlike the other mappers, this one checks no column for DBNull; a null idusuario makes
        ' CDbl throw, and Consultar's Catch shows the message and returns Nothing.
        oUsuarios.idUsuario = CDbl(MyDR("idusuario"))
        oUsuarios.Usuario = MyDR("usuario")
        oUsuarios.Senha = MyDR("senha")
        oUsuarios.Ativo = MyDR("ativo")
        oUsuarios.Tipo = MyDR("tipo")
        oUsuarios.Bloqueado = MyDR("Bloqueado")
        oUsuarios.Data = MyDR("Data")

        Return oUsuarios

    End Function

End Class
End Namespace
