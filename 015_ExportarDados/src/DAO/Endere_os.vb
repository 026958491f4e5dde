' Fetches one address row from Enderecos by client code and address code and maps it into a
' Model.Endereços. consultarEndereçoPorCódigo passes both values to the ParamArray Consultar.
' Consultar binds them, opens the connection, reads the first row into mydr and calls
' AtualizaCampos to copy it.
Imports ExportarDados.Model
Namespace DAO
Public Class Endereços
    Public Function consultarEndereçoPorCódigo(códigodoCliente As String, código As String)
        ' The placeholders are filled by position, so códigodoCliente must stay first and código
        ' second to match codcli and codigo.
        mysql = "select * from Enderecos where codcli=? and codigo=?"
        Return Consultar(mysql, If(códigodoCliente, ""), If(código, ""))
    End Function
    ''' <summary>
    ''' Runs a query with no bound parameters by forwarding an empty array.
    ''' </summary>
    Private Function Consultar(mysql As String)
        Return Consultar(mysql, New String() {})
    End Function
    Private Function Consultar(mysql As String, ParamArray parametros() As String)
        conexao = New OleDb.OleDbConnection(connectionString)
        cmd = New OleDb.OleDbCommand(mysql, conexao)
        For Each parametro As String In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next
        ' Cleared before Try so the Finally block can tell whether a reader was created before
        ' closing it.
        mydr = Nothing
        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If mydr.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If mydr IsNot Nothing Then mydr.Close()
            conexao.Close()
        End Try
    End Function

    ''' <summary>
    ''' The first nine columns are copied without a DBNull check. Only numero, rua, latitude and
    ''' longitude default to an empty string when null.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim detalhes As New Model.Endereços
        detalhes.Bairro = mydr("bairro")
        detalhes.CEP = mydr("cep")
        detalhes.Cidade = mydr("cidade")
        detalhes.CodCli = mydr("codcli")
        detalhes.Codigo = mydr("codigo")
        detalhes.CodMunicípio = mydr("codmunicípio")
        detalhes.Complemento = mydr("complemento")
        detalhes.Descricao = mydr("descricao")
        detalhes.Estado = mydr("estado")
        If IsDBNull(mydr("numero")) Then
            detalhes.Numero = ""
        Else
            detalhes.Numero = mydr("numero")
        End If
        If IsDBNull(mydr("rua")) Then
            detalhes.Rua = ""
        Else
            detalhes.Rua = mydr("rua")
        End If
        If IsDBNull(mydr("latitude")) Then
            detalhes.Latitude = ""
        Else
            detalhes.Latitude = mydr("latitude")
        End If
        If IsDBNull(mydr("longitude")) Then
            detalhes.Longitude = ""
        Else
            detalhes.Longitude = mydr("longitude")
        End If

        Return detalhes
    End Function
End Class
End Namespace
