' Loads one client address from the Enderecos table through OleDb, matched by client code and
' address code, and maps it into a Model.Endereços object. The public lookup sets the SQL and
' passes it to Consultar, which binds the parameters, opens the connection and reads only the
' first row. AtualizaCampos then reads that row through the shared reader MydrEndereço, so it must
' run only after Consultar's Read has succeeded. A missing row or any error gives Nothing.
Imports System.Data.OleDb
Imports Orçamento.Model
Imports orçamento.OrcamentoModulo

Namespace DAO
Public Class Endereços

    Public Function consultarEndereçoPorCódigo(códigodoCliente As String, código As String)
        sql = "select * from Enderecos where codcli= ? and codigo= ?"

        ' OleDb fills "?" placeholders by position, so the client code must come first: ("15",
        ' "2") queries codcli = 15 and codigo = 2.
        Return Consultar(sql, códigodoCliente, código)
    End Function
    Private Function Consultar(sql As String)
        Return Consultar(sql, New String() {})
    End Function

    Private Function Consultar(sql As String, ParamArray valores() As String)
        Conexao = New OleDbConnection(connectionString)

        cmd = New OleDbCommand(sql, Conexao)

        ' Every value is added under the same placeholder name, so only the order of the array
        ' decides which "?" it fills.
        For Each valor As String In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next

        Try

            cmd.Connection.Open()

            MydrEndereço = cmd.ExecuteReader(CommandBehavior.CloseConnection)


            If MydrEndereço.Read Then
                Return AtualizaCampos()
            Else

                Return Nothing
            End If

        Catch ex As Exception

            ' The error is shown to the user and swallowed, so callers get Nothing just as they do
            ' for a missing row.
            MsgBox("Erro: " & Err.Description)
            Return Nothing

        Finally

            If Conexao.State = ConnectionState.Open Then

                Conexao.Close()

            End If
        End Try

    End Function


    ''' <summary>
    ''' Copies the columns into the model and turns DBNull text columns into an empty string; codcli
    ''' and codigo are copied without a DBNull check.
    ''' </summary>
    Private Function AtualizaCampos()

        Dim endereço As New Model.Endereços


        If IsDBNull(MydrEndereço("bairro")) Then
            endereço.Bairro = ""
        Else

            endereço.Bairro = MydrEndereço("bairro")
        End If

        If IsDBNull(MydrEndereço("cep")) Then
            endereço.CEP = ""
        Else

            endereço.CEP = MydrEndereço("cep")
        End If
        If IsDBNull(MydrEndereço("cidade")) Then
            endereço.Cidade = ""
        Else

            endereço.Cidade = MydrEndereço("cidade")
        End If

        endereço.CodCli = MydrEndereço("codcli")
        endereço.Codigo = MydrEndereço("codigo")

        If IsDBNull(MydrEndereço("codmunicípio")) Then
            endereço.CodMunicípio = ""
        Else

            endereço.CodMunicípio = MydrEndereço("codmunicípio")
        End If
        If IsDBNull(MydrEndereço("complemento")) Then
            endereço.Complemento = ""
        Else

            endereço.Complemento = MydrEndereço("complemento")
        End If
        If IsDBNull(MydrEndereço("descricao")) Then
            endereço.Descricao = ""
        Else

            endereço.Descricao = MydrEndereço("descricao")
        End If


        If IsDBNull(MydrEndereço("estado")) Then
            endereço.Estado = ""
        Else
            endereço.Estado = MydrEndereço("estado")
        End If

        If IsDBNull(MydrEndereço("numero")) Then
            endereço.Numero = ""
        Else
            endereço.Numero = MydrEndereço("numero")
        End If
        If IsDBNull(MydrEndereço("rua")) Then
            endereço.Rua = ""
        Else

            endereço.Rua = MydrEndereço("rua")
        End If

        Return endereço

    End Function
End Class
End Namespace
