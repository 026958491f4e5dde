' Looks up one client address in the Enderecos table over OleDb and maps it to a Model.Endereços.
' consultarEndereçoPorCódigo supplies the SQL and its two values. Consultar binds those values,
' runs the query and reads only the first row. AtualizaCampos then copies that row through mydr,
' the reader both private methods share. Any error is shown in a message box and the lookup
' returns Nothing.
Imports System.Data.OleDb
Namespace DAO
Public Class Endereços

    ''' <summary>
    ''' Matches addresses of the client whose codigo is at or above the given code; the lowest
    ''' such codigo comes first.
    ''' </summary>
    Public Function consultarEndereçoPorCódigo(códigodoCliente As String, código As String)
        mysql = "select * from Enderecos where codcli= ? and codigo>= ? order by codigo"
        Return Consultar(mysql, códigodoCliente, código)
    End Function

    Private Function Consultar(mysql As String, ParamArray parametros() As Object)
        conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, conexao)
        ' OleDb matches ? markers by position, not by name, so the values must be passed in the
        ' order their markers appear in the SQL.
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next
        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If mydr.Read Then
                ' The mapping runs before Finally closes the reader, so the row is still readable;
                ' any later rows are ignored.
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


    Private Function AtualizaCampos()
        Dim end1 As New Model.Endereços
        ' codcli and codigo are read with no null check.
        end1.CodCli = mydr("codcli")
        end1.Codigo = mydr("codigo")
        If IsDBNull(mydr("bairro")) Then
            end1.Bairro = ""
        Else
            end1.Bairro = mydr("bairro")
        End If
        If IsDBNull(mydr("CEP")) Then
            end1.CEP = ""
        Else
            end1.CEP = mydr("CEP")
        End If
        If IsDBNull(mydr("cidade")) Then
            end1.Cidade = ""
        Else
            end1.Cidade = mydr("cidade")
        End If
        ' A null municipality code gives 0, which the String field CodMunicípio stores as "0".
        If IsDBNull(mydr("codmunicípio")) Then
            end1.CodMunicípio = 0
        Else
            end1.CodMunicípio = mydr("codmunicípio")
        End If
        If IsDBNull(mydr("complemento")) Then
            end1.Complemento = ""
        Else
            end1.Complemento = mydr("complemento")
        End If
        If IsDBNull(mydr("descricao")) Then
            end1.Descricao = ""
        Else
            end1.Descricao = mydr("descricao")
        End If
        If IsDBNull(mydr("estado")) Then
            end1.Estado = ""
        Else
            end1.Estado = mydr("estado")
        End If
        If IsDBNull(mydr("numero")) Then
            end1.Numero = ""
        Else
            end1.Numero = mydr("numero")
        End If
        If IsDBNull(mydr("rua")) Then
            end1.Rua = ""
        Else
            end1.Rua = mydr("rua")
        End If

        Return end1

    End Function
End Class
End Namespace
