' Runs the same state-and-city query on Municípios as DAO.Municípios, with the same parameter
' order and the same connection. It copies only Estado, município, one value column and its -Prazo
' counterpart into the returned Model.Municípios. All other properties keep their defaults.
Namespace DAO
Public Class MunicípiosRodomax
    Public Function ConsultarEstadoCidade(SiglaDoEStado As String, Cidade As String)

        mysql = "select * from Municípios where Estado= ? and município = ?"
        '----------------------------------------
        'Tb6 - Municípios
        '----------------------------------------
        Return Consultar(mysql, SiglaDoEStado, Cidade)

    End Function
    Private Function Consultar(ByVal mysql As String, ParamArray valores() As Object) As Object

        '----------------------------------------
        'Tb1 - municípios 
        '----------------------------------------
        Conexao = New OleDb.OleDbConnection(connectionStringTransporte)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", If(valor, CObj("")))
        Next

        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If mydr.Read Then
                Return AtualizaCampos()
            End If
            Return Nothing
        Catch ex As Exception
            ' Errors are rethrown to the caller. No matching row gives Nothing, and the connection
            ' is closed in Finally either way.
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try


    End Function

    Private Function AtualizaCampos() As Object
        Dim Mun As Model.Municípios

        Mun = New Model.Municípios
        Mun.Estado = mydr.Item("Estado")
        ' A null município becomes 0. The other two null columns set their properties to Nothing,
        ' the default value of their types.
        If IsDBNull(mydr.Item("município")) Then Mun.Município = 0 Else Mun.Município = mydr.Item("município")
        If IsDBNull(mydr.Item("Rodomax")) Then Mun.Rodomax = Nothing Else Mun.Rodomax = mydr.Item("Rodomax")
        If IsDBNull(mydr.Item("Rodomax-Prazo")) Then Mun.Rodomax_Prazo = Nothing Else Mun.Rodomax_Prazo = mydr.Item("Rodomax-Prazo")
        Return Mun

    End Function
End Class
End Namespace
