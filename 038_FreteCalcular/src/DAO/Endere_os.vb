' Finds one address of a client in Enderecos, by code or by description, and maps it to a
' Model.Endereços. The public methods pass the client code plus a second key to Consultar.
' Consultar queries through connectionString and hands the first row to AtualizaCampos through
' mydr. No match, or an error, gives Nothing.
Namespace DAO
Public Class Endereços

    ''' <summary>
    ''' Because the query uses codigo &gt;= ? with order by codigo, it returns the lowest code at or
    ''' above the one given, not only an exact match. For example, with numeric codes 1, 3 and 5,
    ''' asking for 2 returns address 3.
    ''' </summary>
    Public Function consultarEndereçoPorCódigo(códigodoCliente As String, código As String)

        mysql = "select * from Enderecos where codcli= ? and codigo >= ?  order by codigo "
        Return Consultar(mysql, códigodoCliente, código)
    End Function

    Public Function consultarEndereçoPorDescrição(códigodoCliente As String, Descrição As String)

        mysql = "Select * from Enderecos where codcli= ? And descricao= ?"
        Return Consultar(mysql, códigodoCliente, Descrição)

    End Function
    Private Function Consultar(ByVal mysql As String, ParamArray valores() As Object) As Object
        Conexao = New OleDb.OleDbConnection(connectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", If(valor, CObj("")))
        Next
        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If mydr.Read Then
                Return AtualizaCampos()
            End If
            Return Nothing
        Catch ex As Exception
            ' The error is only shown in a message box. The caller gets Nothing, just as when no
            ' row is found.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If mydr IsNot Nothing Then mydr.Close()
            Conexao.Close()
        End Try
    End Function
    Private Function AtualizaCampos() As Object
        Dim Ende As Model.Endereços
        Ende = New Model.Endereços

        Ende.CodCli = mydr.Item("codcli")
        Ende.Codigo = mydr.Item("codigo")
        If IsDBNull(mydr.Item("bairro")) Then Ende.Bairro = "" Else Ende.Bairro = mydr.Item("bairro")
        If IsDBNull(mydr.Item("CEP")) Then Ende.CEP = "" Else Ende.CEP = mydr.Item("CEP")
        ' Only cidade goes through SubstituiAcentos. A null codmunicípio becomes 0, while the
        ' other null text columns become empty strings.
        If IsDBNull(mydr.Item("cidade")) Then Ende.Cidade = "" Else Ende.Cidade = SubstituiAcentos(mydr.Item("cidade"))
        If IsDBNull(mydr.Item("codmunicípio")) Then Ende.CodMunicípio = 0 Else Ende.CodMunicípio = mydr.Item("codmunicípio")
        If IsDBNull(mydr.Item("complemento")) Then Ende.Complemento = "" Else Ende.Complemento = mydr.Item("complemento")
        If IsDBNull(mydr.Item("descricao")) Then Ende.Descricao = "" Else Ende.Descricao = mydr.Item("descricao")
        If IsDBNull(mydr.Item("estado")) Then Ende.Estado = "" Else Ende.Estado = mydr.Item("estado")
        If IsDBNull(mydr.Item("numero")) Then Ende.Numero = "" Else Ende.Numero = mydr.Item("numero")
        If IsDBNull(mydr.Item("rua")) Then Ende.Rua = "" Else Ende.Rua = mydr.Item("rua")

        Return Ende
    End Function
End Class
End Namespace
