' Looks up one segment record by code or by description and returns it as a Model.Seguimento, or
' Nothing when no row matches. Both lookups share Consultar, which maps only the first row read
' and rethrows any error to the caller instead of showing it.
Imports NotaFiscal.Model
Imports System.Data
Imports System.Data.OleDb
Namespace DAO

    Public Class Seguimento
        Public Function ConsultarSeguimentoPorCódigo(Código As String)
            MySql = "select * from Seguimento where seg_codigo= ?"
            Return Consultar(MySql, Código)
        End Function
        Public Function ConsultarSeguimentoPorDescrição(Descrição As String)
            MySql = "select * from Seguimento where seg_descrição= ?"
            Return Consultar(MySql, Descrição)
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
                ' Only the first row is mapped; if several rows share a code or description, the
                ' one returned depends on the database's row order.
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
            Dim seg As New Model.Seguimento
            seg.Código = MyDR("seg_codigo")

            ' A null description becomes an empty string, while seg_codigo is read without a null
            ' check.
            If IsDBNull(MyDR("seg_descrição")) Then
                seg.descrição = ""
            Else
                seg.descrição = MyDR("seg_descrição")
            End If

            Return seg
        End Function

    End Class

End Namespace
