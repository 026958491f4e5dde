' Reads scheduled entries from the Agendamentos table, limited to rows with tipo=1, and turns each
' row into a Model.Agenda object. The two public queries put their SQL in the shared MySql field
' and pass it to Consultar (one row by title number, bound to a positional parameter) or to
' ConsultarLista (every row, no parameters). Both helpers open a new connection and store the
' reader in the shared MyDR field before calling AtualizaCampos. AtualizaCampos reads whatever row
' MyDR is on, so it must only run after a successful Read. Errors are shown in a message box and
' reach the caller as Nothing.
Imports System.Data.OleDb
Imports Pagamentos.Model

Namespace DAO

Public Class Agenda


    ''' <summary>
    ''' Returns the first matching row as a Model.Agenda, or Nothing when nothing matches or the
    ''' query fails. Because tipo=1 is fixed in the SQL, a title stored with any other tipo is not
    ''' found here.
    ''' </summary>
    Public Function ConsultarPorDocumento(Documento As String)
        MySql = "select * from Agendamentos  where NumeroTitulo= ? and tipo=1"
        Return Consultar(MySql, Documento)

    End Function
    ''' <summary>
    ''' An empty result gives Nothing rather than an empty list, so callers must test for Nothing
    ''' before iterating.
    ''' </summary>
    Public Function ConsultarAgendamentos()
        MySql = "select * from Agendamentos where tipo=1 "
        Return ConsultarLista(MySql)

    End Function
    ''' <summary>
    ''' Each value in parametros fills the next ? in order, because OleDb binds parameters by
    ''' position and ignores the "?" name.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray parametros() As Object)

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each parametro In parametros
            ' A Nothing argument is sent as an empty string, so it matches rows holding empty
            ' text, not rows where the column is NULL.
            cmd.Parameters.AddWithValue("?", If(parametro, ""))
        Next
        Try
            'abrindo conexão
            cmd.Connection.Open()
            'declarando a classe como retornando dados
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            'Se tiver conteudo na tabela então SIM
            If MyDR.Read = True Then
                ' Only the first row is mapped even if several match. AtualizaCampos runs while
                ' the reader is still open, because the Finally block closes the connection only
                ' after this return value has been computed.
                Return AtualizaCampos()
            Else
                ''mensagem de erro
                Return Nothing

            End If
        Catch ex As Exception
            ' The exception does not propagate: the user sees the message and the caller gets
            ' Nothing, the same value as for "not found".
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            'fecha conexão independente de erro ou não
            If Conexao.State = ConnectionState.Open Then
                ' Closing the connection also ends the reader that was opened with
                ' CloseConnection, so MyDR can no longer be read once this method returns.
                Conexao.Close()
            End If
        End Try


    End Function

    ''' <summary>
    ''' Same connection and error handling as Consultar, but with no parameters, and it collects
    ''' every row instead of the first.
    ''' </summary>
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
                ' Each Read moves the shared MyDR to the next row and AtualizaCampos builds a new
                ' object from it; for example, three tipo=1 rows give a list of three entries in
                ' reader order.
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
    ''' NumeroTitulo is copied as read; every other column is tested with IsDBNull and replaced by a
    ''' default: Nothing for ids, dates and amounts, an empty string for text, and 1 for Parcelas.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim agendamento = New Model.Agenda

        agendamento.NumeroTitulo = MyDR("NumeroTitulo")

        If IsDBNull(MyDR("IdFornecedor")) Then
            ' Assigning Nothing to a value-type property stores that type's default value.
            agendamento.IdFornecedor = Nothing
        Else
            agendamento.IdFornecedor = MyDR("IdFornecedor")
        End If


        ' Both queries filter on tipo=1, so for rows read here this column is not NULL and CInt
        ' yields 1.
        If IsDBNull(MyDR("Tipo")) Then
            agendamento.Tipo = Nothing
        Else
            agendamento.Tipo = CInt(MyDR("Tipo"))
        End If

        If IsDBNull(MyDR("Emissao")) Then
            agendamento.Emissao = Nothing
        Else
            agendamento.Emissao = MyDR("Emissao")
        End If

        If IsDBNull(MyDR("Valor")) Then
            agendamento.Valor = Nothing
        Else
            agendamento.Valor = MyDR("Valor")
        End If

        If IsDBNull(MyDR("Vencimento")) Then
            agendamento.Vencimento = Nothing
        Else
            agendamento.Vencimento = MyDR("Vencimento")
        End If

        If IsDBNull(MyDR("Obs")) Then
            agendamento.Obs = ""
        Else
            agendamento.Obs = MyDR("Obs")
        End If


        If IsDBNull(MyDR("NumTitulo")) Then
            agendamento.NumTitulo = ""
        Else
            agendamento.NumTitulo = MyDR("NumTitulo")
        End If

        If IsDBNull(MyDR("CCusto")) Then
            agendamento.CCusto = ""
        Else
            agendamento.CCusto = MyDR("CCusto")
        End If

        If IsDBNull(MyDR("documento")) Then
            agendamento.documento = ""
        Else
            agendamento.documento = MyDR("documento")
        End If

        ' A NULL installment count counts as a single installment; a row with Parcelas NULL yields
        ' Parcelas = 1.
        If IsDBNull(MyDR("Parcelas")) Then
            agendamento.Parcelas = 1
        Else
            agendamento.Parcelas = MyDR("Parcelas")
        End If
        'ContaContabil
        If IsDBNull(MyDR("ContaContabil")) Then
            agendamento.ContaContabil = ""
        Else
            agendamento.ContaContabil = MyDR("ContaContabil")
        End If
        'FormaPagamento
        If IsDBNull(MyDR("FormaPagamento")) Then
            agendamento.FormaPagamento = ""
        Else
            agendamento.FormaPagamento = MyDR("FormaPagamento")
        End If
        'TipoPagamento
        If IsDBNull(MyDR("TipoPagamento")) Then
            agendamento.TipoPagamento = ""
        Else
            agendamento.TipoPagamento = MyDR("TipoPagamento")
        End If


        'Banco
        If IsDBNull(MyDR("Banco")) Then
            agendamento.Banco = ""
        Else
            agendamento.Banco = MyDR("Banco")
        End If
        'Agencia
        If IsDBNull(MyDR("Agencia")) Then
            agendamento.Agencia = ""
        Else
            agendamento.Agencia = MyDR("Agencia")
        End If
        'AgenciaDC
        If IsDBNull(MyDR("AgenciaDC")) Then
            agendamento.AgenciaDC = ""
        Else
            agendamento.AgenciaDC = MyDR("AgenciaDC")
        End If
        'ContaCorrente
        If IsDBNull(MyDR("ContaCorrente")) Then
            agendamento.ContaCorrente = ""
        Else
            agendamento.ContaCorrente = MyDR("ContaCorrente")
        End If
        'ContaCorrenteDC
        If IsDBNull(MyDR("ContaCorrenteDC")) Then
            agendamento.ContaCorrenteDC = ""
        Else
            agendamento.ContaCorrenteDC = MyDR("ContaCorrenteDC")
        End If
        'DocTedFin
        If IsDBNull(MyDR("DocTedFin")) Then
            agendamento.DocTedFin = ""
        Else
            agendamento.DocTedFin = MyDR("DocTedFin")
        End If

        'CgcCpf
        If IsDBNull(MyDR("CgcCpf")) Then
            agendamento.CgcCpf = ""
        Else
            agendamento.CgcCpf = MyDR("CgcCpf")
        End If

        'RGIE
        If IsDBNull(MyDR("RGIE")) Then
            agendamento.RGIE = ""
        Else
            agendamento.RGIE = MyDR("RGIE")
        End If


        If IsDBNull(MyDR("UltimaParcela")) Then
            agendamento.UltimaParcela = Nothing
        Else
            agendamento.UltimaParcela = MyDR("UltimaParcela")
        End If


        If IsDBNull(MyDR("tipoparcela")) Then
            agendamento.tipoparcela = ""
        Else
            agendamento.tipoparcela = MyDR("tipoparcela")
        End If


        Return agendamento

    End Function

End Class
End Namespace
