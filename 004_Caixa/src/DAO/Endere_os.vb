' Fetches one address of a customer from the Enderecos table and turns it into a Model.Endereços.
' consultarEndereçoPorCódigo picks between the delivery address and the lowest-numbered address.
' Consultar then opens a connection on ConnectionString, runs the query and passes the first row
' to AtualizaCampos. A missing row or an error sets ws_erro to 1 and yields Nothing.
Imports Caixa.Model

Namespace DAO
Public Class Endereços

    Function consultarEndereçoPorCódigo(códigodoCliente As String, descrição As String)
        ' The text is upper-cased, then trimmed, so " entrega " still selects the delivery query.
        ' A null descrição throws here, before the Try in Consultar.
        If Trim(descrição.ToUpper) = "ENTREGA" Then
            mysql = "select * from Enderecos where codcli= ? and descricao='ENTREGA'"
        Else
            ' Any address with codigo 1 or more qualifies; the first row read, the lowest codigo,
            ' is used.
            mysql = "select * from Enderecos where codcli= ? and codigo>=1 order by codigo"
        End If

        ' Val turns the customer code into a number, so an empty or non-numeric code becomes 0.
        Return Consultar(mysql, Val(códigodoCliente))
    End Function

    ''' <summary>
    ''' Returns the mapped address, or Nothing when no row is read or anything throws. With no row,
    ''' ws_erro becomes 1 and no message is shown. With an exception, ws_erro becomes 1 and a
    ''' message box appears. A successful read leaves ws_erro as it was.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray parametros() As Object)

        Conexao = New OleDb.OleDbConnection(ConnectionString)

        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        Try
            For Each parametro As Object In parametros
                cmd.Parameters.AddWithValue("?", parametro)
            Next
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' The model is built before Finally closes the connection, while MyDR can still be
                ' read.
                Return Me.AtualizaCampos
            Else
                ws_erro = 1
            End If
        Catch ex As Exception
            ws_erro = 1
            MsgBox("Ocorreram Erros Durante Leitura da Tabela de Endereços. " & Err.Description)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function

    Private Function AtualizaCampos()
        Dim Endereço As New Model.Endereços

        ' codcli and codigo are assigned without a DBNull check.
        Endereço.CodCli = MyDR.Item("codcli")
        Endereço.Codigo = MyDR.Item("codigo")
        If IsDBNull(MyDR.Item("bairro")) Then
            ' A null bairro becomes a single space, while every other null column below becomes an
            ' empty string.
            Endereço.Bairro = " "
        Else
            Endereço.Bairro = MyDR.Item("bairro")
        End If
        If IsDBNull(MyDR.Item("cep")) Then
            Endereço.CEP = ""
        Else
            Endereço.CEP = MyDR.Item("cep")
        End If
        If IsDBNull(MyDR.Item("cidade")) Then
            Endereço.Cidade = ""
        Else
            Endereço.Cidade = MyDR.Item("cidade")
        End If
        If IsDBNull(MyDR.Item("codmunicípio")) Then
            Endereço.CodMunicípio = ""
        Else
            Endereço.CodMunicípio = MyDR.Item("codmunicípio")
        End If
        If IsDBNull(MyDR.Item("complemento")) Then
            Endereço.Complemento = ""
        Else
            Endereço.Complemento = MyDR.Item("complemento")
        End If
        If IsDBNull(MyDR.Item("descricao")) Then
            Endereço.Descricao = ""
        Else
            Endereço.Descricao = MyDR.Item("descricao")
        End If
        If IsDBNull(MyDR.Item("estado")) Then
            Endereço.Estado = ""
        Else
            Endereço.Estado = MyDR.Item("estado")
        End If
        If IsDBNull(MyDR.Item("numero")) Then
            Endereço.Numero = ""
        Else
            Endereço.Numero = MyDR.Item("numero")
        End If
        If IsDBNull(MyDR.Item("rua")) Then
            Endereço.Rua = ""
        Else
            Endereço.Rua = MyDR.Item("rua")
        End If

        Return Endereço

    End Function

End Class
End Namespace
