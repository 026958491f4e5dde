' Loads one row of the Enderecos table by client code and address code and maps the first matching
' row into a Model.Endereços through the shared MyDR reader. Errors show a message box and return
' Nothing.
Imports System.Threading.Thread
Imports System.Data.OleDb
Imports WindowsApplication1.Model

Namespace DAO
Public Class Endereços

    Public Function consultarEndereçoPorCódigo(ByVal códigodoCliente As String, ByVal código As String)


        MySql = "select * from Enderecos where codcli= ? and codigo=?"

        ' Arguments bind by position. For example, consultarEndereçoPorCódigo("10", "2") sends
        ' "10" to codcli and "2" to codigo.
        Return Consultar(MySql, códigodoCliente, código)

    End Function

    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As String)


        Conexao = New OleDbConnection(ConnectionString)
        cmd = New Data.OleDb.OleDbCommand(mysql, Conexao)

        For Each valor As String In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next

        Try

            cmd.Connection.Open()

            MyDR = cmd.ExecuteReader(Data.CommandBehavior.CloseConnection)

            If MyDR.Read Then

                Return AtualizaCampos()
            Else

                Return Nothing

            End If

        Catch ex As Exception

            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' Closes the reader and then the connection, whether the read found a row, found
            ' nothing or failed.
            If MyDR IsNot Nothing Then MyDR.Close()
            Conexao.Close()
        End Try


    End Function

    Private Function AtualizaCampos()
        ' Columns are copied straight from the row with no IsDBNull checks, unlike the Empresa and
        ' Estados readers, so a null column is not replaced by a default.
        Return (New Model.Endereços() With _
                    {.Bairro = MyDR.Item("bairro"), _
                     .CEP = MyDR("cep"), _
                    .Cidade = MyDR("cidade"), _
                    .CodCli = MyDR("codcli"), _
                    .Codigo = MyDR("codigo"), _
                    .CodMunicípio = MyDR("codmunicípio"), _
                    .Complemento = MyDR("complemento"), _
                    .Descricao = MyDR("descricao"), _
                    .Estado = MyDR("estado"), _
                    .Numero = MyDR("numero"), _
                    .Rua = MyDR("rua")})
    End Function

End Class
End Namespace
