' Looks up one customer by code or by exact company name and returns a new Model.Clientes built
' from the first matching row. It returns Nothing when no row matches or the query fails. Both
' lookups go through Consultar, which runs the parameterised query on the shared Conexao, cmd and
' MyDR and hands the positioned reader to AtualizaCampos.
Imports System.Data.OleDb
Imports NotaFiscal.Model

Namespace DAO
    ''' <summary>
    ''' Reads the clientes table into Model.Clientes. Each query opens its own connection from
    ''' ConnectionString.
    ''' </summary>
    Public Class clientes

        Public Function consultarClientePorCódigo(códigodoCliente As String)
            MySql = "select * from clientes where codigocliente= ?"
            ' Val makes the code numeric: "0042" looks up 42, and non-numeric text looks up 0.
            Return Consultar(MySql, Val(códigodoCliente))
        End Function

        Public Function consultarClientePorNome(NomeDoCliente As String)
            MySql = "select * from clientes where razaosocial= ?"
            ' The name must match razaosocial exactly; no wildcard or partial match is used.
            Return Consultar(MySql, NomeDoCliente)
        End Function

        Private Function Consultar(mysql As String, valor As Object)
            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, Conexao)
            cmd.Parameters.AddWithValue("?", valor)
            Try
                cmd.Connection.Open()
                ' CloseConnection ties the connection's life to the reader; the Finally close
                ' still runs only after AtualizaCampos has copied the row.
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
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
        End Function

        Private Function AtualizaCampos()
            Dim model As New Model.Clientes
            model.CodigoCliente = MyDR.Item("codigocliente")
            model.RazaoSocial = MyDR.Item("razaosocial")
            ' Appending "" turns a DBNull column into an empty string.
            model.Sobrenome = MyDR.Item("sobrenome") & ""
            model.CgcCpf = MyDR.Item("cgccpf") & ""
            model.Rg_inscr = MyDR.Item("rg_inscr") & ""
            model.Pessoa = MyDR.Item("pessoa") & ""
            model.Email = MyDR.Item("email") & ""
            model.emailNfe = MyDR.Item("emailnfe") & ""
            model.suframa = MyDR.Item("suframa") & ""
            model.HorarioEntrega = MyDR.Item("HorarioEntregaMercadoria") & ""
            model.ObsNota = MyDR.Item("ObsNota") & ""
            ' AndAlso skips CBool when the column is null, so a null ConsumidorFinal reads as
            ' False.
            model.ConsumidorFinal = Not IsDBNull(MyDR.Item("ConsumidorFinal")) AndAlso CBool(MyDR.Item("ConsumidorFinal"))
            Return model
        End Function

    End Class
End Namespace
