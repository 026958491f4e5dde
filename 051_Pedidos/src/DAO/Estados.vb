' Looks up one row of the estados table, either by the sigla column or by the estado column, and
' turns it into a Model.Estados. Both public lookups send a one-parameter query through Consultar.
' Consultar opens a fresh OleDb connection, runs the command and, when a row exists, calls
' AtualizaCampos while the reader MyDR is still on that row. Only the first matching row is read,
' no match gives Nothing, and any exception is rethrown to the caller.
Imports System
Imports System.Linq
Imports Pedidos.Model
Imports Modulos
Imports System.Data.OleDb
Imports System.Security.Cryptography

Namespace DAO

Public Class Estados

    Function ConsultarEstadoPorSigla(SiglaDoEStado As String)
        MySql = "select * from estados where sigla= ?"
        Return Consultar(MySql, SiglaDoEStado)
    End Function
    Function ConsultarEstadoPorDescrição(DescriçãoDoEstado As String)
        MySql = "select * from estados where estado= ?"
        Return Consultar(MySql, DescriçãoDoEstado)
    End Function


    ''' <summary>
    ''' Each value in valores becomes a positional "?" parameter in the order given, with Nothing
    ''' sent as an empty string. The Return inside Try is evaluated before Finally closes the
    ''' connection, so AtualizaCampos still reads from an open reader.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each valor In valores
            cmd.Parameters.Add(New OleDb.OleDbParameter("?", If(valor, "")))
        Next

        Try

            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(Data.CommandBehavior.CloseConnection)

            If MyDR.Read = True Then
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

    ''' <summary>
    ''' sigla and estado are converted without a DBNull check, so a null in either makes CStr throw
    ''' and Consultar rethrows it. Every other column falls back to a default instead.
    ''' </summary>
    Private Function AtualizaCampos() As Object

        Dim modelo As New Model.Estados
        modelo.Sigla = CStr(MyDR.Item("sigla"))
        modelo.Estado = CStr(MyDR.Item("estado"))


        If IsDBNull(MyDR.Item("aliqinterna")) Then
            modelo.AliqInterna = 0
        Else
            modelo.AliqInterna = CDec(MyDR.Item("aliqinterna"))
        End If
        If IsDBNull(MyDR.Item("atualização")) Then
            modelo.atualização = Nothing
        Else
            modelo.atualização = CDate(MyDR.Item("atualização"))
        End If
        If IsDBNull(MyDR.Item("icms")) Then
            modelo.Icms = 0
        Else
            modelo.Icms = CDec(MyDR.Item("icms"))
        End If

        If IsDBNull(MyDR.Item("sittributária")) Then
            ' A null here becomes a single space rather than an empty string, unlike IEST below.
            modelo.SitTributária = " "
        Else
            modelo.SitTributária = CStr(MyDR.Item("sittributária"))
        End If

        If IsDBNull(MyDR.Item("FCP")) Then
            modelo.FCP = 0
        Else
            modelo.FCP = CDec(MyDR.Item("FCP"))
        End If

        If IsDBNull(MyDR.Item("transporte")) Then
            modelo.Transporte = 0
        Else
            modelo.Transporte = CDbl(MyDR.Item("transporte"))
        End If

        If IsDBNull(MyDR.Item("IEST")) Then
            modelo.IEST = ""
        Else
            modelo.IEST = CStr(MyDR.Item("IEST"))
        End If

        If IsDBNull(MyDR.Item("Margem")) Then
            modelo.Margem = 0
        Else
            modelo.Margem = CDec(MyDR.Item("Margem"))
        End If

        Return modelo
    End Function
End Class
End Namespace
