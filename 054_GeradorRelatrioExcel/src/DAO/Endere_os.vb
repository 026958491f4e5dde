' Reads one address from the Enderecos table for a client code and turns it into a
' Model.Endereços. consultarEndereçoPorCódigo builds the SQL and passes two numeric parameters to
' Consultar. Consultar opens a new connection stored in Conexao, runs a reader into MyDR and lets
' AtualizaCampos copy the current row. Failures show a message box and return Nothing, as does an
' empty result.
Namespace DAO
Public Class Endereços
    ''' <summary>
    ''' Both arguments go through Val, so "7" and "007" give the same key; they are bound in order,
    ''' client code first, then the lower bound for codigo.
    ''' </summary>
    Public Function consultarEndereçoPorCódigo(ByVal códigodoCliente As String, ByVal código As String)
        ' codigo>=? can match several rows, but Consultar returns only the first one the reader
        ' yields.
        mysql = "select * from Enderecos where codcli= ? and codigo>=?"
        Return Consultar(mysql, Val(códigodoCliente), Val(código))
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object)

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try
            cmd.Connection.Open()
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
            ' Closes the reader and then the connection on every path, including after an
            ' exception, so the next call starts from a closed connection.
            If MyDR IsNot Nothing Then MyDR.Close()
            Conexao.Close()
        End Try

    End Function
    ''' <summary>
    ''' Every column here is null-checked, and a null becomes "".
    ''' </summary>
    Private Function AtualizaCampos()
        Dim objEndereço As Model.Endereços
        objEndereço = New Model.Endereços()

        If IsDBNull(MyDR("bairro")) Then
            objEndereço.Bairro = ""
        Else
            objEndereço.Bairro = MyDR("bairro")
        End If

        If IsDBNull(MyDR("cep")) Then
            objEndereço.CEP = ""
        Else
            objEndereço.CEP = MyDR("cep")
        End If

        If IsDBNull(MyDR("cidade")) Then
            objEndereço.Cidade = ""
        Else
            objEndereço.Cidade = MyDR("cidade")
        End If

        If IsDBNull(MyDR("codcli")) Then
            objEndereço.CodCli = ""
        Else
            objEndereço.CodCli = MyDR("codcli")
        End If

        If IsDBNull(MyDR("codigo")) Then
            objEndereço.Codigo = ""
        Else
            objEndereço.Codigo = MyDR("codigo")
        End If

        If IsDBNull(MyDR("codmunicípio")) Then
            objEndereço.CodMunicípio = ""
        Else
            objEndereço.CodMunicípio = MyDR("codmunicípio")
        End If

        If IsDBNull(MyDR("complemento")) Then
            objEndereço.Complemento = ""
        Else
            objEndereço.Complemento = MyDR("complemento")
        End If

        If IsDBNull(MyDR("descricao")) Then
            objEndereço.Descricao = ""
        Else
            objEndereço.Descricao = MyDR("descricao")
        End If

        If IsDBNull(MyDR("estado")) Then
            objEndereço.Estado = ""
        Else
            objEndereço.Estado = MyDR("estado")
        End If

        If IsDBNull(MyDR("numero")) Then
            objEndereço.Numero = ""
        Else
            objEndereço.Numero = MyDR("numero")
        End If

        If IsDBNull(MyDR("rua")) Then
            objEndereço.Rua = ""
        Else
            objEndereço.Rua = MyDR("rua")
        End If


        Return objEndereço

    End Function
End Class
End Namespace
