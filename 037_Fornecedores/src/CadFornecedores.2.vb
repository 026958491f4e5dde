Option Compare Text

Imports System.Data.OleDb

Partial Public Class CadFornecedores
    Inherits System.Windows.Forms.Form

#Region "Ficha Financeira"
    ''' <summary>
    ''' Fills DataFicha with every Pagamento row of the current supplier, joined to Documentos for
    ''' the document description. It uses its own new connection, ConexaoPagamentos, instead of the
    ''' shared Conexao used by VerificarDataGridviewFinanceiro.
    ''' </summary>
    Private Sub CarregaGridFichaFinanceira()
        ConexaoPagamentos = New OleDbConnection(ConnectionString)
        'abre tabela Pagamentos
        If TipoBcoDados = "SQL" Then
            ' Style 103 renders the date columns as dd/mm/yyyy text, so these grid columns hold
            ' strings rather than dates.
            MySqlFicha = "select NumeroTitulo as [Número Titulo], Documentos.Descrição as [Documento], convert(char,Emissao,103)    as [Emissão],"
            MySqlFicha = MySqlFicha + "convert(char,Valor,103) as Valor   ,convert(char,Vencimento,103) as Vencimento  ,convert(char,Pagamento,103) as Pagamento , convert(char,Desconto,103)   as [Desconto],convert(char,Acrescimo,103)   as [Acrescimo],"
            MySqlFicha = MySqlFicha + " Banco, Agencia, Conta, CCusto as [Custo], OBS from Pagamento,"
            ' Val keeps only the leading number of the code, so only digits reach the query text.
            ' For example, " 42abc" becomes 42 and the filter is IdFornecedor = 42, while an empty
            ' box becomes 0.
            MySqlFicha = MySqlFicha & " Documentos where convert(int,Documentos.Documento) = Pagamento.Tipo and IdFornecedor = " & CStr(Val(Trim(txtCodigo.Text))) & " order by NumeroTitulo"
        Else
            ' Val turns the Documentos code text into a number so it can match the numeric
            ' Pagamento.Tipo, as convert(int, ...) does in the SQL Server branch.
            MySqlFicha = "select NumeroTitulo as [Número Titulo], Documentos.Descrição as [Documento], Emissao as [Emissão],"
            ' Format returns text with two decimals and digit grouping, so Valor, Desconto and
            ' Acrescimo arrive in the grid as strings.
            MySqlFicha = MySqlFicha + " Format(Valor, '###,##0.00') as [Valor], Vencimento, Pagamento, Format(Desconto, '###,##0.00') as [Desconto],"
            MySqlFicha = MySqlFicha + " Format(Acrescimo, '###,##0.00') as [Acrescimo], Banco, Agencia, Conta, CCusto as [Custo], OBS from Pagamento,"
            MySqlFicha = MySqlFicha & " Documentos where Val(Documentos.Documento) = Pagamento.Tipo and IdFornecedor = " & CStr(Val(Trim(txtCodigo.Text))) & " order by NumeroTitulo"
        End If
        ' The adapter opens the closed connection for the fill and closes it again afterwards, so
        ' no explicit Open or Close is needed here.
        da = New OleDbDataAdapter(MySqlFicha, ConexaoPagamentos)
        Ds = New DataSet
        ' The table name "Pagamento" is the key used to fetch the table back when binding below.
        da.Fill(Ds, "Pagamento")

        ' Rows are built from the template when the grid is bound, so the height is set before
        ' DataSource is assigned.
        With DataFicha.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With

        DataFicha.DataSource = Ds.Tables("Pagamento")
        DataFicha.GridColor = Color.Red
        DataFicha.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataFicha.BackgroundColor = Color.LightGray
        DataFicha.DefaultCellStyle.SelectionBackColor = Color.Green
        DataFicha.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataFicha.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataFicha.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataFicha.AllowUserToResizeColumns = False
        DataFicha.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataFicha.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Column indices follow the SELECT order: 0 title, 1 document, 2 issue date, 3 Valor, 4
        ' due date, 5 payment date, 6 Desconto, 7 Acrescimo, 8 to 11 bank fields, 12 OBS. Adding a
        ' column before OBS shifts every index used here and below.
        DataFicha.Columns(12).Width = 400

        ' This only drops the reference; the fill already closed the connection.
        ConexaoPagamentos = Nothing

        ' Columns 3, 6 and 7 are Valor, Desconto and Acrescimo, which are right-aligned together
        ' with their headers like numbers.
        With DataFicha.Columns(3)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataFicha.Columns(6)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataFicha.Columns(7)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
    End Sub
#End Region

#Region "Nota Fiscal"
    ''' <summary>
    ''' Fills DataNotaFiscal with the supplier's Entradas rows, one per invoice, ordered by invoice
    ''' number. It follows the same two-dialect pattern and uses its own connection,
    ''' ConexaoNotaFiscal.
    ''' </summary>
    Private Sub CarregaGridNotaFiscal()
        'abre tabela Entradas
        Dim CodForAux As String
        CodForAux = ""
        ' Val also skips leading blanks, so no Trim is needed; a non-numeric code gives "0".
        CodForAux = CStr(Val(txtCodigo.Text))
        ConexaoNotaFiscal = New OleDbConnection(ConnectionString)
        If TipoBcoDados = "SQL" Then
            MySql = "select Nfiscal as [Nota Fiscal], Natur as Natureza, convert(char,Emissão,103) as Emissão ,convert(char,Valor,103) as Valor  , convert(char,BaseICM,103) as  [Base ICMS],"
            MySql += " convert(char,ValICM,103) as   [Valor ICMS],convert(char,BaseIPI,103)   as [Base IPI],convert(char,ValIPI,103)   as [Valor IPI], "
            MySql += "convert(char,Descontos,103)  as [Descontos],convert(char,Encargos,103)  as [Encargos], convert(char,BaseICMSSubst,103)  as [ICMS Subst],"
            MySql += "convert(char,ValorICMSSubst,103)  as [Valor Subst],convert(char,ICMIsento,103)   as [ICMS Isento], convert(char,ICMOutros,103)   as [ICMS Outros], "
            MySql += "convert(char,IPIIsento,103)   as [IPI Isento],convert(char,IPIOutros,103)   as [IPI Outros], OBS from Entradas where CodFor = " & CodForAux & " order by Nfiscal"
        Else
            MySql = "select Nfiscal as [Nota Fiscal], Natur as Natureza, Emissão, Format(Valor, '###,##0.00') as [Valor], Format(BaseICM, '###,##0.00') as [Base ICMS],"
            MySql += "Format(ValICM, '###,##0.00') as [Valor ICMS], Format(BaseIPI, '###,##0.00') as [Base IPI], Format(ValIPI, '###,##0.00') as [Valor IPI], "
            MySql += " Format(Descontos, '###,##0.00') as [Descontos], Format(Encargos, '###,##0.00') as [Encargos], Format(BaseICMSSubst, '###,##0.00') as [ICMS Subst],"
            MySql += " Format(ValorICMSSubst, '###,##0.00') as [Valor Subst], Format(ICMIsento, '###,##0.00') as [ICMS Isento], Format(ICMOutros, '###,##0.00') as [ICMS Outros], "
            MySql += " Format(IPIIsento, '###,##0.00') as [IPI Isento], Format(IPIOutros, '###,##0.00') as [IPI Outros], OBS from Entradas where CodFor = " & CodForAux & " order by Nfiscal"
        End If
        da = New OleDbDataAdapter(MySql, ConexaoNotaFiscal)
        Ds = New DataSet
        ' The fill replaces the shared Ds, so the ledger table previously held there is no longer
        ' reachable through Ds.
        da.Fill(Ds, "Entradas")

        ' Invoice rows are 30 pixels high, taller than the ledger's 20.
        With DataNotaFiscal.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With

        DataNotaFiscal.DataSource = Ds.Tables("Entradas")
        DataNotaFiscal.GridColor = Color.Red
        DataNotaFiscal.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataNotaFiscal.BackgroundColor = Color.LightGray
        DataNotaFiscal.DefaultCellStyle.SelectionBackColor = Color.Green
        DataNotaFiscal.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataNotaFiscal.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataNotaFiscal.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataNotaFiscal.AllowUserToResizeColumns = False
        DataNotaFiscal.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataNotaFiscal.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Columns 3 through 15 are the thirteen amount columns, from Valor to IPI Outros, in
        ' SELECT order; 0 to 2 are the invoice number, Natureza and issue date.
        With DataNotaFiscal.Columns(3)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataNotaFiscal.Columns(4)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataNotaFiscal.Columns(5)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataNotaFiscal.Columns(6)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataNotaFiscal.Columns(7)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataNotaFiscal.Columns(8)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataNotaFiscal.Columns(9)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataNotaFiscal.Columns(10)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataNotaFiscal.Columns(11)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataNotaFiscal.Columns(12)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataNotaFiscal.Columns(13)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataNotaFiscal.Columns(14)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataNotaFiscal.Columns(15)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        ' Index 16 is OBS, the seventeenth and last selected column.
        DataNotaFiscal.Columns(16).Width = 400

        ConexaoNotaFiscal = Nothing
    End Sub
