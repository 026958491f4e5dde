' Finds the estados row for a state abbreviation and returns a Model.TranspEstado holding its
' transporte code, or Nothing when no row matches. Consultar maps only the first row and passes
' any error up to the caller.
Imports System.Data.OleDb
Imports NotaFiscal.Model

Namespace DAO

    Public Class TranspEstado

        Public Function ConsultarTransportePorEstado(Estado As String)

            MySql = "select * from estados where sigla= ?"
            Return Consultar(MySql, Estado)
        End Function

        Private Function Consultar(ByVal mysql As String, ParamArray parametros() As Object)
            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, Conexao)
            For Each valor As Object In parametros
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.Read() Then
                    Return AtualizaCampos()
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Throw ex
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try
        End Function

        Private Function AtualizaCampos()
            ' Both columns are read with no DBNull check; transporte goes to código and sigla to
            ' Estado.
            Dim Transp_Est As New Model.TranspEstado With {
                .código = MyDR("transporte"),
                .Estado = MyDR("sigla")
            }
            Return Transp_Est
        End Function

    End Class


End Namespace
