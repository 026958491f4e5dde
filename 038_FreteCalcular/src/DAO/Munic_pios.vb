' Looks up a municipality by state and name in the Municípios table, using the database behind
' connectionStringTransporte. It returns a Model.Municípios filled from the first matching row, or
' Nothing. ConsultarEstadoCidade passes the state first and the city second, matching the order of
' the ? marks. Consultar runs the query and rethrows any error. AtualizaCampos copies the row
' while mydr is positioned on it.
Namespace DAO
Public Class Municípios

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
            ' The connection is closed in Finally on every path. The row must be mapped before the
            ' method returns, so AtualizaCampos is called here inside the Try.
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If mydr.Read Then
                Return AtualizaCampos()
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try


    End Function

    Private Function AtualizaCampos() As Object
        Dim Mun As Model.Municípios

        Mun = New Model.Municípios
        Mun.Estado = mydr.Item("Estado")
        If IsDBNull(mydr.Item("município")) Then Mun.Município = 0 Else Mun.Município = mydr.Item("município")
        ' A null column sets the property to Nothing, which in Visual Basic gives the default
        ' value of that property's type.
        If IsDBNull(mydr.Item("Welranex")) Then Mun.Welranex = Nothing Else Mun.Welranex = mydr.Item("Welranex")
        If IsDBNull(mydr.Item("TNT")) Then Mun.TNT = Nothing Else Mun.TNT = mydr.Item("TNT")
        If IsDBNull(mydr.Item("Jamef")) Then Mun.Jamef = Nothing Else Mun.Jamef = mydr.Item("Jamef")
        If IsDBNull(mydr.Item("Rodomax")) Then Mun.Rodomax = Nothing Else Mun.Rodomax = mydr.Item("Rodomax")
        If IsDBNull(mydr.Item("Sedex")) Then Mun.Sedex = Nothing Else Mun.Sedex = mydr.Item("Sedex")

        ' The source columns have a hyphen in their names and are read by that exact name. Each
        ' value is stored in the matching property with an underscore in place of the hyphen.
        If IsDBNull(mydr.Item("Welranex-Prazo")) Then Mun.Welranex_Prazo = Nothing Else Mun.Welranex_Prazo = mydr.Item("Welranex-Prazo")
        If IsDBNull(mydr.Item("TNT-Prazo")) Then Mun.TNT_Prazo = Nothing Else Mun.TNT_Prazo = mydr.Item("TNT-Prazo")
        If IsDBNull(mydr.Item("Rodomax-Prazo")) Then Mun.Rodomax_Prazo = Nothing Else Mun.Rodomax_Prazo = mydr.Item("Rodomax-Prazo")
        If IsDBNull(mydr.Item("Sedex-Prazo")) Then Mun.Sedex_Prazo = Nothing Else Mun.Sedex_Prazo = mydr.Item("Sedex-Prazo")
        Return Mun

    End Function
End Class
End Namespace
