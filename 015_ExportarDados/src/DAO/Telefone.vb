' Looks up one phone record in the Telefones table over OleDb by client code and record code, and
' turns the first matching row into a Model.Telefone. The public lookup builds a parameterised
' query and passes it to Consultar, which opens the connection, reads one row and hands the shared
' reader mydr to AtualizaCampos for mapping. A query error shows a message box and returns
' Nothing, the same result as when no row matches.
Imports System.Data.OleDb
Imports ExportarDados.Model
Namespace DAO
Public Class Telefone

    Public Function consultarTelefonePorCódigo(códigodoCliente As String, Código As Integer)
        ' OleDb fills the ? markers by position, so códigodoCliente must be passed before Código.
        mysql = "select * from Telefones where codcli= ? and codigo= ?"
        Return Consultar(mysql, códigodoCliente, Código)
    End Function


    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object)

        conexao = New OleDbConnection(connectionString)

        cmd = New OleDbCommand(mysql, conexao)

        For Each parametro As Object In parametros
            ' The name "?" is ignored by OleDb, so the values bind in ParamArray order.
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try

            cmd.Connection.Open()

            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Only the first row is used, and any further matches are ignored.
            If mydr.Read Then
                ' AtualizaCampos is evaluated before the Finally block runs, so mydr is still
                ' readable while the connection is open.
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

        Catch ex As Exception

            MsgBox("Erro: " & Err.Description)
            Return Nothing

        Finally
            If conexao.State = ConnectionState.Open Then
                conexao.Close()
            End If

        End Try

    End Function

    Private Function AtualizaCampos()
        Dim oTelefone As New Model.Telefone
        oTelefone.CodCli = mydr("codcli")
        oTelefone.Codigo = mydr("codigo")
        ' DBNull becomes an empty string, so the four text properties never receive DBNull.
        If IsDBNull(mydr("Descricao")) Then
            oTelefone.Descricao = ""
        Else
            oTelefone.Descricao = mydr("Descricao")
        End If

        If IsDBNull(mydr("Telefone")) Then
            oTelefone.Numero = ""
        Else
            oTelefone.Numero = mydr("Telefone")
        End If
        If IsDBNull(mydr("Contato")) Then
            oTelefone.Contato = ""
        Else
            oTelefone.Contato = mydr("Contato")
        End If

        If IsDBNull(mydr("Ramal")) Then
            oTelefone.Ramal = ""
        Else
            oTelefone.Ramal = mydr("Ramal")
        End If
        Return oTelefone
    End Function

End Class
End Namespace
