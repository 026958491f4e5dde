' Looks up one state row in the estados table, by sigla or by full name, and maps it to a
' Model.Estados object. Both public methods pass their argument to Consultar, turning Nothing into
' an empty string, and Consultar fills the model through AtualizaCampos from the shared MyDR row.
' Unlike the address lookup, a missing row just returns Nothing and errors go back to the caller,
' with no message and no ws_erro flag.
Namespace DAO
Public Class Estados

    Public Function ConsultarEstadoPorSigla(ByVal SiglaDoEStado As String)
        MySql = "select * from estados where sigla= ?"
        Return Consultar(MySql, If(SiglaDoEStado, ""))
    End Function

    Public Function ConsultarEstadoPorDescrição(ByVal DescriçãoDoEstado As String)
        MySql = "select * from estados where estado= ?"
        Return Consultar(MySql, If(DescriçãoDoEstado, ""))
    End Function

    Private Function Consultar(ByVal mysql As String, ByVal valor As String)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        cmd.Parameters.AddWithValue("?", valor)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' The Finally block still closes the connection before the exception reaches the
            ' caller.
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    Private Function AtualizaCampos()
        Dim MyModel As New Global.NotaFiscal.Model.Estados

        MyModel.Sigla = MyDR("sigla")
        MyModel.Estado = MyDR("estado")
        ' Null numeric columns default to zero and null text columns to an empty string, except
        ' sittributária, which becomes a single space.
        If IsDBNull(MyDR("aliqinterna")) Then MyModel.AliqInterna = 0.0 Else MyModel.AliqInterna = MyDR("aliqinterna") ' As Decimal
        If IsDBNull(MyDR("atualização")) Then MyModel.atualização = Nothing Else MyModel.atualização = MyDR("atualização") '  As Date
        If IsDBNull(MyDR("icms")) Then MyModel.Icms = 0 Else MyModel.Icms = MyDR("icms") ' As Decimal
        If IsDBNull(MyDR("sittributária")) Then MyModel.SitTributária = " " Else MyModel.SitTributária = MyDR("sittributária") ' As String
        If IsDBNull(MyDR("FCP")) Then MyModel.FCP = 0.0 Else MyModel.FCP = MyDR("FCP") ' As Decimal
        If IsDBNull(MyDR("transporte")) Then MyModel.Transporte = 0.0 Else MyModel.Transporte = MyDR("transporte") ' As Double
        If IsDBNull(MyDR("IEST")) Then MyModel.IEST = "" Else MyModel.IEST = MyDR("IEST") ' As String
        If IsDBNull(MyDR("Margem")) Then MyModel.Margem = 0.0 Else MyModel.Margem = MyDR("Margem") ' As Decimal
        If IsDBNull(MyDR("Protocolo")) Then MyModel.Protocolo = "" Else MyModel.Protocolo = MyDR("Protocolo") 'As String

        Return MyModel

    End Function

End Class
End Namespace
