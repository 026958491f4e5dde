' Looks up a client's telephone record in the Telefones table and maps it into a Model.Telefone.
' The query matches every row of that client whose codigo is 1 or more. Consultar reads only the
' first row the reader returns, and AtualizaCampos maps that row through the shared reader MyDR.
' No match or an error gives Nothing.
Imports System.Data.OleDb
Imports Orçamento.Model
Imports orçamento.OrcamentoModulo

Namespace DAO
Public Class Telefone

    Public Function consultarTelefonePorCódigo(códigodoCliente As String)
        ' A client with phones coded 1, 2 and 3 matches three rows, but only one Telefone is
        ' returned.
        sql = "select * from Telefones where codcli= ? and codigo>=1"

        Return Consultar(sql, códigodoCliente)

    End Function

    Private Function Consultar(sql As String)
        Return Consultar(sql, New String() {})
    End Function

    Private Function Consultar(sql As String, ParamArray valores() As String)
        Conexao = New OleDbConnection(connectionString)

        cmd = New OleDbCommand(sql, Conexao)

        For Each valor As String In valores
            cmd.Parameters.AddWithValue("?", valor)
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

            If Conexao.State = ConnectionState.Open Then

                Conexao.Close()

            End If
        End Try

    End Function


    ''' <summary>
    ''' Text columns that are DBNull become ""; codcli and codigo are copied as they are.
    ''' </summary>
    Private Function AtualizaCampos()

        Dim tel As New Model.Telefone

        tel.CodCli = MyDR("codcli")
        tel.Codigo = MyDR("codigo")
        If IsDBNull(MyDR("Descricao")) Then
            tel.Descricao = ""
        Else

            tel.Descricao = MyDR("Descricao")
        End If
        If IsDBNull(MyDR("Telefone")) Then
            tel.Telefone = ""
        Else

            tel.Telefone = MyDR("Telefone")
        End If
        If IsDBNull(MyDR("Contato")) Then
            tel.Contato = ""
        Else

            tel.Contato = MyDR("Contato")
        End If
        If IsDBNull(MyDR("Ramal")) Then
            tel.Ramal = ""
        Else

            tel.Ramal = MyDR("Ramal")
        End If


        Return tel

    End Function

End Class
End Namespace
