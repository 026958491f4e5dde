' Counts the Pagamento rows that fall inside the chosen date range and match the report's status
' filter, and stores the total in ContadorMax. Contadores chooses one SQL text per status
' checkbox. When TipoBcoDados is "SQL" the dates are quoted strings from ConverteDataSQL;
' otherwise they are #MM-dd-yyyy# literals. Each text can add the LinhaTitulo fragment and a
' positional supplier placeholder, which is bound later only when txtCod has text, so the choice
' of text and the binding must stay in step. It works through shared state that is set outside
' this method: MySql, PeriodoRPT, LinhaTitulo, ConnectionString, Conexao, cmd and MyDR.
Partial Public Class ImprimirDocumento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The checkboxes are tested in a fixed order, and each checked one overwrites MySql. When
    ''' several are checked, the last one tested wins, so CheckVencidos beats CheckEmAberto, which
    ''' beats CheckVencer, and so on. When none is checked, MySql is not assigned here and whatever
    ''' text it already held is executed.
    ''' </summary>
    Private Sub Contadores()
        '
        If CheckTodos.Checked Then
            '
            If TipoBcoDados = "SQL" Then
                ' Each status has four cases: supplier and line filter, supplier only, line filter
                ' only, and neither. The first two cases test LinhaTitulo against "" without
                ' trimming, while the third trims it. So with txtCod empty, a LinhaTitulo of only
                ' spaces falls through to the unfiltered query, but with txtCod filled it is still
                ' appended after "and" as it stands.
                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    ' PeriodoRPT is inserted as a column name and LinhaTitulo as a raw condition,
                    ' so both must already be valid SQL text. BETWEEN includes both end dates. The
                    ' single ? must stay the only placeholder, because it is filled by the one
                    ' parameter added after the query is chosen.
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and " & LinhaTitulo & " and IDFornecedor = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and IDFornecedor = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and " & LinhaTitulo & ""
                Else
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "'"
                End If
            Else
                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    ' This is the Access-style literal. Format with MM-dd-yyyy puts the month
                    ' first and uses a literal hyphen, so day 5 of month 3 becomes #03-05-...#
                    ' with the four-digit year after it.
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and " + LinhaTitulo + " and IDFornecedor = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and IDFornecedor = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and " + LinhaTitulo + ""
                Else
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "#"
                End If
            End If
            '
        End If
        '
        If CheckPagos.Checked Then
            '
            If TipoBcoDados = "SQL" Then
                ' A row counts as paid when its Pagamento column holds a value. The table and the
                ' column share the name Pagamento.
                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Pagamento is not null and " & LinhaTitulo & " and IDFornecedor = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Pagamento is not null and IDFornecedor = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Pagamento is not null and " & LinhaTitulo & ""
                Else
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Pagamento is not null "
                End If
            Else
                ' not isnull(Pagamento) is the Access function form of the is not null test used
                ' in the SQL branch.
                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and not isnull(Pagamento) and " + LinhaTitulo + " and IDFornecedor = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and not isnull(Pagamento) and IDFornecedor = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and not isnull(Pagamento) and " + LinhaTitulo + ""
                Else
                    ' Without a supplier or line filter, paid status and the date range are the
                    ' only conditions.
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and not isnull(Pagamento)"
                End If
            End If
            '
        End If
        '
        If CheckVencer.Checked Then
            '
            If TipoBcoDados = "SQL" Then
                ' Coming due compares Vencimento with DataAtual.Value rather than the system
                ' clock, so the cut-off is whatever that control shows. Rows must also fall inside
                ' the PeriodoRPT range, so the two date conditions combine.
                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Vencimento >= '" & ConverteDataSQL(DataAtual.Value) & "' and " & LinhaTitulo & " and IDFornecedor = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Vencimento >= '" & ConverteDataSQL(DataAtual.Value) & "' and IDFornecedor = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Vencimento >= '" & ConverteDataSQL(DataAtual.Value) & "' and " & LinhaTitulo & ""
                Else
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Vencimento >= '" & ConverteDataSQL(DataAtual.Value) & "'"
                End If
            Else
                ' This is the same coming-due test in # literal form, with DataAtual also
                ' formatted month first.
                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and Vencimento >= #" + Format(DataAtual.Value, "MM-dd-yyyy") + "# and " + LinhaTitulo + " and IDFornecedor = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and Vencimento >= #" + Format(DataAtual.Value, "MM-dd-yyyy") + "# and IDFornecedor = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and Vencimento >= #" + Format(DataAtual.Value, "MM-dd-yyyy") + "# and " + LinhaTitulo + ""
                Else
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and Vencimento >= #" + Format(DataAtual.Value, "MM-dd-yyyy") + "#"
                End If
            End If
            '
        End If
        '
        If CheckEmAberto.Checked Then
            '
            If TipoBcoDados <> "SQL" Then
                ' This branch runs when the database is not SQL Server. Its condition is the
                ' same Vencimento >= DataAtual test used for coming due.
                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and Vencimento >= #" + Format(DataAtual.Value, "MM-dd-yyyy") + "# and " + LinhaTitulo + " and IDFornecedor = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and Vencimento >= #" + Format(DataAtual.Value, "MM-dd-yyyy") + "# and IDFornecedor = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and Vencimento >= #" + Format(DataAtual.Value, "MM-dd-yyyy") + "# and " + LinhaTitulo + ""
                Else
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and Vencimento >= #" + Format(DataAtual.Value, "MM-dd-yyyy") + "#"
                End If
            Else
                ' The test here is written as <> "SQL", unlike the other checkboxes, so this Else
                ' is the side that uses quoted ConverteDataSQL dates.
                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Vencimento >= '" & ConverteDataSQL(DataAtual.Value) & "' and " & LinhaTitulo & " and IDFornecedor = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Vencimento >= '" & ConverteDataSQL(DataAtual.Value) & "' and IDFornecedor = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Vencimento >= '" & ConverteDataSQL(DataAtual.Value) & "' and " & LinhaTitulo & ""
                Else
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Vencimento >= '" & ConverteDataSQL(DataAtual.Value) & "'"
                End If
            End If
        End If
        '
        If CheckVencidos.Checked Then
            '
            If TipoBcoDados = "SQL" Then
                ' Overdue uses <=, so a Vencimento equal to DataAtual satisfies this test as well
                ' as the >= test of CheckVencer and CheckEmAberto.
                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Vencimento <= '" & ConverteDataSQL(DataAtual.Value) & "' and " & LinhaTitulo & " and IDFornecedor = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Vencimento <= '" & ConverteDataSQL(DataAtual.Value) & "' and IDFornecedor = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Vencimento <= '" & ConverteDataSQL(DataAtual.Value) & "' and " & LinhaTitulo & ""
                Else
                    MySql = "select count (*) as Total from Pagamento where " & PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "' and Vencimento <= '" & ConverteDataSQL(DataAtual.Value) & "'"
                End If
            Else
                ' The non-SQL overdue form keeps the same <= comparison, with all three dates
                ' written as #MM-dd-yyyy# literals.
                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and Vencimento <= #" + Format(DataAtual.Value, "MM-dd-yyyy") + "# and " + LinhaTitulo + " and IDFornecedor = ?"
                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and Vencimento <= #" + Format(DataAtual.Value, "MM-dd-yyyy") + "# and IDFornecedor = ?"
                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and Vencimento <= #" + Format(DataAtual.Value, "MM-dd-yyyy") + "# and " + LinhaTitulo + ""
                Else
                    MySql = "select count (*) as Total from Pagamento where " + PeriodoRPT + " between #" + Format(DateInicial.Value, "MM-dd-yyyy") + "# and #" + Format(DateFinal.Value, "MM-dd-yyyy") + "# and Vencimento <= #" + Format(DataAtual.Value, "MM-dd-yyyy") + "#"
                End If
            End If
            '
        End If
        '
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        '
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        ' OleDb placeholders are positional, so the name @IDFornecedor plays no part in matching.
        ' What matters is that exactly one value is added exactly when the chosen text contains ?.
        ' The test uses the untrimmed text while the value is trimmed, so a txtCod of only spaces
        ' keeps the supplier clause and binds an empty string.
        If txtCod.Text <> "" Then cmd.Parameters.AddWithValue("@IDFornecedor", Trim(txtCod.Text))
        '
        Try
            '
            If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
            '
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            '
            If MyDR.Read Then
                ' count(*) without GROUP BY yields one row, so Read normally succeeds and Total
                ' carries the count, which is zero when nothing matches.
                ContadorMax = MyDR("Total")
            Else
                ' An empty string marks that no row came back, so code that reads ContadorMax has
                ' to accept it as well as a number.
                ContadorMax = ""
            End If
            '
        Catch ex As Exception
            ' On any failure the error text is shown and ContadorMax keeps its previous value, so
            ' callers cannot tell from ContadorMax alone that this count failed.
            MsgBox("Erro Durante Leitura da Tabela Pagamento: " + Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            ' CommandBehavior.CloseConnection closes the connection only when the reader is
            ' closed, and MyDR is not closed in this method. This explicit Close therefore
            ' releases the connection, including when Open succeeded but ExecuteReader threw.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub
End Class
