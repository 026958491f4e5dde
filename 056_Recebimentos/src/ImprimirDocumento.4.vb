' Runs one row-count query against the Recebimento table for each ticked status checkbox (all,
' paid, upcoming, overdue) and leaves the result of the last one run in the shared ContadorMax
' field. Each block follows the same path: choose a query text by database type and by which
' filters are present, wrap it in an OleDbCommand on the shared Conexao, bind the client code when
' one was typed, execute, read the single Total column and close the connection. The form-level
' fields PeriodoRPT, LinhaTitulo, TipoBcoDados, MySql, cmd and MyDR are read or reused by every
' block. PeriodoRPT is pasted in as a column name, so it must hold one before this method runs.
Imports System.Data.OleDb

Partial Public Class ImprimirDocumento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts Recebimento rows whose PeriodoRPT column falls in the chosen date range (BETWEEN
    ''' includes both ends) and puts the count in ContadorMax. Each checked option runs its own
    ''' query and overwrites ContadorMax, so if several were checked the last one would win.
    ''' </summary>
    Private Sub Contadores()

        ' Counts rows of every status in the period. Only the optional title group and client
        ' filters narrow it.
        If CheckTodos.Checked = True Then

            ' Only the exact value "SQL" selects quoted literals. Any other value, including an
            ' empty one, selects the # literal form.
            If TipoBcoDados = "SQL" Then

                ' Branch order is client and title group, client only, title group only, then
                ' neither. LinhaTitulo is pasted in as a whole condition, so it must already be a
                ' complete boolean expression.
                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    ' With both filters present the WHERE clause has three conditions joined by
                    ' and. The client code is not pasted in; it stays as the ? placeholder that is
                    ' bound after the command is built.
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and " & LinhaTitulo & " and IdCliente = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and IdCliente = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    ' Only this test trims LinhaTitulo. When txtCod is empty and LinhaTitulo holds
                    ' only spaces, Trim gives an empty string and the Else branch runs with no
                    ' title condition. When txtCod is filled, the earlier untrimmed tests decide
                    ' instead.
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and " & LinhaTitulo & ""
                Else
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "'"
                End If

            Else

                ' Same four cases as the SQL branch, in the same order. Only the literal form
                ' changes.
                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    ' This branch writes date literals inside # signs, month first, while the SQL
                    ' branch uses quotes with the day first. For day 5 of month 3, that branch
                    ' writes 05-03 and this one writes 03-05.
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and " & LinhaTitulo & " and IdCliente = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and IdCliente = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and " & LinhaTitulo & ""
                Else
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "#"
                End If

            End If

            ' The command is bound to the form-wide Conexao and replaces any command left in cmd
            ' by an earlier block or call.
            cmd = New OleDbCommand(MySql, Conexao)
            ' The only "?" placeholder is IdCliente, so the parameter is added under the same
            ' txtCod test that chose a query with "IdCliente = ?". OLE DB binds by position, so
            ' the name "?" is not used. The test uses the raw text but the value sent is trimmed.
            If txtCod.Text <> "" Then cmd.Parameters.AddWithValue("?", Trim(txtCod.Text))

            Try
                ' Opens only when closed, so a connection that is already open is reused.
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                ' CloseConnection closes the connection when the reader is closed. The Finally
                ' block also closes it, even if the reader is left open.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read Then
                    ' Total is the alias given to count(*) in every query text, so this column
                    ' name must stay in step with those strings.
                    ContadorMax = MyDR("Total")
                Else
                    ' ContadorMax is set to an empty string, not zero, when no row comes back.
                    ContadorMax = ""
                End If
            Catch ex As Exception
                ' On any failure the message is shown and ContadorMax keeps whatever value it had
                ' before.
                MsgBox("Erro Durante Leitura da Tabela Recebimento: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally
                ' Closing here also leaves Conexao closed for the next checked block, which opens
                ' it again without a state test.
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try

        End If

        'Pego todos os lançamentos pagos
        If CheckPagos.Checked = True Then

            ' Same four-way branch as the first block, with an added condition that keeps only
            ' rows whose Pagamento holds a value.
            If TipoBcoDados = "SQL" Then

                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    ' Paid means Pagamento is not null, whatever the due date.
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Pagamento is not null and " & LinhaTitulo & " and IdCliente = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Pagamento is not null and IdCliente = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Pagamento is not null and " & LinhaTitulo & ""
                Else
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Pagamento is not null"
                End If

            Else

                ' The # branch tests for paid rows with the not isnull(Pagamento) function call,
                ' where the SQL branch uses the is not null operator. Both keep the same rows.
                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and not isnull(Pagamento) and " & LinhaTitulo & " and IdCliente = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and not isnull(Pagamento) and IdCliente = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and not isnull(Pagamento) and " & LinhaTitulo & ""
                Else
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and not isnull(Pagamento)"
                End If


            End If
            cmd = New OleDbCommand(MySql, Conexao)
            ' Bound under the same txtCod test as in the first block, so the number of
            ' placeholders and the number of parameters stay equal.
            If txtCod.Text <> "" Then cmd.Parameters.AddWithValue("?", Trim(txtCod.Text))

            Try
                ' cmd.Connection is the Conexao passed to the constructor above. It is opened
                ' without checking its state, so this relies on the previous block's Finally
                ' having closed it.
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read Then
                    ' Replaces the count from the all-items block when both boxes are checked.
                    ContadorMax = MyDR("Total")
                Else
                    ContadorMax = ""
                End If
            Catch ex As Exception
                MsgBox("Erro Durante Leitura da Tabela Recebimento: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try

        End If

        'Pego todos os lançamentos a vencer
        If CheckVencer.Checked = True Then

            ' Upcoming means Vencimento on or after DataAtual. In the SQL branch the period bounds
            ' are written day first but the Vencimento bound is written year first. For day 5 of
            ' month 3, the period text starts 05-03 while the Vencimento text ends -03-05.
            If TipoBcoDados = "SQL" Then

                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento >= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "' and " & LinhaTitulo & " and IdCliente = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento >= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "' and IdCliente = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento >= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "' and " & LinhaTitulo & ""
                Else
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento >= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "'"
                End If

            Else

                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    ' Outside the SQL branch this query uses # literals with the month first.
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento >= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "# and " & LinhaTitulo & " and IdCliente = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento >= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "# and IdCliente = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento >= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "# and " & LinhaTitulo & ""
                Else
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento >= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "#"
                End If

            End If

            ' Each block builds a new command from the MySql text it just set, so the previous
            ' block's parameter is not carried over.
            cmd = New OleDbCommand(MySql, Conexao)
            If txtCod.Text <> "" Then cmd.Parameters.AddWithValue("?", Trim(txtCod.Text))

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                ' If several boxes are checked, this count replaces the paid count, which had
                ' already replaced the all-items count.
                If MyDR.Read Then
                    ContadorMax = MyDR("Total")
                Else
                    ContadorMax = ""
                End If
            Catch ex As Exception
                ' The exception is not rethrown, so the caller sees no error and the next checked
                ' block still runs after a failure here.
                MsgBox("Erro Durante Leitura da Tabela Recebimento: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try

        End If

        'Pego todos os lançamentos vencidos
        If CheckVencidos.Checked = True Then

            ' Overdue means Vencimento on or before DataAtual. Pagamento is not tested, so paid
            ' rows past their due date are counted too.
            If TipoBcoDados = "SQL" Then

                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    ' Apart from the comparison, these four texts repeat the upcoming queries,
                    ' with <= in place of >=.
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento <= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "' and " & LinhaTitulo & " and IdCliente = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento <= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "' and IdCliente = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento <= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "' and " & LinhaTitulo & ""
                Else
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento <= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "'"
                End If

            Else

                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    ' Vencimento <= DataAtual also counts items due on the current date, so those fall
                    ' under both upcoming and overdue.
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento <= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "# and " & LinhaTitulo & " and IdCliente = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento <= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "# and IdCliente = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento <= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "# and " & LinhaTitulo & ""
                Else
                    MySql = "select count (*) as Total from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento <= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "#"
                End If

            End If

            cmd = New OleDbCommand(MySql, Conexao)
            ' A txtCod holding only spaces still passes the <> "" test. A query with IdCliente = ?
            ' is therefore chosen, and an empty string is bound after trimming.
            If txtCod.Text <> "" Then cmd.Parameters.AddWithValue("?", Trim(txtCod.Text))

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read Then
                    ContadorMax = MyDR("Total")
                Else
                    ContadorMax = ""
                End If
            Catch ex As Exception
                MsgBox("Erro Durante Leitura da Tabela Recebimento: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally
                ' Every block ends with this same Finally, so Conexao is left closed after each
                ' checked block, whether it succeeded or failed.
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try

        End If

    End Sub

End Class