#End Region


    ''' <summary>
    ''' Re-queries the ledger grid and its total according to the chosen filter: all titles, due
    ''' from now on, overdue, or paid. Each branch sets Sql before calling
    ''' VerificarDataGridviewFinanceiro, which reads that field. An item not matched by any Case
    ''' leaves the grid and the total unchanged.
    ''' </summary>
    Private Sub txtSaldoFicha_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSaldoFicha.SelectedIndexChanged

        Me.Cursor = Cursors.WaitCursor

        Dim CodigoSql As String = CStr(Val(Trim(txtCodigo.Text)))

        ' Because of Option Compare Text, these Case tests are case-insensitive.
        Select Case txtSaldoFicha.SelectedItem.ToString

            Case Is = "Todos"
                If TipoBcoDados = "SQL" Then
                    Sql = "select NumeroTitulo as [Número Titulo], Documentos.Descrição as [Documento], convert(char,Emissao,103)  as [Emissão], "
                    Sql = Sql & " convert(char,Valor,103) as Valor ,convert(char,Vencimento,103) as Vencimento  , convert(char,Pagamento,103) as Pagamento ,convert(char,Desconto,103)   as [Desconto],convert(char,Acrescimo,103) as [Acrescimo],"
                    Sql = Sql & " Banco, Agencia, Conta, CCusto as [Custo], "
                    Sql = Sql & " OBS from Pagamento, Documentos where convert(int,Documentos.Documento) = Pagamento.Tipo and IdFornecedor = " & CodigoSql & " order by NumeroTitulo"
                    VerificarDataGridviewFinanceiro()
                    ' The total sums Pagamento alone without the Documentos join. A title whose
                    ' Tipo has no Documentos row therefore counts in LblSaldo but does not appear
                    ' in the grid.
                    TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor = " & CodigoSql)
                Else
                    Sql = "select NumeroTitulo as [Número Titulo], Documentos.Descrição as [Documento], Emissao as [Emissão], "
                    Sql = Sql & " Format(Valor, '###,##0.00') as [Valor], Vencimento, Pagamento, Format(Desconto, '###,##0.00') as [Desconto], "
                    Sql = Sql & " Format(Acrescimo, '###,##0.00') as [Acrescimo], Banco, Agencia, Conta, CCusto as [Custo], "
                    Sql = Sql & " OBS from Pagamento, Documentos where Val(Documentos.Documento) = Pagamento.Tipo and IdFornecedor = " & CodigoSql & " order by NumeroTitulo"

                    VerificarDataGridviewFinanceiro()
                    TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor = " & CodigoSql)
                End If


            ' Cutoff is the current date and time. If a due date is stored as a bare date, a title
            ' due today compares earlier than Now after midnight, so it lands under "Vencidos"
            ' rather than here.
            Case Is = "À Vencer"
                If TipoBcoDados = "SQL" Then
                    Sql = "select NumeroTitulo as [Número Titulo], Documentos.Descrição as [Documento], Emissao as [Emissão], " & _
                    " convert(char,Valor,103) as [Valor], Vencimento, Pagamento, convert(char,Desconto,103) as [Desconto], " & _
                    "convert(char,Acrescimo,103) as [Acrescimo], Banco, Agencia, Conta, CCusto as [Custo], " & _
                    " OBS from Pagamento, Documentos where convert(int,Documentos.Documento) = Pagamento.Tipo and IdFornecedor = " & CodigoSql & " and Vencimento >= '" & ConverteDataSQL(DateTime.Now) & "' order by Vencimento Desc"
                    VerificarDataGridviewFinanceiro()
                    TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=" & CodigoSql & " and Vencimento >= '" & ConverteDataSQL(DateTime.Now) & "'")
                Else
                    ' The #...# literal is built from DateTime.Now's default string form in the
                    ' current culture.
                    Sql = "select NumeroTitulo as [Número Titulo], Documentos.Descrição as [Documento], Emissao as [Emissão], " & _
                    " Format(Valor, '###,##0.00') as [Valor], Vencimento, Pagamento, Format(Desconto, '###,##0.00') as [Desconto], " & _
                    "Format(Acrescimo, '###,##0.00') as [Acrescimo], Banco, Agencia, Conta, CCusto as [Custo], " & _
                    " OBS from Pagamento, Documentos where Val(Documentos.Documento) = Pagamento.Tipo and IdFornecedor = " & CodigoSql & " and Vencimento >= #" & DateTime.Now & "# order by Vencimento Desc"
                    VerificarDataGridviewFinanceiro()
                    TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=" & CodigoSql & " and Vencimento >= #" & DateTime.Now & "#")
                End If


            Case Is = "Vencidos"
                If TipoBcoDados = "SQL" Then
                    Sql = "select NumeroTitulo as [Número Titulo], Documentos.Descrição as [Documento], Emissao as [Emissão], " & _
                    " convert(char,Valor,103) as [Valor], Vencimento, Pagamento, convert(char,Desconto,103) as [Desconto], " & _
                    "convert(char,Acrescimo,103) as [Acrescimo], Banco, Agencia, Conta, CCusto as [Custo], " & _
                    " OBS from Pagamento, Documentos where convert(int,Documentos.Documento) = Pagamento.Tipo and IdFornecedor = " & CodigoSql & " and Vencimento < '" & ConverteDataSQL(DateTime.Now) & "' order by Vencimento desc"
                    VerificarDataGridviewFinanceiro()
                    TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=" & CodigoSql & " and Vencimento < '" & ConverteDataSQL(DateTime.Now) & "'")
                Else

                    Sql = "select NumeroTitulo as [Número Titulo], Documentos.Descrição as [Documento], Emissao as [Emissão], " & _
                    " Format(Valor, '###,##0.00') as [Valor], Vencimento, Pagamento, Format(Desconto, '###,##0.00') as [Desconto], " & _
                    "Format(Acrescimo, '###,##0.00') as [Acrescimo], Banco, Agencia, Conta, CCusto as [Custo], " & _
                    " OBS from Pagamento, Documentos where Val(Documentos.Documento) = Pagamento.Tipo and IdFornecedor = " & CodigoSql & " and Vencimento < #" & DateTime.Now & "# order by Vencimento desc"
                    VerificarDataGridviewFinanceiro()
                    TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=" & CodigoSql & " and Vencimento < #" & DateTime.Now & "#")
                End If

            ' A title counts as paid when its Pagamento date column is filled, whatever its due
            ' date.
            Case Is = "Pagos"
                If TipoBcoDados = "SQL" Then
                    Sql = "select NumeroTitulo as [Número Titulo], Documentos.Descrição as [Documento], Emissao as [Emissão], " & _
                    " convert(char,Valor,103) as [Valor], Vencimento, Pagamento, convert(char,Desconto,103) as [Desconto], " & _
                    "convert(char,Acrescimo,103) as [Acrescimo], Banco, Agencia, Conta, CCusto as [Custo], " & _
                    " OBS from Pagamento, Documentos where convert(int,Documentos.Documento) = Pagamento.Tipo and IdFornecedor = " & CodigoSql & " and Pagamento is not null order by Vencimento desc"
                    VerificarDataGridviewFinanceiro()
                    TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=" & CodigoSql & " and Pagamento is not null")
                Else
                    ' The Access form of the test is not isnull(...), where SQL Server uses is not
                    ' null.
                    Sql = "select NumeroTitulo as [Número Titulo], Documentos.Descrição as [Documento], Emissao as [Emissão], " & _
                    " Format(Valor, '###,##0.00') as [Valor], Vencimento, Pagamento, Format(Desconto, '###,##0.00') as [Desconto], " & _
                    "Format(Acrescimo, '###,##0.00') as [Acrescimo], Banco, Agencia, Conta, CCusto as [Custo], " & _
                    " OBS from Pagamento, Documentos where Val(Documentos.Documento) = Pagamento.Tipo and IdFornecedor = " & CodigoSql & " and not isnull(Pagamento) order by Vencimento desc"
                    VerificarDataGridviewFinanceiro()
                    TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=" & CodigoSql & " and not isnull(Pagamento)")
                End If

        End Select

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Callers must set Sql first, because it is copied into MySql and run against the shared
    ''' Conexao. Each call replaces da and Ds and rebinds DataFicha.
    ''' </summary>
    Private Sub VerificarDataGridviewFinanceiro()
        ' Clearing the source first makes the grid drop its old columns and regenerate them from
        ' the new table.
        DataFicha.DataSource = Nothing
        MySql = Sql

        da = New OleDbDataAdapter(MySql, Conexao)
        Ds = New DataSet
        da.Fill(Ds, "Pagamento")

        DataFicha.DataSource = Ds.Tables("Pagamento")


        With DataFicha.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With

        DataFicha.GridColor = Color.Red
        DataFicha.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataFicha.BackgroundColor = Color.LightGray
        DataFicha.DefaultCellStyle.SelectionBackColor = Color.Green
        DataFicha.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataFicha.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataFicha.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataFicha.AllowUserToResizeColumns = False
        DataFicha.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataFicha.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        With DataFicha.Columns(3)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataFicha.Columns(6)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        With DataFicha.Columns(7)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        ' Index 12 is OBS in every query that reaches this method.
        DataFicha.Columns(12).Width = 400
    End Sub

    ''' <summary>
    ''' Runs a single-value SUM query and shows the result in LblSaldo. The connection is opened
    ''' only if closed and is closed by the reader or in the Finally block, so Conexao is left
    ''' closed for the next fill.
    ''' </summary>
    Private Sub TotalizarFinanceiro(ByVal sql As String)
        MySqlValorFicha = sql
        cmd = New OleDbCommand(MySqlValorFicha, Conexao)
        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            ' CloseConnection ties the connection's lifetime to the reader, so closing the reader
            ' also closes Conexao.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' SUM always yields one row, so Read succeeds even when no title matches; the value is
            ' then null and the Catch path applies.
            If MyDR.Read Then
                ' The lookup "total" finds the [Total] alias because column names match
                ' case-insensitively. Format uses the current culture's separators; under
                ' Brazilian settings, 1234.5 shows as 1.234,50.
                LblSaldo.Text = Format(MyDR.Item("total"), "###,##0.00")
            End If
        Catch ex As Exception
            ' Any failure, such as a null that cannot be formatted, shows
            ' zero instead of raising.
            LblSaldo.Text = "0,00"
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub

    'verificar para carregar dados nas tabs

    Public Sub tabcontrol2_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl2.Click
        ' Without a supplier code, nothing is loaded when the tab is clicked.
        If Trim(txtCodigo.Text) = "" Then Exit Sub

        Dim CodigoSql As String = CStr(Val(Trim(txtCodigo.Text)))

        Dim aba As String
        ' Only the tab named "TabFicha" triggers a load here; clicks on any other tab do nothing.
        aba = TabControl2.SelectedTab.Name

        If aba = "TabFicha" Then
            txtSaldoFicha.Text = "Todos"
            If TipoBcoDados = "SQL" Then
                Sql = "select NumeroTitulo as [Número Titulo], Documentos.Descrição as [Documento], convert(char,Emissao,103)  as [Emissão], "
                Sql = Sql & " convert(money,Valor) as [Valor],convert(char,Vencimento,103) as  Vencimento,convert(char,Pagamento,103) as  Pagamento,convert(money,Desconto) as [Desconto], convert(money,Acrescimo) as [Acrescimo],"
                Sql = Sql & " Banco, Agencia, Conta, CCusto as [Custo], "
                Sql = Sql & " OBS from Pagamento, Documentos where convert(int,Documentos.Documento) = Pagamento.Tipo and IdFornecedor = " & CodigoSql & " order by NumeroTitulo"
            Else
                Sql = "select NumeroTitulo as [Número Titulo], Documentos.Descrição as [Documento], Emissao as [Emissão], " & _
                " Format(Valor, '###,##0.00') as [Valor], Vencimento, Pagamento, Format(Desconto, '###,##0.00') as [Desconto], " & _
                "Format(Acrescimo, '###,##0.00') as [Acrescimo], Banco, Agencia, Conta, CCusto as [Custo], " & _
                " OBS from Pagamento, Documentos where Val(Documentos.Documento) = Pagamento.Tipo and IdFornecedor = " & CodigoSql & " order by NumeroTitulo"
            End If

            ' Sql must be assigned above before this call, which reads it; the total is computed
            ' afterwards.
            VerificarDataGridviewFinanceiro()
            TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor = " & CodigoSql)

        End If


    End Sub

    'Funcao do enter como tab
    Private Sub txtFantasia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFantasia.KeyPress
        ' Character 13 is the Enter key; sending Tab moves focus to the next control in the tab
        ' order.
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtComplemento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtComplemento.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtBairro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBairro.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtContato_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtContato.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtRamal1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRamal1.KeyPress
        ' SoNumeros receives the key code, and a returned 0 marks the key as rejected, so Handled
        ' keeps it out of the box.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' The Enter test runs after the numeric filter, whatever SoNumeros returned, so Enter
        ' still moves focus.
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtRamal2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRamal2.KeyPress
        ' The second extension box follows the same digit-only rule as the first.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' The e-mail and site boxes only get the Enter-to-Tab behaviour, with no character filter.
    ''' </summary>
    Private Sub txtEmail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmail.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtSite_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSite.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub


End Class
