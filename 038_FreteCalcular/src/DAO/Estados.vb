' Reads one row of the estados table, by sigla or by estado, into a Model.Estados. Both public
' methods set mysql and call Consultar. Consultar binds the value, opens connectionString and runs
' the query. If a row comes back, AtualizaCampos maps it through mydr; otherwise the result is
' Nothing.
Namespace DAO
Public Class Estados
    Public Function ConsultarEstadoPorSigla(SiglaDoEStado As String)

        mysql = "select * from estados where sigla= ?"
        Return Consultar(mysql, SiglaDoEStado)

    End Function
    Public Function ConsultarEstadoPorDescrição(DescriçãoDoEstado As String)

        mysql = "select * from estados where estado= ?"
        Return Consultar(mysql, DescriçãoDoEstado)

    End Function
    Private Function Consultar(ByVal mysql As String, ParamArray valores() As Object) As Object
        '----------------------------------------
        'Tb1 - Estados 
        '----------------------------------------
        Conexao = New OleDb.OleDbConnection(connectionString)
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
            ' Unlike the Empresa and Endereços lookups, this passes failures back to the caller
            ' instead of turning them into Nothing. Callers therefore need their own error
            ' handling.
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Function
    Private Function AtualizaCampos() As Object
        Dim Esta As Model.Estados
        Esta = New Model.Estados
        ' sigla and estado are read without a DBNull check. The rate columns default to 0 when
        ' null. A null atualização becomes Date.MinValue, and a null sittributária becomes a
        ' single space rather than an empty string.
        Esta.Sigla = mydr.Item("sigla")
        Esta.Estado = mydr.Item("estado")
        If IsDBNull(mydr.Item("aliqinterna")) Then Esta.AliqInterna = 0 Else Esta.AliqInterna = mydr.Item("aliqinterna")
        If IsDBNull(mydr.Item("atualização")) Then Esta.atualização = Date.MinValue Else Esta.atualização = mydr.Item("atualização")
        If IsDBNull(mydr.Item("icms")) Then Esta.Icms = 0 Else Esta.Icms = mydr.Item("icms")
        If IsDBNull(mydr.Item("sittributária")) Then Esta.SitTributária = " " Else Esta.SitTributária = mydr.Item("sittributária")
        If IsDBNull(mydr.Item("FCP")) Then Esta.FCP = 0 Else Esta.FCP = mydr.Item("FCP")
        If IsDBNull(mydr.Item("transporte")) Then Esta.Transporte = 0 Else Esta.Transporte = mydr.Item("transporte")
        If IsDBNull(mydr.Item("IEST")) Then Esta.IEST = "" Else Esta.IEST = mydr.Item("IEST")
        If IsDBNull(mydr.Item("Margem")) Then Esta.Margem = 0 Else Esta.Margem = mydr.Item("Margem")
        Return Esta
    End Function

End Class
End Namespace
