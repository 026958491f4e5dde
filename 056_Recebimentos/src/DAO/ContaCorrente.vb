' Looks up one bank account in the contacorrente table by account number and check digit, and maps
' the row to a Model.ContaCorrente. ConsultarPorConta puts its SQL in the shared MySql field and
' passes both values to Consultar. Consultar binds them to the two ? placeholders in order, opens
' a new connection and keeps the reader in the shared MyDR field for AtualizaCampos. A missing
' account and a failed query both yield Nothing; a failure also shows a message box.
Imports System.Data.OleDb
Imports Recebimentos.Model
Namespace DAO

Public Class ContaCorrente
    ''' <summary>
    ''' Keep the argument order: Conta fills the first ? and digito the second, since OleDb binds by
    ''' position. A Nothing argument is sent as an empty string.
    ''' </summary>
    Public Function ConsultarPorConta(Conta As String, digito As String)
        MySql = "select * from contacorrente  where conta= ? and digitoConta = ?"
        Return Consultar(MySql, Conta, digito)

    End Function

    Private Function Consultar(mysql As String, ParamArray parametros() As Object)

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each parametro In parametros
            ' Values are bound in the order given, each replacing Nothing with an empty string.
            cmd.Parameters.AddWithValue("?", If(parametro, ""))
        Next
        Try
            'abrindo conexão
            cmd.Connection.Open()
            'declarando a classe como retornando dados
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            'Se tiver conteudo na tabela então SIM
            If MyDR.Read = True Then
                ' Only the first matching row is mapped, and it is read before the Finally block
                ' closes the connection.
                Return AtualizaCampos()
            Else
                ''mensagem de erro
                Return Nothing

            End If
        Catch ex As Exception
            ' The exception ends here; the caller receives Nothing, the same as when no account
            ' matches.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            'fecha conexão independente de erro ou não
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try


    End Function

    Private Function ConsultarLista(mysql As String)

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        Try
            'abrindo conexão
            cmd.Connection.Open()
            'declarando a classe como retornando dados
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            'Se tiver conteudo na tabela então SIM
            If MyDR.HasRows = True Then
                Dim agen = New List(Of Model.Agenda)
                Do While MyDR.Read
                    agen.Add(AtualizaCampos())

                Loop
                Return agen
            Else
                ''mensagem de erro
                Return Nothing

            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            'fecha conexão independente de erro ou não
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Function


    ''' <summary>
    ''' Reads the row MyDR is positioned on, so it must only be called after a successful Read.
    ''' idbanco, idagencia and conta are read with no NULL check.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim oContaCorrente = New Model.ContaCorrente
        ' CInt rounds a fractional value, so a stored 1.6 gives 2.
        oContaCorrente.IdBanco = CInt(MyDR("idbanco"))
        oContaCorrente.IdAgencia = MyDR("idagencia")
        oContaCorrente.Conta = MyDR("conta")
        oContaCorrente.DigitoConta = MyDR("DigitoConta")

        'limite
        If IsDBNull(MyDR("limite")) Then
            ' A NULL limit is stored as Nothing.
            oContaCorrente.Limite = Nothing
        Else
            oContaCorrente.Limite = MyDR("limite")
        End If

        'digitoconta
        If IsDBNull(MyDR("digitoconta")) Then
            oContaCorrente.DigitoConta = ""
        Else
            oContaCorrente.DigitoConta = MyDR("digitoconta")
        End If

        'UltimaRemessa
        If IsDBNull(MyDR("UltimaRemessa")) Then
            ' A NULL last-remittance value is stored as Nothing.
            oContaCorrente.UltimaRemessa = Nothing
        Else
            oContaCorrente.UltimaRemessa = MyDR("UltimaRemessa")
        End If
        Return oContaCorrente

    End Function

End Class
End Namespace
