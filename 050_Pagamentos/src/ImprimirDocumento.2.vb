' Prepares the data for a payments report when printing starts. It builds one SQL query on the
' Pagamento table from the form's date range, status check boxes, supplier code and report type,
' and builds it differently for SQL Server and for Access-style databases. It then opens a data
' reader on that query and a second reader for the company name. It sets the report title and
' resets the page counter. Both readers, the connection and the title are left in fields of the
' form rather than locals, so they stay available after this method returns.
Partial Public Class ImprimirDocumento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The signature matches a PrintDocument BeginPrint handler. The wait cursor is set first,
    ''' before the connection and the queries are built.
    ''' </summary>
    Private Sub Begin_Print(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Me.Cursor = Cursors.WaitCursor

        ' A fresh connection is created on every call, so Conexao is still closed when the check
        ' before ExecuteReader runs.
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        Dim ws_dataAtual As String
        ' Date literals depend on the database. With "SQL" the dates go between single quotes
        ' after ConverteDataSQL. Otherwise they use #...# delimiters with the month first, so the
        ' 5th of March is written #03-05-yyyy#.
        If TipoBcoDados = "SQL" Then
            ' ws_filtro restricts the column named in PeriodoRPT to an inclusive range between the
            ' two date pickers. Every status query below starts with it.
            ws_filtro = PeriodoRPT & " between '" & ConverteDataSQL(DateInicial.Value) & "' and '" & ConverteDataSQL(DateFinal.Value) & "'"
            ws_dataAtual = "'" & ConverteDataSQL(DataAtual.Value) & "'"
        Else
            ws_filtro = PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "#"
            ws_dataAtual = "#" & Format(DataAtual.Value, "MM-dd-yyyy") & "#"
        End If

        'imprimir todos os titulos pago em aberto
        If CheckTodos.Checked = True Then
            If txtCod.Text <> "" And LinhaTitulo <> "" Then
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & "  and " & LinhaTitulo & " and IDFornecedor = ? order by " & OrdemRPT & ", NumeroTitulo asc"
            ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & " and IDFornecedor = ? order by " & OrdemRPT & ", NumeroTitulo asc"
            ElseIf Trim(LinhaTitulo) <> "" Then
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & "  and " & LinhaTitulo & " order by " & OrdemRPT & ", NumeroTitulo asc"
            Else
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & "  order by " & OrdemRPT & ", NumeroTitulo asc"
            End If
        End If

        'imprimir todos os titulos pago 
        If CheckPagos.Checked = True Then
            ' Titles that are already paid are those with a non-null Pagamento date.
            If txtCod.Text <> "" And LinhaTitulo <> "" Then
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & " and Pagamento is not null and " & LinhaTitulo & " and IDFornecedor = ? order by " & OrdemRPT & ", NumeroTitulo asc"
            ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & "  and Pagamento is not null and IDFornecedor = ? order by " & OrdemRPT & ", NumeroTitulo asc"
            ElseIf Trim(LinhaTitulo) <> "" Then
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & " and Pagamento is not null and " & LinhaTitulo & " order by " & OrdemRPT & ", NumeroTitulo asc"
            Else
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & " and Pagamento is not null order by " & OrdemRPT & ", NumeroTitulo asc"
            End If
        End If

        'imprimir todos os titulos em aberto
        If CheckEmAberto.Checked = True Then
            ' Titles still open are those with a null Pagamento date.
            If txtCod.Text <> "" And LinhaTitulo <> "" Then
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & " and Pagamento is null and " & LinhaTitulo & " and IDFornecedor = ? order by " & OrdemRPT & ", NumeroTitulo asc"
            ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & "  and Pagamento is null and IDFornecedor = ? order by " & OrdemRPT & ", NumeroTitulo asc"
            ElseIf Trim(LinhaTitulo) <> "" Then
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & " and Pagamento is null and " & LinhaTitulo & " order by " & OrdemRPT & ", NumeroTitulo asc"
            Else
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & " and Pagamento is null order by " & OrdemRPT & ", NumeroTitulo asc"
            End If
        End If

        'imprimir todos os titulos apartir da data
        If CheckVencer.Checked = True Then
            ' This selects titles due on or after DataAtual.
            If txtCod.Text <> "" And LinhaTitulo <> "" Then
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & "  and Vencimento >= " & ws_dataAtual & " and " & LinhaTitulo & " and IDFornecedor = ? order by " & OrdemRPT & ", NumeroTitulo asc"
            ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & " and Vencimento >= " & ws_dataAtual & " and IDFornecedor = ? order by " & OrdemRPT & ", NumeroTitulo asc"
            ElseIf Trim(LinhaTitulo) <> "" Then
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & " and Vencimento >= " & ws_dataAtual & " and " & LinhaTitulo & " order by " & OrdemRPT & ", NumeroTitulo asc"
            Else
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & " and Vencimento >= " & ws_dataAtual & " order by " & OrdemRPT & ", NumeroTitulo asc"
            End If
        End If

        'imprimir todos os titulos vencidos 
        If CheckVencidos.Checked = True Then
            ' This uses <=, so a title due exactly on DataAtual matches this filter as well as the
            ' one above.
            If txtCod.Text <> "" And LinhaTitulo <> "" Then
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & " and Vencimento <= " & ws_dataAtual & " and " & LinhaTitulo & " and IDFornecedor = ? order by " & OrdemRPT & ", NumeroTitulo asc"
            ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & " and Vencimento <= " & ws_dataAtual & " and IDFornecedor = ? order by " & OrdemRPT & ", NumeroTitulo asc"
            ElseIf Trim(LinhaTitulo) <> "" Then
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & " and Vencimento <= " & ws_dataAtual & " and " & LinhaTitulo & " order by " & OrdemRPT & ", NumeroTitulo asc"
            Else
                MySql = "select CCusto, IDFornecedor, OBS, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumTitulo, Banco, Agencia, Conta from Pagamento where " & ws_filtro & " and Vencimento <= " & ws_dataAtual & " order by " & OrdemRPT & ", NumeroTitulo asc"
            End If
        End If

        ' "Fluxo Caixa" replaces any query chosen above. It ignores the check boxes, the supplier
        ' code and LinhaTitulo, and always filters on vencimento rather than PeriodoRPT.
        If cbTipoRelatorio.Text = "Fluxo Caixa" Then
            If TipoBcoDados = "SQL" Then
                MySql = "SELECT Sum(Pagamento.CCusto) AS SomaDeCCusto, [Centro de Custo].descrição, Year([vencimento]) AS Ano, Month([Vencimento]) AS Mês, Sum(Pagamento.Valor) AS Soma "
                MySql = MySql & " FROM Pagamento INNER JOIN [Centro de Custo] ON Pagamento.CCusto = [Centro de Custo].Código where vencimento >='" & ConverteDataSQL(DateInicial.Value) & "' and vencimento <='" & ConverteDataSQL(DateFinal.Value) & "' "
                ' Pagamento.Pagamento is part of GROUP BY so that HAVING can keep only unpaid
                ' rows. All unpaid rows for one cost center and month then fall into a single
                ' group, and their Valor values are summed.
                MySql = MySql & " GROUP BY [Centro de Custo].descrição, Year([vencimento]), Month([Vencimento]), Pagamento.Pagamento"
                MySql = MySql & "   HAVING(((Pagamento.Pagamento) Is Null))"
                MySql = MySql & " ORDER BY Year([vencimento]), Month([Vencimento]);"
            Else
                MySql = "SELECT Sum(Pagamento.CCusto) AS SomaDeCCusto, [Centro de Custo].descrição, Year([vencimento]) AS Ano, Month([Vencimento]) AS Mês, Sum(Pagamento.Valor) AS Soma "
                MySql = MySql & " FROM Pagamento INNER JOIN [Centro de Custo] ON Pagamento.CCusto = [Centro de Custo].Código where vencimento >=#" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and vencimento <=#" & Format(DateFinal.Value, "MM-dd-yyyy") & "# "
                MySql = MySql & " GROUP BY [Centro de Custo].descrição, Year([vencimento]), Month([Vencimento]), Pagamento.Pagamento"
                MySql = MySql & "   HAVING(((Pagamento.Pagamento) Is Null))"
                MySql = MySql & " ORDER BY Year([vencimento]), Month([Vencimento]);"
            End If
        End If

        Try
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            ' The supplier parameter is added only when the query text contains the placeholder,
            ' so the "Fluxo Caixa" query and the queries without a supplier get no parameter. Val
            ' turns the code into a number: " 12 " gives 12, and non-numeric text gives 0.
            If InStr(MySql, "IDFornecedor = ?") > 0 Then cmd.Parameters.AddWithValue("?", Val(Trim(txtCod.Text)))
            If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
            ' The reader is left open in MyDR. It is not closed in this method.
            MyDR = cmd.ExecuteReader()
        Catch ex As Exception
            ' On any failure the message is shown and the method returns at once. The company
            ' lookup, the title and the page reset below are then skipped for this run.
            MsgBox("erro: " & Err.Description, MsgBoxStyle.Critical)
            Exit Sub
        End Try

        ' The company name comes from a separate database, reached through
        ' ConnectionStringEmpresa2 and its own connection.
        ConexaoEmpresa = New OleDb.OleDbConnection(ConnectionStringEmpresa2)

        ' The company code is inserted into the query text directly, with spaces trimmed, instead
        ' of being passed as a parameter.
        MySql2 = "select Empresa from Empresa where Código = " & Trim(CódigoDaEmpresa)
        cmd2 = New OleDb.OleDbCommand(MySql2, ConexaoEmpresa)
        If ConexaoEmpresa.State = ConnectionState.Closed Then cmd2.Connection.Open()

        ' MyDR2 is opened but not read here. It stays available through the form field, just like
        ' MyDR.
        MyDR2 = cmd2.ExecuteReader()
        ' The title follows the report type, so any value other than "Fluxo Caixa" prints as a
        ' payment list.
        If cbTipoRelatorio.Text = "Fluxo Caixa" Then
            RelatorioTitulo = "Fluxo De Caixa"
        Else
            RelatorioTitulo = "Lista de Pagamentos"
        End If
        ' The page counter restarts at 1 on every print run.
        paginaAtual = 1
    End Sub

End Class
