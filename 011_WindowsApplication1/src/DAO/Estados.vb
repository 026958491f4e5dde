' Looks up one row of the estados table by sigla or by estado name and maps it into a
' Model.Estados. Both lookups go through Consultar, which binds the value as a positional OleDb
' parameter, reads the first row through the shared MyDR and closes the connection in Finally.
' Unlike the other readers, this one rethrows errors to the caller instead of showing and
' swallowing them, so Nothing here only means that no row matched.
Imports System.Threading.Thread
Imports System.Data.Oledb
Imports WindowsApplication1.Model

Namespace DAO
Public Class Estados

    Public Function ConsultarEstadoPorSigla(ByVal SiglaDoEStado As String)


        MySql = "select * from estados where sigla= ?"

        Return Consultar(MySql, SiglaDoEStado)

    End Function

    Public Function ConsultarEstadoPorDescrição(ByVal DescriçãoDoEstado As String)


        MySql = "select * from estados where estado= ?"

        Return Consultar(MySql, DescriçãoDoEstado)

    End Function

    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As String)


        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)

        For Each valor As String In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next

        Try

            cmd.Connection.Open()

            MyDR = cmd.ExecuteReader(Data.CommandBehavior.CloseConnection)

            If MyDR.Read Then

                Return AtualizaCampos()
            Else

                Return Nothing

            End If

        Catch ex As Exception
            ' The exception goes back to the caller, and the Finally block still closes the
            ' connection first.
            Throw ex

        Finally

            If Conexao.State = ConnectionState.Open Then Conexao.Close()

        End Try


    End Function

    ''' <summary>
    ''' Sigla and Estado are copied as read. When null, the numeric rate columns default to 0,
    ''' atualização to Nothing and IEST to an empty string.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim Estado As New Model.Estados

        Estado.Sigla = MyDR.Item("sigla")

        Estado.Estado = MyDR.Item("estado")

        If IsDBNull(MyDR.Item("aliqinterna")) Then

            Estado.AliqInterna = 0

        Else

            Estado.AliqInterna = MyDR.Item("aliqinterna")

        End If

        If IsDBNull(MyDR.Item("atualização")) Then

            Estado.atualização = Nothing

        Else

            Estado.atualização = MyDR.Item("atualização")

        End If

        If IsDBNull(MyDR.Item("icms")) Then

            Estado.Icms = 0

        Else

            Estado.Icms = MyDR.Item("icms")

        End If

        If IsDBNull(MyDR.Item("sittributária")) Then

            ' A null value becomes a single space, not an empty string, so code comparing against
            ' "" will not match this default.
            Estado.SitTributária = " "

        Else

            Estado.SitTributária = MyDR.Item("sittributária")

        End If

        If IsDBNull(MyDR.Item("FCP")) Then

            Estado.FCP = 0

        Else

            Estado.FCP = MyDR.Item("FCP")

        End If

        If IsDBNull(MyDR.Item("transporte")) Then

            Estado.Transporte = 0

        Else

            Estado.Transporte = MyDR.Item("transporte")

        End If

        If IsDBNull(MyDR.Item("IEST")) Then

            Estado.IEST = ""

        Else

            Estado.IEST = MyDR.Item("IEST")

        End If


        If IsDBNull(MyDR.Item("Margem")) Then

            Estado.Margem = 0

        Else

            Estado.Margem = MyDR.Item("Margem")

        End If

        If IsDBNull(MyDR.Item("Protocolo")) Then

            Estado.Protocolo = 0

        Else

            Estado.Protocolo = MyDR.Item("Protocolo")

        End If

        Return Estado

    End Function

End Class
End Namespace
