' Loads a customer's address from the Enderecos table, with a new shared Conexao from
' ConnectionString on each call. The rows are ordered by codigo and only the first is read, so the
' address with the lowest codigo wins. A fresh shared Enderecos is returned even when no row
' matches or the query fails.
Imports System.Data.OleDb

''' <summary>
''' The first address of a customer into the shared Enderecos (CodCli 0 when the customer has none).
''' </summary>
Public Class cEnderecosCli_DAO

    Public Function Consulta_Enderecos(ByVal CodCli As String) As cEnderecosCli_Variaveis

        Enderecos = New cEnderecosCli_Variaveis
        Sql = "Select * from Enderecos where codcli = ? order by codigo"

        Try
            Conexao = New OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

            Cmd = New OleDbCommand(Sql, Conexao)
            ' Val gives 0 for empty or non-numeric text, so such input looks up customer 0.
            Cmd.Parameters.AddWithValue("?", Val(CodCli))
            Mydr = Cmd.ExecuteReader

            If Mydr.Read Then
                With Enderecos
                    .CodCli = Mydr("codcli")
                    .Codigo = Val(Texto("codigo"))
                    .Descricao = Texto("descricao")
                    .Rua = Texto("rua")
                    .Numero = Texto("numero")
                    .Complemento = Texto("complemento")
                    .Bairro = Texto("bairro")
                    .Cidade = Texto("cidade")
                    .CEP = Texto("cep")
                    .Estado = Texto("estado")
                    .CodMunicípio = Texto("codmunicípio")
                End With
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

        Return Enderecos

    End Function

    Private Function Texto(ByVal campo As String) As String
        If IsDBNull(Mydr(campo)) Then Return ""
        Return Mydr(campo)
    End Function

End Class
