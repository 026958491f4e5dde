''' <summary>
''' Reads the first Posicao_Nota row, the current invoice number and series, into the shared
''' PosicaoNota object. Busca_Posicao_Nota opens the shared connection if closed and runs the query
''' into the shared Mydr reader. It then calls CarregaPosicaoNota, which needs the reader on a row.
''' An empty table or an error (shown in a message box) returns Nothing. Finally closes reader and
''' connection even after the Return.
''' </summary>
Public Class cPosicaoNota_DAO

    Public Function Busca_Posicao_Nota()

        Sql = "Select * from Posicao_Nota"

        Try

            If ConexaoNFSe.State = ConnectionState.Closed Then
                ConexaoNFSe.Open()
            End If

            Cmd = New OleDb.OleDbCommand(Sql, ConexaoNFSe)
            Mydr = Cmd.ExecuteReader

            If Mydr.Read Then

                Return CarregaPosicaoNota()

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If Mydr IsNot Nothing AndAlso Not Mydr.IsClosed Then
                Mydr.Close()
            End If
            If ConexaoNFSe.State <> ConnectionState.Closed Then
                ConexaoNFSe.Close()
            End If
        End Try

        Return Nothing

    End Function


    Public Function CarregaPosicaoNota()

        PosicaoNota.NumNotaAtual = Mydr("NumNotaAtual")
        PosicaoNota.NumSerieAtual = Mydr("NumSerieAtual")

        Return PosicaoNota

    End Function

End Class
