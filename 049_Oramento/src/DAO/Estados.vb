' Looks up one row of the estados table, by sigla or by state name, and maps it into a
' Model.Estados. Consultar binds the value, opens the shared Conexao on ConnectionString and hands
' the first row to AtualizaCampos through the shared MyDR. An error or a missing row returns
' Nothing.
Imports System.Data.OleDb
Imports Orçamento.Model
Namespace DAO
Public Class Estados
    Public Function ConsultarEstadoPorSigla(SiglaDoEStado As String)
        MySql = "select * from estados where sigla= ?"
        ' Only the sigla is trimmed; the state name in ConsultarEstadoPorDescrição is passed
        ' exactly as received.
        Return Consultar(MySql, Trim(SiglaDoEStado))
    End Function
    Public Function ConsultarEstadoPorDescrição(DescriçãoDoEstado As String)
        MySql = "select * from estados where estado= ?"
        Return Consultar(MySql, DescriçãoDoEstado)
    End Function
    Private Function Consultar(mysql As String, ParamArray parametros() As Object)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", If(parametro, CObj(DBNull.Value)))
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read() Then
                Dim est As Model.Estados
                est = AtualizaCampos()
                Return est
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim est As New Model.Estados
        est.Sigla = MyDR("sigla")
        est.Estado = MyDR("estado")
        ' The numeric columns aliqinterna, icms and fcp default to 0 when NULL.
        If IsDBNull(MyDR("aliqinterna")) Then
            est.AliqInterna = 0
        Else : est.AliqInterna = MyDR("aliqinterna")
        End If
        If IsDBNull(MyDR("atualização")) Then
            ' The literal #12:00:00 AM# is the default Date value, so a NULL atualização maps to
            ' the same value as an unset Date.
            est.atualização = #12:00:00 AM#
        Else : est.atualização = MyDR("atualização")
        End If
        If IsDBNull(MyDR("icms")) Then
            est.Icms = 0
        Else : est.Icms = MyDR("icms")
        End If
        If IsDBNull(MyDR("sittributária")) Then
            ' A NULL sittributária becomes a single space, not an empty string.
            est.SitTributária = " "
        Else : est.SitTributária = MyDR("sittributária")
        End If
        If IsDBNull(MyDR("fcp")) Then
            est.FCP = 0
        Else : est.FCP = MyDR("fcp")
        End If
        Return est
    End Function
End Class
End Namespace
