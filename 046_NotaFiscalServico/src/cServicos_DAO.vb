''' <summary>
''' Reads service and description rows through the shared connection, command and Mydr reader.
''' BuscaCompleta_Servico fills the shared ServicosNota list with all rows when the code is 0, or
''' with only the matching row otherwise. Bausca_Servico returns the first matching service, or
''' Nothing. Busca_Discriminacao fills DiscriminacaoNota the same way. Each list is cleared after
''' the query runs, so an error while reading leaves it partly filled. CarregaServicos and
''' CarregaDiscriminacao map the reader's current row and are called only after a successful Read.
''' Errors are shown in a message box instead of being raised.
''' </summary>
Public Class cServicos_DAO

    Friend Function BuscaCompleta_Servico(Optional codServico As Integer = 0)

        If codServico = 0 Then
            Sql = "Select * from Servicos "
        Else
            Sql = "Select * from Servicos where Codigo_Servico = " & codServico
        End If


        Try

            If ConexaoNFSe.State = ConnectionState.Closed Then
                ConexaoNFSe.Open()
            End If

            Cmd = New OleDb.OleDbCommand(Sql, ConexaoNFSe)
            Mydr = Cmd.ExecuteReader

            ServicosNota.Clear()

            While Mydr.Read

                ServicosNota.Add(CarregaServicos())
            End While

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        If ConexaoNFSe.State = ConnectionState.Open Then
            ConexaoNFSe.Close()
        End If

        Return ServicosNota

    End Function

    Friend Function Bausca_Servico(codServico As Integer)

        Sql = "Select * from Servicos where Codigo_Servico = " & codServico

        Try

            If ConexaoNFSe.State = ConnectionState.Closed Then
                ConexaoNFSe.Open()
            End If

            Cmd = New OleDb.OleDbCommand(Sql, ConexaoNFSe)
            Mydr = Cmd.ExecuteReader


            If Mydr.Read Then

                Dim servico As cServicos_Variaveis = CarregaServicos()
                Mydr.Close()
                ConexaoNFSe.Close()
                Return servico

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        If ConexaoNFSe.State = ConnectionState.Open Then
            ConexaoNFSe.Close()
        End If

        Return Nothing

    End Function

    Private Function CarregaServicos() As cServicos_Variaveis

        Dim carregaServico As New cServicos_Variaveis

        With carregaServico

            .Codigo_Servico = Mydr("Codigo_Servico")
            .Descricao_Servico = Mydr("Descricao_Servico")
            .Aliquota_Servico = Mydr("Aliquota_Servico")

        End With

        Return carregaServico

    End Function

    Friend Function Busca_Discriminacao()

        Sql = "Select * from discriminacao"

        Try


            If ConexaoNFSe.State = ConnectionState.Closed Then
                ConexaoNFSe.Open()
            End If

            Cmd = New OleDb.OleDbCommand(Sql, ConexaoNFSe)
            Mydr = Cmd.ExecuteReader

            DiscriminacaoNota.Clear()

            While Mydr.Read

                DiscriminacaoNota.Add(CarregaDiscriminacao)

            End While

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        If ConexaoNFSe.State = ConnectionState.Open Then
            ConexaoNFSe.Close()
        End If

        Return DiscriminacaoNota
    End Function

    Private Function CarregaDiscriminacao() As cDiscriminacao_Variaveis

        Dim discriminacao As New cDiscriminacao_Variaveis

        With discriminacao

            .Discriminacao_Servico = Mydr("Discriminacao_Servico")

        End With

        Return discriminacao

    End Function

End Class
