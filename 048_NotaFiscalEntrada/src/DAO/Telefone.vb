Imports NotaFiscalEntrada.Model
Namespace DAO
Public Class Telefone

    Public Function consultarTelefonePorCódigo(ByVal códigodoCliente As String, ByVal Código As Integer)
        MySql = "select * from Telefones where codcli= ? and codigo=?"
        Return Consultar(MySql, códigodoCliente, Código)
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        ' Parameters are bound by position, all under the name "?": códigodoCliente fills codcli=
        ' ? and Código fills codigo=?.
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' The error is shown to the user, but the caller receives only Nothing, the same
            ' result as when no row matches.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim telefone As New Model.Telefone
        telefone.CodCli = MyDR.Item("codcli")
        telefone.Codigo = MyDR.Item("codigo")
        ' Text columns map DBNull to an empty string, while codcli and codigo are read with no
        ' DBNull check.
        If IsDBNull(MyDR.Item("Descricao")) Then
            telefone.Descricao = ""
        Else
            telefone.Descricao = MyDR.Item("Descricao")
        End If

        If IsDBNull(MyDR.Item("Telefone")) Then
            telefone.Telefone = ""
        Else
            telefone.Telefone = MyDR.Item("Telefone")
        End If

        If IsDBNull(MyDR.Item("Contato")) Then
            telefone.Contato = ""
        Else
            telefone.Contato = MyDR.Item("Contato")
        End If
        If IsDBNull(MyDR.Item("Ramal")) Then
            telefone.Ramal = ""
        Else
            telefone.Ramal = MyDR.Item("Ramal")
        End If
        Return telefone
    End Function
End Class
End Namespace
