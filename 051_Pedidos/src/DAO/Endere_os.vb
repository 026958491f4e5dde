' Looks up a single address row of a client and maps it onto a Model.Endereços object. The public
' lookup writes its SQL into the shared MySql variable and passes its positional values to
' Consultar. Consultar opens a new OleDb connection, runs the reader into the shared MyDR and
' calls AtualizaCampos while that reader is on its first row. AtualizaCampos must therefore run
' only between MyDR.Read and the Finally block that closes the reader. A missing row or any
' failure yields Nothing; a failure also shows a message box.
Imports Pedidos.ModuloPedidos

Namespace DAO
Public Class Endereços

    Public Function consultarEndereçoPorCódigo(códigodoCliente As String, código As String)
        ' Matches every address of the client whose codigo is at or above the given one; only the
        ' first row read, the lowest codigo, is returned.
        MySql = "select * from Enderecos where codcli= ? and codigo>= ? order by codigo"
        ' Val turns the text keys into numbers by reading their leading digits: "0012" gives 12,
        ' "7b" gives 7, and an empty or non-numeric string gives 0, so a bad code still runs the
        ' query.
        Return Consultar(MySql, Val(códigodoCliente), Val(código))
    End Function

    Private Function Consultar(mysql As String, ParamArray parametros() As Object)

        ConexaoGarmevio = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, ConexaoGarmevio)
        For Each parametro As Object In parametros
            ' OleDb binds parameters by position, not by name, so the order of parametros must
            ' match the order of the ? marks in the SQL.
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader, so closing MyDR also closes
            ' ConexaoGarmevio.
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
            If MyDR IsNot Nothing Then MyDR.Close()
            ConexaoGarmevio.Close()
        End Try

    End Function

    Private Function AtualizaCampos() As Model.Endereços

        Dim oEndereços As New Model.Endereços


        ' Each column is checked for DBNull before it is copied, so a null column, codcli and
        ' codigo included, becomes an empty string on the model.
        If IsDBNull(MyDR("bairro")) Then
            oEndereços.Bairro = ""
        Else
            oEndereços.Bairro = MyDR("bairro")
        End If

        If IsDBNull(MyDR("cep")) Then
            oEndereços.CEP = ""
        Else
            oEndereços.CEP = MyDR("cep")
        End If

        If IsDBNull(MyDR("cidade")) Then
            oEndereços.Cidade = ""
        Else
            oEndereços.Cidade = MyDR("cidade")
        End If

        If IsDBNull(MyDR("codcli")) Then
            oEndereços.CodCli = ""
        Else
            oEndereços.CodCli = MyDR("codcli")
        End If

        If IsDBNull(MyDR("codigo")) Then
            oEndereços.Codigo = ""
        Else
            oEndereços.Codigo = MyDR("codigo")
        End If

        If IsDBNull(MyDR("codmunicípio")) Then
            oEndereços.CodMunicípio = ""
        Else
            oEndereços.CodMunicípio = MyDR("codmunicípio")
        End If

        If IsDBNull(MyDR("complemento")) Then
            oEndereços.Complemento = ""
        Else
            oEndereços.Complemento = MyDR("complemento")
        End If

        If IsDBNull(MyDR("descricao")) Then
            oEndereços.Descricao = ""
        Else
            oEndereços.Descricao = MyDR("descricao")
        End If

        If IsDBNull(MyDR("estado")) Then
            oEndereços.Estado = ""
        Else
            oEndereços.Estado = MyDR("estado")
        End If

        If IsDBNull(MyDR("numero")) Then
            oEndereços.Numero = ""
        Else
            oEndereços.Numero = MyDR("numero")
        End If

        If IsDBNull(MyDR("rua")) Then
            oEndereços.Rua = ""
        Else
            oEndereços.Rua = MyDR("rua")
        End If

        Return oEndereços

    End Function

End Class
End Namespace
