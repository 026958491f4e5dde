' Shows payable titles from the Pagamento table in the DataFicha grid with a running total. It
' also builds statements and cash-flow projections for one ledger account by refilling the
' FluxoCaixa table from Pagamento and Recebimento rows. Nearly every control change ends in
' Button1.PerformClick, and Button1's handler picks the mode: statement, cash flow, batch change
' of selected rows, or filtered listing. Each query exists in two dialects chosen by TipoBcoDados.
' Methods pass state through shared variables such as ws_filtro, MySql, SaldoAnterior and
' DataSaldo, so VerificarSaldo must run before either statement builder.
Imports System.Data.Oledb

''' <summary>
''' Form whose single grid, DataFicha, serves four views. Each view rebinds DataSource and then sets
''' column widths and formats by position, so the column order of each SELECT is part of the screen
''' layout and of the PDF report.
''' </summary>
Public Class FichaFinanceira
    ''' <summary>
    ''' Business object used by the statement builders. ExecutarConsulta runs the FluxoCaixa deletes
    ''' and inserts, and ExecutarConsultaleitura runs the sum queries. Both return a Boolean, and a
    ''' False result makes the builder stop where it is.
    ''' </summary>
    Dim OPagamento As New BLL.Pagamentos
    Dim Pagamento As New model.Pagamentos
    ''' <summary>
    ''' Set True for the whole of Load, so the SelectedIndexChanged and CheckedChanged events raised
    ''' while combos are filled reach Button1 but leave at its first line instead of running
    ''' queries.
    ''' </summary>
    Dim Carrega As Boolean
    ''' <summary>
    ''' Path of the last PDF written by Button4, kept without the .pdf extension.
    ''' </summary>
    Dim arquivo As String
    ''' <summary>
    ''' Company lookup used by Button4 to print the company name, address and phone in the report
    ''' header; the record lands in empresas on every report.
    ''' </summary>
    Dim oempresa As New BLL.Empresa
    Dim empresas As New Model.Empresa

    ''' <summary>
    ''' Runs however the form is closed. When Tela is still empty, meaning the form was not left
    ''' through a grid double-click, and the Pagamentos form already has a document number, supplier
    ''' code and supplier name, txtNumDoc on that form is disabled. Otherwise nothing changes.
    ''' </summary>
    Private Sub FichaFinanceira_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Tela = "" And Trim(Pagamentos.txtNumDoc.Text) <> "" And Trim(Pagamentos.txtCodigo.Text) <> "" And Trim(Pagamentos.txtFornecedor.Text) <> "" Then 'no caso de chamar da tela cadastrou pagamento, incluir não atualizar dados ao fechar pelo X do formulario
            Pagamentos.txtNumDoc.Enabled = False
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Prepares the form: fills the two fixed combos, binds the active ledger accounts, enables the
    ''' statement controls only for users with the "Extrato de Contas" permission, and switches to
    ''' the plain-filter mode, all with Carrega set.
    ''' </summary>
    Private Sub FichaFinanceira_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid double-click sets Tela to "DoisCliques". Clearing it here makes FormClosing
        ' treat a fresh opening as not coming from a double-click.
        Tela = ""
        Carrega = True
        ' These texts are compared literally in VerificarDataGridviewFinanceiro
        ' (txtSaldoFicha.Text = "À Vencer" and so on), so renaming an item means changing those
        ' comparisons too.
        txtSaldoFicha.Items.Clear()
        txtSaldoFicha.Items.Add("À Vencer")
        txtSaldoFicha.Items.Add("Em Aberto")
        txtSaldoFicha.Items.Add("Mensal")
        txtSaldoFicha.Items.Add("Pagos")
        txtSaldoFicha.Items.Add("Todos")
        txtSaldoFicha.Items.Add("Vencidos")
        ' The three entries choose which date column the period filter uses in
        ' VerificarDataGridviewFinanceiro: vencimento, pagamento or Emissao.
        ComboPeríodo.Items.Clear()
        ComboPeríodo.Items.Add("Vencimento")
        ComboPeríodo.Items.Add("Pagamento")
        ComboPeríodo.Items.Add("Emissão")
        'Combo conttábil
        MySql2 = " select código, descrição from contacontabil where ativo=1 order by descrição"
        ' The query in MySql2 lists only active accounts (ativo=1), sorted by description. The
        ' statement code later reads ComboContaContabil.SelectedValue, which is the código column
        ' bound below.
        Dim dt As New DataTable
        Conexao = New OleDbConnection(ConnectionString) ' open connection
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        Dim da As OleDbDataAdapter = New OleDbDataAdapter(MySql2, Conexao)
        da.Fill(dt)
        ' Binding DataSource can change the selected index and raise SelectedIndexChanged. That
        ' event goes through Button1 and stops at the Carrega check.
        ComboContaContabil.DataSource = dt
        ComboContaContabil.DisplayMember = "descrição"
        ComboContaContabil.ValueMember = "código"
        ComboContaContabil.Text = ""
        dt = Nothing
        ' With no account selected, the statement and cash-flow modes do nothing until the user
        ' picks one.
        ComboContaContabil.SelectedIndex = -1
        ' The statement, cash-flow and account controls are only enabled here, and only when the
        ' permission check passes.
        If Pagamentos.VerificarPermissão("Extrato de Contas") = True Then
            checkExtrato.Enabled = True
            CheckFluxo.Enabled = True
            ComboContaContabil.Enabled = True
        End If
        ' Changing this check raises FiltrarSeleção_CheckedChanged_1, which clears the combos and
        ' leaves txtSaldoFicha as the only enabled filter.
        FiltrarSeleção.Checked = True
        checkExtrato.Checked = False
        CheckFluxo.Checked = False
        ' From here on, combo and check changes trigger queries through Button1.
        Carrega = False
    End Sub

    ''' <summary>
    ''' Sums Pagamento.valor for the chosen status through TotalizarFinanceiro. The sum is narrowed
    ''' to the supplier code on the Pagamentos form when that field is not blank. The grid is then
    ''' reloaded by VerificarDataGridviewFinanceiro.
    ''' </summary>
    Private Sub txtSaldoFicha_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim msaldoficha As String
        Me.Cursor = Cursors.WaitCursor ' aguarde
        msaldoficha = txtSaldoFicha.SelectedItem.ToString
        Select Case msaldoficha
            Case "Todos"
                If TipoBcoDados = "SQL" Then
                    ws_filtro = " "

                    TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento ")

                Else
                    ws_filtro = " "
                    If Trim(Pagamentos.txtCodigo.Text) = "" Then
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento  ")
                    Else
                        ' OleDb binds the single ? by position, so the trimmed supplier code is
                        ' passed through the two-argument overload and becomes the IdFornecedor
                        ' value.
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=?", Trim(Pagamentos.txtCodigo.Text))
                    End If

                End If

            Case "A Vencer"
                If TipoBcoDados = "SQL" Then
                    ws_filtro = " and Vencimento >= '" & Today & "'"
                    If Trim(Pagamentos.txtCodigo.Text) = "" Then
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where Vencimento >= '" & Today & "'")
                    Else
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=? and Vencimento >= '" & Today & "'", Trim(Pagamentos.txtCodigo.Text))
                    End If
                Else
                    ws_filtro = " and Vencimento >= #" & Format(Today, "MM-dd-yyyy") & "# "
                    If Trim(Pagamentos.txtCodigo.Text) = "" Then
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where  Vencimento >= #" & Format(Today, "MM-dd-yyyy") & "#")
                    Else
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=? and Vencimento >= #" & Format(Today, "MM-dd-yyyy") & "#", Trim(Pagamentos.txtCodigo.Text))
                    End If
                End If

            Case "Vencidos"
                If TipoBcoDados = "SQL" Then

                    ws_filtro = " and Vencimento < '" & Today & "' and pagamento is null"
                    If Trim(Pagamentos.txtCodigo.Text) = "" Then
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where Vencimento < '" & Today & "' and pagamento is null ")
                    Else
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=? and Vencimento < '" & Today & "' and pagamento is null ", Trim(Pagamentos.txtCodigo.Text))
                    End If

                Else
                    ws_filtro = " and Vencimento < #" & Format(Today, "MM-dd-yyyy") & "# and pagamento is null "
                    If Trim(Pagamentos.txtCodigo.Text) = "" Then
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where Vencimento < #" & Format(Today, "MM-dd-yyyy") & "# and pagamento is null")
                    Else
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=? and Vencimento < #" & Format(Today, "MM-dd-yyyy") & "# and  pagamento is null", Trim(Pagamentos.txtCodigo.Text))
                    End If
                End If

            Case "Pagos"
                If TipoBcoDados = "SQL" Then
                    ws_filtro = " and not Pagamento is null"
                    If Trim(Pagamentos.txtCodigo.Text) = "" Then
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where not Pagamento is null ")
                    Else
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=? and not Pagamento is null ", Trim(Pagamentos.txtCodigo.Text))
                    End If

                Else
                    ws_filtro = " and not isnull(Pagamento)"
                    If Trim(Pagamentos.txtCodigo.Text) = "" Then
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where  not isnull(Pagamento)")
                    Else
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=? not isnull(Pagamento)", Trim(Pagamentos.txtCodigo.Text))
                    End If
                End If

            Case "Em Aberto"
                If TipoBcoDados = "SQL" Then
                    ws_filtro = " and Pagamento is null"
                    If Trim(Pagamentos.txtCodigo.Text) = "" Then
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where  Pagamento is null ")
                    Else
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=? and  Pagamento is null ", Trim(Pagamentos.txtCodigo.Text))
                    End If
                Else
                    ws_filtro = " and  isnull(Pagamento)"
                    If Trim(Pagamentos.txtCodigo.Text) = "" Then
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where   isnull(Pagamento)")
                    Else
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=?  isnull(Pagamento)", Trim(Pagamentos.txtCodigo.Text))
                    End If
                End If


            Case "Mensal"
                If TipoBcoDados = "SQL" Then
                    ws_filtro = "  and vencimento <='" & Today.AddDays(30) & " and Pagamento is null "
                    If Trim(Pagamentos.txtCodigo.Text) = "" Then
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where  Pagamento is null  and vencimento <='" & Today.AddDays(30))
                    Else
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=? and  Pagamento is null  and vencimento <='" & Today.AddDays(30), Trim(Pagamentos.txtCodigo.Text))
                    End If
                Else
                    ws_filtro = "  and vencimento <='" & Today.AddDays(30) & " and Pagamento is null"
                    If Trim(Pagamentos.txtCodigo.Text) = "" Then
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where   isnull(Pagamento)  and vencimento <='" & Today.AddDays(30))
                    Else
                        TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where IdFornecedor=?  isnull(Pagamento)  and vencimento <='" & Today.AddDays(30), Trim(Pagamentos.txtCodigo.Text))
                    End If
                End If

        End Select

        Sql = "select IdFornecedor as Fornecedor,forn_razao as Nome, NumeroTitulo as [Número Titulo], Documentos.Descrição as [Documento], Emissao as [Emissão], "
        If TipoBcoDados = "SQL" Then
            Sql = Sql & " Convert(money, Valor) as Valor,convert(date,Vencimento,104) as Vencimento,convert(date,Pagamento,104) as Pagamento, Convert(money, Desconto) as Desconto, ValidadeDesconto as [Validade Desconto],"
            Sql = Sql & " Format(Acrescimo, '###,##0.00') as [Acrescimo],NumTitulo  as [Titulo], Banco, Agencia, Conta, CCusto as [Custo],OBS "
            Sql = Sql & " from Pagamento, Documentos,fornecedores "
            Sql = Sql & " where Documentos.Documento = Pagamento.Tipo "

        Else
            Sql = Sql & " Format(Valor, '###,##0.00') as [Valor], Vencimento, Pagamento, Format(Desconto, '###,##0.00') as [Desconto], ValidadeDesconto as [Validade Desconto],"
            Sql = Sql & " Format(Acrescimo, '###,##0.00') as [Acrescimo],NumTitulo  as [Titulo], Banco, Agencia, Conta, CCusto as [Custo],OBS "
            Sql = Sql & " from Pagamento, Documentos,fornecedores "
            Sql = Sql & " where val(Documentos.Documento) = Pagamento.Tipo "

        End If
        ' A supplier code on the Pagamentos form restricts the rows to that supplier. When it is
        ' blank, the condition only joins Pagamento to fornecedores, so the titles of every
        ' supplier are kept.
        If Trim(Pagamentos.txtCodigo.Text) <> "" Then
            Sql = Sql & " and idfornecedor=" & Trim(Pagamentos.txtCodigo.Text)

        Else
            'liberar todos os titulos do select acima, ou seja de todos os fornecedores
            Sql = Sql & " and idfornecedor=forn_codigo "

        End If
        Sql = Sql & ws_filtro & " order by vencimento asc  "
        VerificarDataGridviewFinanceiro()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads the payable-titles grid. The shared ws_filtro is built in two layers: a date range on
    ''' the column named by ComboPeríodo when FiltrarPeríodo is checked, then a status condition
    ''' from txtSaldoFicha. LblSaldo is refreshed with the matching sum after each layer. Finally
    ''' one SELECT joining Pagamento, Fornecedores and Documentos runs with the filter appended, and
    ''' LblSaldo shows the last sum computed.
    ''' </summary>
    Private Sub VerificarDataGridviewFinanceiro()
        Dim dr As DataGridViewRow
        Dim securityLevel As String
        Dim dia As String
        LblSaldo.Visible = True
        ' ws_filtro is shared with other methods. Emptying it here means each run builds its
        ' filter only from the current control values.
        ws_filtro = ""
        ' dia is today's date as literal text for the status filters. The SQL dialect uses
        ' ConverteDataSQL's form. For the other dialect, the first two fields of the date's text
        ' are swapped, which turns a dd/MM/yyyy string into MM/dd/yyyy for a #…# literal.
        If TipoBcoDados = "SQL" Then
            dia = ConverteDataSQL(Date.Now)
        Else
            dia = Mid(Date.Now, 4, 2) & "/" & Mid(Date.Now, 1, 2) & "/" & Mid(Date.Now, 7, 4)
        End If

        Me.Cursor = Cursors.WaitCursor ' aguarde
        ' Period mode takes the range from PeríodoInicial and PeríodoFinal, both ends included, on
        ' the column chosen in ComboPeríodo. With ComboPeríodo blank no case matches and ws_filtro
        ' stays empty.
        If FiltrarPeríodo.Checked = True Then
            securityLevel = ComboPeríodo.Text
            Select Case securityLevel
                Case "Pagamento"
                    If TipoBcoDados = "SQL" Then

                        ' The SQL dialect gets quoted dates from ConverteDataSQL. The other
                        ' dialect gets #MM-dd-yyyy# literals, month first whatever the machine's
                        ' culture.
                        ws_filtro = " and pagamento >='" & ConverteDataSQL(PeríodoInicial.Value) & "' and pagamento <='" & ConverteDataSQL(PeríodoFinal.Value) & "'"
                    Else
                        ws_filtro = " and pagamento >=#" & Format(PeríodoInicial.Value, "MM-dd-yyyy") & "# and pagamento <=#" & Format(PeríodoFinal.Value, "MM-dd-yyyy") & "# "
                    End If
                    ' The sum runs over Pagamento alone with the same ws_filtro. The valor <> 0
                    ' prefix gives the appended " and …" fragments a WHERE clause to follow.
                    TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where valor <> 0 " & ws_filtro)
                Case "Vencimento"
                    If TipoBcoDados = "SQL" Then

                        ws_filtro = " and vencimento >='" & ConverteDataSQL(PeríodoInicial.Value) & "' and vencimento <='" & ConverteDataSQL(PeríodoFinal.Value) & "'"
                    Else
                        ws_filtro = " and vencimento >=#" & Format(PeríodoInicial.Value, "MM-dd-yyyy") & "# and vencimento <=#" & Format(PeríodoFinal.Value, "MM-dd-yyyy") & "# "
                    End If
                    TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where valor <> 0 " & ws_filtro)

                Case "Emissão"
                    If TipoBcoDados = "SQL" Then
                        ws_filtro = " and Emissao >='" & ConverteDataSQL(PeríodoInicial.Value) & "' and Emissao <='" & ConverteDataSQL(PeríodoFinal.Value) & "'"
                    Else
                        ws_filtro = " and Emissao >=#" & Format(PeríodoInicial.Value, "MM-dd-yyyy") & "# and Emissao <=#" & Format(PeríodoFinal.Value, "MM-dd-yyyy") & "# "
                    End If
                    TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where valor <> 0 " & ws_filtro)
            End Select
            ' The status conditions below are appended with AND. In period mode a title must
            ' therefore meet both the date range and the status, and each block refreshes LblSaldo
            ' again.
            If txtSaldoFicha.Text = "À Vencer" Then ' filtros acima acrescidos de
                If TipoBcoDados = "SQL" Then
                    ws_filtro = ws_filtro & " and Vencimento >= '" & dia & "' and Pagamento is null"
                Else
                    ws_filtro = ws_filtro & " and Vencimento >= #" & dia & "# and isnull(Pagamento)"
                End If
                TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where  valor <> 0 " & ws_filtro)
            End If

            If txtSaldoFicha.Text = "Vencidos" Then ' filtros acima acrescidos de
                If TipoBcoDados = "SQL" Then
                    ws_filtro = ws_filtro & " and Vencimento < '" & dia & "' and Pagamento =null"
                Else
                    ws_filtro = ws_filtro & " and Vencimento < #" & dia & "# and isnull(Pagamento)"
                End If
                TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where valor <> 0 " & ws_filtro)

            End If

            If txtSaldoFicha.Text = "Todos" Then
                TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where valor>0 " & ws_filtro)
            End If
            If txtSaldoFicha.Text = "Em Aberto" Then
                If TipoBcoDados = "SQL" Then
                    ws_filtro = ws_filtro & "  and  Pagamento=null and vencimento <='" & Today.AddDays(30) & "'"
                Else
                    ws_filtro = ws_filtro & "  and  isnull(Pagamento) and vencimento <='" & Today.AddDays(30) & "'"
                End If
                TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where valor <> 0 " & ws_filtro)
            End If

            If txtSaldoFicha.Text = "Mensal" Then
                If TipoBcoDados = "SQL" Then
                    ws_filtro = ws_filtro & "  and  Pagamento=null "
                Else
                    ws_filtro = ws_filtro & "  and  isnull(Pagamento) "
                End If
                TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where valor <> 0 " & ws_filtro)
            End If
            If txtSaldoFicha.Text = "Pagos" Then
                If TipoBcoDados = "SQL" Then
                    ws_filtro = ws_filtro & "  and not Pagamento=null "
                Else
                    ws_filtro = ws_filtro & "  and not isnull(Pagamento) "
                End If
                TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where valor <> 0 " & ws_filtro)
            End If

        Else
            ' Selection mode has no date range. ws_filtro is built only from the status condition,
            ' starting from the empty string set at the top of the method.
            If txtSaldoFicha.Text = "À Vencer" Then
                If TipoBcoDados = "SQL" Then
                    ' À Vencer keeps unpaid titles (no Pagamento date) due today or later.
                    ' Vencidos below keeps unpaid titles due before today, so together they cover
                    ' every unpaid title.
                    ws_filtro = ws_filtro & " and Vencimento >='" & dia & "'  and Pagamento is null"
                Else
                    ws_filtro = ws_filtro & " and Vencimento >= #" & dia & "# and isnull(Pagamento)"
                End If
                TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where valor <> 0 " & ws_filtro)
            End If

            If txtSaldoFicha.Text = "Vencidos" Then
                'Caso um titulo já estiver sido pago com alguma data, esta data devera ser apagada para não consta no saldo
                If TipoBcoDados = "SQL" Then
                    ws_filtro = ws_filtro & " and Vencimento < '" & dia & "' and Pagamento is null"
                Else
                    ws_filtro = ws_filtro & " and Vencimento < #" & dia & "# and isnull(Pagamento)"
                End If
                TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where valor <> 0 " & ws_filtro)

            End If
            ' Pagos keeps titles with any Pagamento date; Em Aberto keeps those without one,
            ' whatever their due date.
            If txtSaldoFicha.Text = "Pagos" Then
                If TipoBcoDados = "SQL" Then
                    ws_filtro = ws_filtro & "  and not Pagamento is null "
                Else
                    ws_filtro = ws_filtro & "  and not isnull(Pagamento) "
                End If
                TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where valor <> 0 " & ws_filtro)

            End If
            If txtSaldoFicha.Text = "Todos" Then
                TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where valor <> 0 " & ws_filtro)
            End If
            If txtSaldoFicha.Text = "Em Aberto" Then
                If TipoBcoDados = "SQL" Then
                    ws_filtro = ws_filtro & "  and Pagamento is null "
                Else
                    ws_filtro = ws_filtro & "  and isnull(Pagamento) "
                End If
                TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where valor <> 0 " & ws_filtro)
            End If

            ' Mensal keeps unpaid titles due up to 30 days from today, including overdue ones,
            ' since there is no lower bound. The limit is Today.AddDays(30) converted to text in
            ' the machine's culture.
            If txtSaldoFicha.Text = "Mensal" Then
                If TipoBcoDados = "SQL" Then
                    ws_filtro = ws_filtro & "  and Pagamento is null and vencimento <='" & Today.AddDays(30) & "'"
                Else
                    ws_filtro = ws_filtro & "  and isnull(Pagamento) and vencimento <='" & Today.AddDays(30) & "'"
                End If
                TotalizarFinanceiro("select sum(valor) as [Total] from Pagamento where valor <> 0 " & ws_filtro)
            End If
        End If

        ' Grid query for the SQL dialect. Dates come back as dd/mm/yyyy text through convert(char,
        ' …, 103) and Valor as money. ws_filtro is appended right after the two join conditions,
        ' so every filter fragment must begin with " and".
        If TipoBcoDados = "SQL" Then
            MySql = "select Idfornecedor as Fornecedores,fornecedores.forn_razao as Nome, NumeroTitulo as [Número do Titulo], Documentos.Descrição as [Documento], convert(char,Emissao,103) as [Emissão], "
            MySql = MySql & " convert(money,Valor) as [Valor], convert(char, Vencimento,103) as Vencimento, convert(char,Pagamento,103) as Pagamento , NotaFiscal , Banco, Agencia,  CCusto as [Custo],Agendado,Autorizado,  "
            MySql = MySql & " OBS from Pagamento,Fornecedores, Documentos "
            MySql = MySql & " where (Documentos.Documento) = pagamento.Tipo and pagamento.idfornecedor=fornecedores.forn_codigo  " & ws_filtro
            If txtFiltro.Text.Trim <> "" Then
                ' There are two ? placeholders, one per LIKE, so the adapter below adds the same
                ' %text% value twice; OleDb binds them by position.
                MySql = MySql & " and  ( fornecedores.forn_razao like ? or Numerotitulo like ? )"
            End If
            ' Rows are ordered by vencimento converted to a date, earliest first.
            MySql = MySql & " order by CONVERT(DATE, vencimento)  "

        Else
            'Soma outros dados
            MySql = "select Idfornecedor as Fornecedores,fornecedores.forn_razao as Nome, NumeroTitulo as [Número do Titulo], Documentos.Descrição as [Documento], Emissao as [Emissão], "
            ' The other dialect formats Valor as text with Format(), keeps the stored date
            ' columns, joins through Val() on Documentos.Documento, and has a single LIKE on the
            ' supplier name.
            MySql = MySql & " Format(Valor, '###,##0.00') as [Valor], Vencimento, Pagamento,  NotaFiscal , Banco, Agencia,  CCusto as [Custo],Agendado,Autorizado, "
            MySql = MySql & " OBS from Pagamento,Fornecedores, Documentos where Val(Documentos.Documento) = pagamento.Tipo and pagamento.idfornecedor=fornecedores.forn_codigo  " & ws_filtro
            If txtFiltro.Text.Trim <> "" Then
                MySql = MySql & " and  fornecedores.forn_razao like ?"
            End If
            MySql = MySql & " order by Vencimento "

        End If

        ' Unbinding first lets the grid drop the old columns before the new table is bound; the
        ' column sets differ between views.
        DataFicha.DataSource = Nothing
        Conexao = New OleDbConnection(ConnectionString)
        ' The connection is handed to the adapter closed. Fill opens it for the query and closes
        ' it again.
        da = New OleDbDataAdapter(MySql, Conexao)
        If txtFiltro.Text.Trim <> "" Then
            da.SelectCommand.Parameters.AddWithValue("?", "%" & txtFiltro.Text.Trim & "%")
            ' Only the SQL text has the second placeholder, for Numerotitulo, so the duplicate
            ' value is added only in that dialect.
            If TipoBcoDados = "SQL" Then
                da.SelectCommand.Parameters.AddWithValue("?", "%" & txtFiltro.Text.Trim & "%")
            End If
        End If
        ds = New DataSet
        ' ds and da are shared variables. The filled table is named Pagamento and bound straight
        ' to the grid.
        da.Fill(ds, "Pagamento")
        DataFicha.DataSource = ds.Tables("Pagamento")
        '' formtar data grid
        Dim rowTemplate As DataGridViewRow = DataFicha.RowTemplate
        ' This styling block is repeated in each grid builder because each one rebinds DataFicha
        ' to a table of a different shape.
        rowTemplate.Height = 20
        rowTemplate.MinimumHeight = 20
        DataFicha.GridColor = Color.Red
        ' linha vermelha seprarando as colunas
        DataFicha.CellBorderStyle = DataGridViewCellBorderStyle.None
        'cor intenra do DataGrid tela de fundo
        DataFicha.BackgroundColor = Color.LightGray
        'na da linha selecionada
        DataFicha.DefaultCellStyle.SelectionBackColor = Color.Green
        DataFicha.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataFicha.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataFicha.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataFicha.AllowUserToResizeColumns = False 'impede dos usuários modificarem a largura das colunas
        ' cor da fundo da Datagrid 
        DataFicha.RowsDefaultCellStyle.BackColor = Color.Bisque
        'cor intermediaria
        DataFicha.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        'dimencionar largura das colunas
        DataFicha.Columns(0).Width = 65
        ' Widths and formats are set by position and must follow the SELECT order above: 0
        ' supplier code, 1 name, 2 title number, 3 document, 4 issue date, 5 Valor, 6 due date, 7
        ' payment date, 8 invoice, 9 bank, 10 branch, 11 cost centre. Later columns are addressed
        ' by name.
        DataFicha.Columns(1).Width = 300
        DataFicha.Columns(2).Width = 120
        DataFicha.Columns(3).Width = 90
        DataFicha.Columns(4).Width = 80
        DataFicha.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataFicha.Columns(5).Width = 120
        ' An N2 format only changes numeric cells. In the other dialect Valor already arrives as
        ' text from Format() and is shown as it is.
        DataFicha.Columns(5).DefaultCellStyle.Format = "N2"
        DataFicha.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
        DataFicha.Columns(6).Width = 80
        ' The dd/MM/yyyy format likewise applies only when the cell holds a date value rather than
        ' text.
        DataFicha.Columns(6).DefaultCellStyle.Format = "dd/MM/yyyy"
        DataFicha.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataFicha.Columns(7).Width = 80
        DataFicha.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataFicha.Columns(8).Width = 80
        DataFicha.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataFicha.Columns(9).Width = 65
        DataFicha.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataFicha.Columns(10).Width = 65
        DataFicha.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataFicha.Columns(11).Width = 50
        'se agendado alterar cor
        DataFicha.Columns("agendado").Width = 80
        DataFicha.Columns("Autorizado").Width = 80
        DataFicha.Columns("Obs").Width = 400
        ' Unpaid rows are tinted. A Pagamento cell that is DBNull prints as an empty string. If
        ' such a row was due before today it turns Salmon, and if it is due exactly today it turns
        ' Khaki. Paid rows keep the alternating colours.
        For Each dr In DataFicha.Rows
            'Se estiver vazio (nao foi baixado seja pago ou recebido)
            If dr.Cells("pagamento").Value.ToString = "" Then
                If dr.Cells("vencimento").Value < Today Then
                    DataFicha.Rows(dr.Index).DefaultCellStyle.BackColor = Color.Salmon
                End If
                If dr.Cells("vencimento").Value = Today Then
                    DataFicha.Rows(dr.Index).DefaultCellStyle.BackColor = Color.Khaki
                End If
            End If
        Next
        ' Only the reference is dropped here; Fill has already closed the connection.
        Conexao = Nothing ' release connection object


        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds the account statement for ComboContaContabil over the chosen period. First it rolls
    ''' SaldoAnterior forward from DataSaldo to the day before PeríodoInicial, adding the gap's
    ''' receipts and subtracting its payments. It then empties FluxoCaixa, writes one Saldo Anterior
    ''' row, copies the payments and receipts paid inside the period, and shows FluxoCaixa with a
    ''' running balance worked out row by row. Any step returning False ends the method, leaving
    ''' FluxoCaixa however far it got.
    ''' </summary>
    Private Sub VerificarDataGridviewExtrato()
        Dim valor, Desembolso As Decimal
        Dim dia As String
        Dim datadia As String
        Dim DataAnterior As Date
        Dim DataInicial As String
        Dim saldo As String = ""
        valor = 0
        Desembolso = 0
        ws_filtro = ""
        If TipoBcoDados = "SQL" Then
            dia = ConverteDataSQL(Today.ToShortDateString)
        Else
            dia = Mid(Date.Now, 4, 2) & "/" & Mid(Date.Now, 1, 2) & "/" & Mid(Date.Now, 7, 4)
        End If
        Me.Cursor = Cursors.WaitCursor ' aguarde
        ' The roll-forward runs only when the period starts more than one day after DataSaldo.
        ' Example: a balance dated day 10 and a period from day 15 gives a difference of 5, so
        ' days 11 through 14 are summed. A period from day 11 gives 1, and the stored balance is
        ' used as it is.
        If DateDiff(DateInterval.Day, DataSaldo, PeríodoInicial.Value) > 1 Then
            If TipoBcoDados = "SQL" Then
                ' DataInicial is the first day not covered by the stored balance, DataSaldo plus
                ' one.
                DataInicial = DateAdd(DateInterval.Day, 1, DataSaldo)
                DataInicial = ConverteDataSQL(DataInicial)
            Else
                Dim data As Date
                data = DateAdd(DateInterval.Day, 1, DataSaldo)
                DataInicial = Format(data, "MM-dd-yyyy")

            End If

            ' DataAnterior is the day before the period starts, the last day of the gap.
            DataAnterior = DateAdd(DateInterval.Day, -1, PeríodoInicial.Value)
            Dim DataAnterior1 As String
            If TipoBcoDados = "SQL" Then
                datadia = ConverteDataSQL(DataAnterior)
                DataAnterior1 = ConverteDataSQL(DataAnterior)
            Else
                ' The other dialect builds month/day/year text with a padded month and an unpadded
                ' day; for example, month 3 day 5 gives 03/5/ followed by the year.
                datadia = Format(DataAnterior.Month, "00") & "/" & DataAnterior.Day & "/" & DataAnterior.Year
                DataAnterior = Mid(DataAnterior, 1, 2) & "/" & Mid(DataAnterior, 4, 2) & "/" & Mid(DataAnterior, 7, 4)
            End If

            If TipoBcoDados = "SQL" Then
                ' Payments in the gap are the rows with a payment date from DataInicial to datadia
                ' for the chosen account, both ends included.
                Sql = "select sum(valor) as resultado from pagamento where pagamento >= " & " '" & DataInicial & "'" & " and pagamento <= '" & datadia & "' and contacontabil=" & "'" & ComboContaContabil.SelectedValue & "'"
            Else
                Sql = "select sum(valor) as resultado from pagamento where pagamento between " & " #" & DataInicial & "#" & " and #" & datadia & "# and contacontabil=" & "'" & ComboContaContabil.SelectedValue & "'"
            End If

            ' After a True return the sum is read from the shared Resultado. Only a positive sum
            ' is kept, so a gap with no payments leaves Desembolso at zero.
            If OPagamento.ExecutarConsultaleitura(Sql) = False Then
                Exit Sub
            Else
                If Resultado > 0 Then
                    Desembolso = Resultado
                End If
            End If

            If TipoBcoDados = "SQL" Then
                ' Receipts use the same date window, but the account column in recebimento is
                ' CONTABIL rather than contacontabil.
                Sql = "select sum(valor) as resultado from recebimento where pagamento >= " & " '" & DataInicial & "'" & " and pagamento <= '" & datadia & "' AND CONTABIL=" & "'" & ComboContaContabil.SelectedValue & "'"
            Else
                Sql = "select sum(valor) as resultado from recebimento where pagamento between " & " #" & DataInicial & "#" & " and #" & datadia & "# AND CONTABIL=" & "'" & ComboContaContabil.SelectedValue & "'"
            End If

            If OPagamento.ExecutarConsultaleitura(Sql) = False Then

                Exit Sub
            Else
                If Resultado > 0 Then
                    valor = Resultado
                End If
            End If

            ' Receipts raise the balance and payments lower it. Example: 1000.00 stored, 300.00
            ' received and 200.00 paid in the gap gives 1100.00.
            SaldoAnterior = SaldoAnterior + valor - Desembolso

            ' DataSaldo moves to the day before the period. Mid keeps the first 10 characters of
            ' the date's text, which drops any time part. Only these in-memory values change; when
            ' VerificarSaldo reads the account row it overwrites both before the next run from
            ' Button1.
            DataSaldo = Mid(DateAdd(DateInterval.Day, -1, PeríodoInicial.Value), 1, 10)
        End If
        ' The gap totals are reset so valor and Desembolso can gather the period's credits and
        ' debits in the display loop.
        valor = 0
        Desembolso = 0
        If TipoBcoDados = "SQL" Then
            ' FluxoCaixa is a work table, emptied on every run and refilled below. The cash-flow
            ' view rebuilds the same table.
            If OPagamento.ExecutarConsulta("delete  from fluxocaixa") = False Then
                Exit Sub
            End If
        Else
            If OPagamento.ExecutarConsulta("delete * from fluxocaixa") = False Then
                Exit Sub
            End If
        End If

        ' Inclui linha saldo anterior em FluxoCaixa
        'se for nagativo tem que acrescentar uma linha falando que  saldo anterior é devedor

        If SaldoAnterior > 0 Then

            ' A positive carried balance is written as a credit on the opening row, with DataSaldo
            ' as its payment date.
            If TipoBcoDados = "SQL" Then
                saldo = CStr(SaldoAnterior)
                Sql = "INSERT INTO FluxoCaixa	(NumeroTitulo,idfornecedor,tipoconta,debito,credito,pagamento,Obs) "
                ' CStr uses the machine's decimal separator. Swapping ',' for '.' gives the SQL
                ' dialect a plain number, so 1234,56 becomes 1234.56.
                Sql = Sql & " values('Saldo Anterior',0,'R','0','" & saldo.Replace(",", ".") & "','" & DataSaldo & "','')"
            Else
                Sql = "INSERT INTO FluxoCaixa	(NumeroTitulo,idfornecedor,tipoconta,debito,credito,pagamento,Obs) "
                Sql = Sql & " values('Saldo Anterior',0,'R','0','" & SaldoAnterior & "','" & DataSaldo & "','')"

            End If
        Else
            ' A zero or negative balance goes in the debit column with its sign, so -500.00
            ' becomes debito -500.00. The display loop relies on that sign to choose the starting
            ' balance.
            If TipoBcoDados = "SQL" Then
                saldo = CStr(SaldoAnterior)
                Sql = "INSERT INTO FluxoCaixa	(NumeroTitulo,IdFornecedor,tipoconta,debito,credito,pagamento) "
                Sql = Sql & " values('Saldo Anterior',0,'R','" & saldo.Replace(",", ".") & "','0','" & DataSaldo & "')"
            Else
                Sql = "INSERT INTO FluxoCaixa	(NumeroTitulo,IdFornecedor,tipoconta,debito,credito,pagamento) "
                Sql = Sql & " values('Saldo Anterior',0,'R','" & SaldoAnterior & "','0','" & DataSaldo & "')"
            End If
        End If
        ' The opening row must be written before the period rows are copied; a failure stops here.
        If OPagamento.ExecutarConsulta(Sql) = False Then
            Exit Sub
        Else
            'coloca dados do mes
            'Pagamento saida do dinheiro
            'Recebimento entrada credito
            Sql = "INSERT INTO FluxoCaixa	(NumeroTitulo,IdFornecedor,nome,Tipo,tipoconta,Emissao,debito,credito,Vencimento,pagamento,obs) "
            ' Payments become debits: tipoconta gets 'P', Valor goes to debito and 0 to credito,
            ' and obs is cut to its first 100 characters.
            Sql = Sql & " select   numerotitulo,IdFornecedor,fornecedores.forn_razao,tipo,'P',Emissao,Valor,0,Vencimento,pagamento,"
            If TipoBcoDados = "SQL" Then
                Sql = Sql & "SUBSTRING(obs,1,100) from pagamento,fornecedores "
            Else
                Sql = Sql & "mid(obs,1,100) from pagamento,fornecedores "
            End If
            Sql = Sql & " where idfornecedor=fornecedores.forn_codigo   "
            ' Only payments posted to the selected ledger account are copied; SelectedValue is the
            ' código bound in Load.
            Sql = Sql & " and pagamento.contacontabil =" & "'" & ComboContaContabil.SelectedValue.ToString & "'"
            ' quando saldo é anterior =pagamentos,  -  recebimento Saldo é momento
            ' verificar datas
            If TipoBcoDados = "SQL" Then
                ' Statement rows are chosen by payment date, so only titles already paid inside
                ' the period appear.
                Sql = Sql & " and pagamento >=  " & "'" & ConverteDataSQL(PeríodoInicial.Value) & "'" & " and pagamento <= '" & ConverteDataSQL(PeríodoFinal.Value) & "'"
            Else
                ' The picker's value is turned into text and its first two fields are swapped, so
                ' a dd/MM/yyyy date becomes MM/dd/yyyy inside #…#. between includes both ends.
                Sql = Sql & " and pagamento between " & " #" & Mid(PeríodoInicial.Value, 4, 2) & "/" & Mid(PeríodoInicial.Value, 1, 2) & "/" & Mid(PeríodoInicial.Value, 7, 4) & "#" & " and #" & Mid(PeríodoFinal.Value, 4, 2) & "/" & Mid(PeríodoFinal.Value, 1, 2) & "/" & Mid(PeríodoFinal.Value, 7, 4) & "#"
            End If
            If OPagamento.ExecutarConsulta(Sql) = False Then
                Exit Sub
            Else
                ' This column list names credito before debito, so the same "Valor,0" select order
                ' puts Valor in credito. tipoconta gets 'R'.
                Sql = "INSERT INTO FluxoCaixa	(NumeroTitulo,IdFornecedor,nome,Tipo,tipoconta,Emissao,credito,debito,Vencimento,pagamento,obs) "
                ' The client code and company name go into the IdFornecedor and nome columns, so
                ' the grid's Código column holds supplier codes for payments and client codes for
                ' receipts.
                Sql = Sql & " select   numerotitulo,Idcliente,clientes.razaosocial,tipo,'R',Emissao,Valor,0,Vencimento,pagamento,"
                If TipoBcoDados = "SQL" Then
                    ' Receipt notes are cut to 50 characters; payment notes above are cut to 100.
                    Sql = Sql & "substring(obs,1,50) from recebimento,clientes"
                Else
                    Sql = Sql & "mid(obs,1,50) from recebimento,clientes"

                End If
                Sql = Sql & " where recebimento.idcliente = clientes.codigocliente   "
                Sql = Sql & " And recebimento.contabil =" & "'" & ComboContaContabil.SelectedValue.ToString & "'"
                'acrecitar os recebimentos
                'pagamentos - saida 
                ' quando saldo é anterior recebimentos + Saldo é momento
                If TipoBcoDados = "SQL" Then
                    Sql = Sql & " and pagamento >= '" & ConverteDataSQL(PeríodoInicial.Value) & "'  and pagamento <='" & ConverteDataSQL(PeríodoFinal.Value) & "'"
                Else
                    Sql = Sql & " and pagamento between " & " #" & Mid(PeríodoInicial.Value, 4, 2) & "/" & Mid(PeríodoInicial.Value, 1, 2) & "/" & Mid(PeríodoInicial.Value, 7, 4) & "#" & " and #" & Mid(PeríodoFinal.Value, 4, 2) & "/" & Mid(PeríodoFinal.Value, 1, 2) & "/" & Mid(PeríodoFinal.Value, 7, 4) & "#"
                End If
                If OPagamento.ExecutarConsulta(Sql) = False Then
                    Exit Sub
                Else
                    'verifica qual tabela do banco 
                    If TipoBcoDados = "SQL" Then
                        ' Statement display for the SQL dialect: payment dates as dd/mm/yyyy text,
                        ' amounts as money, ordered by the payment date converted back to a date.
                        ' The opening row sorts by DataSaldo, which after a roll-forward is the
                        ' day before the period.
                        MySql = "select Idfornecedor as Código, Nome, NumeroTitulo as [Número do Titulo], convert(char, pagamento,103) as Pagamento , "
                        MySql = MySql & " convert(money,debito) as Débito, convert(money,credito) as Crédito ,convert(money,Saldo) as  Saldo,Obs "
                        MySql = MySql & " from fluxocaixa "
                        If txtFiltro.Text.Trim <> "" Then
                            ' Both LIKE placeholders get the same %text% value below. The other
                            ' dialect filters on nome only and gets one value.
                            MySql = MySql & " where  ( nome like ? or Numerotitulo like ? )"
                        End If
                        MySql = MySql & " ORDER BY CONVERT(Date, PAGAMENTO) ASC"
                    Else
                        MySql = "select Idfornecedor as Código, Nome, NumeroTitulo as [Número do Titulo],  pagamento , "
                        MySql = MySql & " Format(debito, '#####0.00') as Débito, Format(credito, '#####0.00') as Crédito ,Format(Saldo, '#####0.00') as  Saldo,Obs "
                        MySql = MySql & " from fluxocaixa "
                        If txtFiltro.Text.Trim <> "" Then
                            MySql = MySql & " where nome like ?"
                        End If
                        MySql = MySql & " order by pagamento asc "
                    End If
                    DataFicha.DataSource = Nothing
                    Conexao = New OleDbConnection(ConnectionString)
                    da = New OleDbDataAdapter(MySql, Conexao)
                    If txtFiltro.Text.Trim <> "" Then
                        da.SelectCommand.Parameters.AddWithValue("?", "%" & txtFiltro.Text.Trim & "%")
                        If TipoBcoDados = "SQL" Then
                            da.SelectCommand.Parameters.AddWithValue("?", "%" & txtFiltro.Text.Trim & "%")
                        End If
                    End If
                    ds = New DataSet
                    ' The table is named fluxocaixa and bound directly. The Saldo values it brings
                    ' are replaced row by row in the loop below.
                    da.Fill(ds, "fluxocaixa")
                    DataFicha.DataSource = ds.Tables("fluxocaixa")
                    '' formtar data grid
                    Dim rowTemplate As DataGridViewRow = DataFicha.RowTemplate

                    rowTemplate.Height = 20
                    rowTemplate.MinimumHeight = 20
                    DataFicha.GridColor = Color.Red
                    ' linha vermelha seprarando as colunas
                    DataFicha.CellBorderStyle = DataGridViewCellBorderStyle.None
                    'cor intenra do DataGrid tela de fundo
                    DataFicha.BackgroundColor = Color.LightGray
                    'na da linha selecionada
                    DataFicha.DefaultCellStyle.SelectionBackColor = Color.Green
                    DataFicha.DefaultCellStyle.SelectionForeColor = Color.Yellow
                    DataFicha.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                    DataFicha.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    'impede dos usuários modificarem a largura das colunas
                    DataFicha.AllowUserToResizeColumns = False
                    ' cor da fundo da Datagrid 
                    DataFicha.RowsDefaultCellStyle.BackColor = Color.Bisque
                    'cor intermediaria
                    DataFicha.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                    'dimencionar largura das colunas
                    DataFicha.Columns(0).Width = 50
                    ' Statement columns by position: 0 Código, 1 Nome, 2 title number, 3
                    ' Pagamento, 4 Débito, 5 Crédito, 6 Saldo. Button2 and the PDF report rely on
                    ' the same order and names.
                    DataFicha.Columns(1).Width = 350
                    DataFicha.Columns(2).Width = 200
                    DataFicha.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    DataFicha.Columns(3).Width = 90
                    DataFicha.Columns(4).Width = 90
                    DataFicha.Columns(4).DefaultCellStyle.Format = "N2"
                    DataFicha.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    DataFicha.Columns(5).Width = 90
                    DataFicha.Columns(5).DefaultCellStyle.Format = "N2"

                    DataFicha.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    DataFicha.Columns(6).Width = 90
                    DataFicha.Columns(6).DefaultCellStyle.Format = "N2"
                    DataFicha.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    DataFicha.Columns("obs").Width = 400
                    Conexao = Nothing ' release connection object
                    Me.Cursor = Cursors.Default
                    ' Running balance: vsaldo starts from the Saldo Anterior row, and each later
                    ' row adds its crédito and subtracts its débito. Meanwhile valor and
                    ' Desembolso total the period's credits and debits. Example: opening 1100.00,
                    ' then a credit of 50.00 gives 1150.00, then a debit of 30.00 gives 1120.00.
                    Dim dr As DataGridViewRow
                    Dim vsaldo As Decimal
                    vsaldo = 0
                    For Each dr In DataFicha.Rows


                        ' mesmo valor do saldo anterior
                        If DataFicha.Rows(dr.Index).Cells("Número do Titulo").Value.ToString = "Saldo Anterior" Then
                            ' The opening row holds a negative balance in débito and any other
                            ' balance in crédito, matching the inserts above. A débito below zero
                            ' is therefore taken as the starting balance, minus sign included.
                            If (DataFicha.Rows(dr.Index).Cells("débito").Value) < 0 Then
                                vsaldo = DataFicha.Rows(dr.Index).Cells("débito").Value
                            Else
                                vsaldo = DataFicha.Rows(dr.Index).Cells("crédito").Value
                            End If
                        Else ' se não eh o primeiro registro apos saldo anterior

                            ' DBNull amounts are skipped one at a time, so a row with only one
                            ' amount still counts that amount.
                            If IsDBNull(DataFicha.Rows(dr.Index).Cells("crédito").Value) = False Then

                                valor = valor + DataFicha.Rows(dr.Index).Cells("crédito").Value
                                'saldos
                                vsaldo = vsaldo + DataFicha.Rows(dr.Index).Cells("crédito").Value


                            End If
                            If IsDBNull(DataFicha.Rows(dr.Index).Cells("débito").Value) = False Then
                                Desembolso = Desembolso + DataFicha.Rows(dr.Index).Cells("débito").Value
                                'saldos
                                vsaldo = vsaldo - DataFicha.Rows(dr.Index).Cells("débito").Value


                            End If
                        End If
                        ' depois ler valor pegar e so alterar o texto 
                        DataFicha.Columns("Saldo").DefaultCellStyle.Format = "N2"
                        ' The running balance is written back into the Saldo cell as text.
                        ' FormatNumber follows the machine's culture and then every '.' is
                        ' removed. Under a culture that groups thousands with '.' and uses ',' for
                        ' decimals, 1120 becomes 1.120,00 and then 1120,00.
                        DataFicha.Rows(dr.Index).Cells("Saldo").Value = Replace(FormatNumber(vsaldo, 2), ".", "")

                    Next


                    ' Summary labels: the balance carried in, the period's total debits and
                    ' credits, and the final running balance.
                    Label8.Text = "Saldo Anterior: " & FormatNumber(SaldoAnterior, 2)
                    Label8.Visible = True
                    Label6.Text = "Débitos: " & FormatNumber(Desembolso, 2)
                    Label7.Text = "Créditos: " & FormatNumber(valor, 2)
                    Label6.Visible = True
                    Label7.Visible = True
                    LblSaldo.Visible = True
                    LblSaldo.Text = "Saldo Atual: " & FormatNumber(vsaldo, 2)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the cash-flow projection for the selected account. SaldoAnterior is rolled forward as
    ''' in the statement. FluxoCaixa then gets the opening row plus the payments and receipts that
    ''' are still unpaid and fall due inside the period, shown by due date with a running balance.
    ''' Unlike the statement, rows are picked by vencimento, and the obs column is left out.
    ''' </summary>
    Private Sub VerificarDataGridviewfluxo()
        Dim valor, Desembolso As Decimal
        Dim dia As String
        Dim DataAnterior As Date
        Dim DataInicial As String
        Dim saldo As String = ""
        valor = 0
        Desembolso = 0
        ws_filtro = ""
        If TipoBcoDados = "SQL" Then
            dia = ConverteDataSQL(Date.Now)
        Else
            dia = Mid(Date.Now, 4, 2) & "/" & Mid(Date.Now, 1, 2) & "/" & Mid(Date.Now, 7, 4)
        End If
        Me.Cursor = Cursors.WaitCursor ' aguarde
        ' Same roll-forward rule as the statement: it runs only when PeríodoInicial is more than
        ' one day after DataSaldo. Here dia is reused as the last day of the gap.
        If DateDiff(DateInterval.Day, DataSaldo, PeríodoInicial.Value) > 1 Then

            If TipoBcoDados = "SQL" Then
                DataInicial = DateAdd(DateInterval.Day, 1, DataSaldo)
                DataInicial = ConverteDataSQL(DataInicial)
            Else
                Dim data As Date
                data = DateAdd(DateInterval.Day, 1, DataSaldo)
                DataInicial = Format(data, "MM-dd-yyyy")

            End If

            DataAnterior = DateAdd(DateInterval.Day, -1, PeríodoInicial.Value)
            Dim DataAnterior1 As String
            If TipoBcoDados = "SQL" Then
                dia = ConverteDataSQL(DataAnterior)
                DataAnterior1 = ConverteDataSQL(DataAnterior)
            Else
                dia = Format(DataAnterior.Month, "00") & "/" & DataAnterior.Day & "/" & DataAnterior.Year
                DataAnterior = Mid(DataAnterior, 1, 2) & "/" & Mid(DataAnterior, 4, 2) & "/" & Mid(DataAnterior, 7, 4)
            End If

            If TipoBcoDados = "SQL" Then
                Sql = "select sum(valor) as resultado from pagamento where      pagamento >= '" & DataInicial & "'" & " and pagamento <= '" & dia & "' and contacontabil=" & "'" & ComboContaContabil.SelectedValue & "'"
            Else
                Sql = "select sum(valor) as resultado from pagamento where      pagamento between " & " #" & DataInicial & "#" & " and #" & dia & "# and contacontabil=" & "'" & ComboContaContabil.SelectedValue & "'"
            End If
            If OPagamento.ExecutarConsultaleitura(Sql) = False Then
                Exit Sub
            Else
                If Resultado > 0 Then
                    Desembolso = Resultado
                End If
            End If

            If TipoBcoDados = "SQL" Then
                Sql = "select sum(valor) as resultado from recebimento where     pagamento >= " & " '" & DataInicial & "'" & " and pagamento <= '" & dia & "' AND CONTABIL=" & "'" & ComboContaContabil.SelectedValue & "'"
            Else
                Sql = "select sum(valor) as resultado from recebimento where     pagamento between " & " #" & DataInicial & "#" & " and #" & dia & "# AND CONTABIL=" & "'" & ComboContaContabil.SelectedValue & "'"
            End If
            If OPagamento.ExecutarConsultaleitura(Sql) = False Then
                Exit Sub
            Else
                If Resultado > 0 Then
                    valor = Resultado
                End If
            End If
            ' Gap receipts add and gap payments subtract before the projection starts; example:
            ' 1000.00 + 300.00 − 200.00 = 1100.00.
            SaldoAnterior = SaldoAnterior + valor - Desembolso

            DataSaldo = Mid(DateAdd(DateInterval.Day, -1, PeríodoInicial.Value), 1, 10)
        End If

        valor = 0
        Desembolso = 0
        If TipoBcoDados = "SQL" Then
            If OPagamento.ExecutarConsulta("delete from fluxocaixa") = False Then
                Exit Sub
            End If
        Else
            If OPagamento.ExecutarConsulta("delete * from fluxocaixa") = False Then
                Exit Sub
            End If
        End If


        ' Inclui linha saldo anterior em FluxoCaixa


        If SaldoAnterior > 0 Then
            If TipoBcoDados = "SQL" Then
                saldo = CStr(SaldoAnterior)
                Sql = "INSERT INTO FluxoCaixa	(NumeroTitulo,idfornecedor,tipoconta,debito,credito,pagamento) "
                Sql = Sql & " values('Saldo Anterior',0,'R','0','" & saldo.Replace(",", ".") & "','" & DataSaldo & "')"
            Else
                ' In the other dialect the opening row's date goes in vencimento rather than
                ' pagamento; that is the column the grid below sorts by in that dialect.
                Sql = "INSERT INTO FluxoCaixa	(NumeroTitulo,idfornecedor,tipoconta,debito,credito,vencimento) "
                Sql = Sql & " values('Saldo Anterior',0,'R','0','" & SaldoAnterior & "','" & DataSaldo & "')"

            End If
        Else
            If TipoBcoDados = "SQL" Then
                saldo = CStr(SaldoAnterior)
                Sql = "INSERT INTO FluxoCaixa	(NumeroTitulo,IdFornecedor,tipoconta,debito,credito,pagamento) "
                Sql = Sql & " values('Saldo Anterior',0,'R','" & saldo.Replace(",", ".") & "','0','" & DataSaldo & "')"
            Else
                Sql = "INSERT INTO FluxoCaixa	(NumeroTitulo,IdFornecedor,tipoconta,debito,credito,vencimento) "
                Sql = Sql & " values('Saldo Anterior',0,'R','" & SaldoAnterior & "','0','" & DataSaldo & "')"
            End If
        End If

        ' The opening row must be written before the projected rows are copied.
        If OPagamento.ExecutarConsulta(Sql) = False Then
            Exit Sub
        End If
        'coloca dados do mes
        'Pagamento saida do dinheiro
        'Recebimento entrada credito
        Sql = "INSERT INTO FluxoCaixa (NumeroTitulo,IdFornecedor,nome,Tipo,tipoconta,Emissao,debito,credito,vencimento,pagamento) "
        ' Unpaid payments become debits with tipoconta 'P'. The next insert adds unpaid receipts
        ' as credits with 'R'.
        Sql = Sql & " select   numerotitulo,IdFornecedor,fornecedores.forn_razao,tipo,'P',Emissao,Valor,0,Vencimento,pagamento from pagamento,fornecedores "
        Sql = Sql & " where idfornecedor=fornecedores.forn_codigo   "
        Sql = Sql & " and pagamento.contacontabil =" & "'" & ComboContaContabil.SelectedValue.ToString & "'"
        ' quando saldo é anterior =pagamentos,  -  recebimento Saldo é momento
        ' verificar datas
        If TipoBcoDados = "SQL" Then
            ' Projection rows are those with no payment date and a due date inside the period,
            ' both ends included.
            Sql = Sql & " and pagamento is null and vencimento >=  " & "'" & ConverteDataSQL(PeríodoInicial.Value) & "'" & " and vencimento <= '" & ConverteDataSQL(PeríodoFinal.Value) & "'"
        Else
            Sql = Sql & " and pagamento is null and vencimento between " & " #" & Mid(PeríodoInicial.Value, 4, 2) & "/" & Mid(PeríodoInicial.Value, 1, 2) & "/" & Mid(PeríodoInicial.Value, 7, 4) & "#" & " and #" & Mid(PeríodoFinal.Value, 4, 2) & "/" & Mid(PeríodoFinal.Value, 1, 2) & "/" & Mid(PeríodoFinal.Value, 7, 4) & "#"
        End If
        If OPagamento.ExecutarConsulta(Sql) = False Then
            Exit Sub
        Else
            ' credito is listed before debito, so Valor lands in credito, as in the statement.
            Sql = "INSERT INTO FluxoCaixa	(NumeroTitulo,IdFornecedor,nome,Tipo,tipoconta,Emissao,credito,debito,Vencimento,pagamento) "
            Sql = Sql & " select   numerotitulo,Idcliente,clientes.razaosocial,tipo,'R',Emissao,Valor,0,Vencimento,pagamento from recebimento,clientes"
            Sql = Sql & " where recebimento.idcliente = clientes.codigocliente   "
            Sql = Sql & " and recebimento.contabil =" & "'" & ComboContaContabil.SelectedValue.ToString & "'"
            'acrecitar os recebimentos
            'pagamentos - saida 
            ' quando saldo é anterior recebimentos + Saldo é momento
            If TipoBcoDados = "SQL" Then
                Sql = Sql & " and pagamento is null and  vencimento >= '" & ConverteDataSQL(PeríodoInicial.Value) & "' and vencimento <= '" & ConverteDataSQL(PeríodoFinal.Value) & "'"
            Else
                Sql = Sql & " and pagamento is null and  vencimento between " & " #" & Mid(PeríodoInicial.Value, 4, 2) & "/" & Mid(PeríodoInicial.Value, 1, 2) & "/" & Mid(PeríodoInicial.Value, 7, 4) & "#" & " and #" & Mid(PeríodoFinal.Value, 4, 2) & "/" & Mid(PeríodoFinal.Value, 1, 2) & "/" & Mid(PeríodoFinal.Value, 7, 4) & "#"
            End If
            If OPagamento.ExecutarConsulta(Sql) = False Then
                Exit Sub
            Else
                'verifica qual tabela do banco 
                If TipoBcoDados = "SQL" Then
                    ' Projection display: due dates as dd/mm/yyyy text in the SQL dialect and
                    ' amounts as money, ordered by due date.
                    MySql = "select Idfornecedor as Código, Nome, NumeroTitulo as [Número do Titulo],  convert(char, vencimento,103) as Vencimento , "
                    MySql = MySql & " convert(money,debito) as Débito, convert(money,credito) as Crédito ,convert(money,Saldo) as  Saldo "
                    MySql = MySql & " from fluxocaixa "
                    If txtFiltro.Text.Trim <> "" Then
                        MySql = MySql & " where nome like ?"
                    End If
                    MySql = MySql & " ORDER BY CONVERT(DATE, vencimento) ASC "
                Else
                    MySql = "select Idfornecedor as Código, Nome, NumeroTitulo as [Número do Titulo],  vencimento , "
                    MySql = MySql & " Format(debito, '###,##0.00') as Débito, Format(credito, '###,##0.00') as Crédito ,Format(Saldo, '###,##0.00') as  Saldo "
                    MySql = MySql & " from fluxocaixa "
                    If txtFiltro.Text.Trim <> "" Then
                        MySql = MySql & " where nome like ?"
                    End If
                    MySql = MySql & " ORDER BY vencimento ASC "

                End If
                DataFicha.DataSource = Nothing
                Conexao = New OleDbConnection(ConnectionString)
                da = New OleDbDataAdapter(MySql, Conexao)
                If txtFiltro.Text.Trim <> "" Then
                    ' Both dialects have a single placeholder here, so only one parameter is
                    ' added.
                    da.SelectCommand.Parameters.AddWithValue("?", "%" & txtFiltro.Text.Trim & "%")
                End If
                ds = New DataSet
                da.Fill(ds, "fluxocaixa")
                DataFicha.DataSource = ds.Tables("fluxocaixa")
                '' formtar data grid
                Dim rowTemplate As DataGridViewRow = DataFicha.RowTemplate
                rowTemplate.Height = 20
                rowTemplate.MinimumHeight = 20
                DataFicha.GridColor = Color.Red
                ' linha vermelha seprarando as colunas
                DataFicha.CellBorderStyle = DataGridViewCellBorderStyle.None
                'cor intenra do DataGrid tela de fundo
                DataFicha.BackgroundColor = Color.LightGray
                'na da linha selecionada
                DataFicha.DefaultCellStyle.SelectionBackColor = Color.Green
                DataFicha.DefaultCellStyle.SelectionForeColor = Color.Yellow
                'impede dos usuários modificarem a largura das colunas
                DataFicha.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                DataFicha.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DataFicha.AllowUserToResizeColumns = False
                ' cor da fundo da Datagrid 
                DataFicha.RowsDefaultCellStyle.BackColor = Color.Bisque
                'cor intermediaria
                DataFicha.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                'dimencionar largura das colunas
                DataFicha.Columns(0).Width = 50
                DataFicha.Columns(1).Width = 350
                DataFicha.Columns(2).Width = 200
                DataFicha.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                DataFicha.Columns(3).Width = 90
                DataFicha.Columns(4).Width = 90
                DataFicha.Columns(4).DefaultCellStyle.Format = "N2"
                DataFicha.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataFicha.Columns(5).Width = 90
                DataFicha.Columns(5).DefaultCellStyle.Format = "N2"
                DataFicha.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                'saldo
                DataFicha.Columns(6).DefaultCellStyle.Format = "N2"
                DataFicha.Columns(6).Width = 90
                DataFicha.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                Conexao = Nothing ' release connection object
                Me.Cursor = Cursors.Default
                Dim dr As DataGridViewRow
                Dim vsaldo1 As Decimal
                vsaldo1 = 0
                ' Running balance as in the statement, with the starting value read from the
                ' opening row's crédito cell. Cell values pass through ToString and are converted
                ' back to Decimal by the arithmetic.
                For Each dr In DataFicha.Rows

                    ' mesmo valor do saldo anterior
                    If DataFicha.Rows(dr.Index).Cells("Número do Titulo").Value.ToString = "Saldo Anterior" Then

                        vsaldo1 = DataFicha.Rows(dr.Index).Cells("crédito").Value.ToString

                    Else ' se não eh o primeiro registro apos saldo anterior

                        If IsDBNull(DataFicha.Rows(dr.Index).Cells("crédito").Value) = False Then
                            valor = valor + DataFicha.Rows(dr.Index).Cells("crédito").Value
                            vsaldo1 = vsaldo1 + DataFicha.Rows(dr.Index).Cells("crédito").Value.ToString
                        End If
                        If IsDBNull(DataFicha.Rows(dr.Index).Cells("débito").Value) = False Then
                            Desembolso = Desembolso + DataFicha.Rows(dr.Index).Cells("débito").Value
                            vsaldo1 = vsaldo1 - DataFicha.Rows(dr.Index).Cells("débito").Value.ToString
                        End If
                    End If
                    ' depois ler valor pegar e so alterar o texto 
                    DataFicha.Columns("Saldo").DefaultCellStyle.Format = "N2"
                    ' Same culture-dependent text as the statement: the formatted balance with
                    ' every '.' removed.
                    DataFicha.Rows(dr.Index).Cells("Saldo").Value = Replace(FormatNumber(vsaldo1, 2), ".", "")

                Next
                Label8.Text = "Saldo Anterior: " & FormatNumber(SaldoAnterior, 2)
                Label8.Visible = True
                Label6.Text = "Débitos: " & FormatNumber(Desembolso, 2)
                Label7.Text = "Créditos: " & FormatNumber(valor, 2)
                Label6.Visible = True
                Label7.Visible = True
                LblSaldo.Visible = True
                LblSaldo.Text = "Saldo Atual: " & FormatNumber(vsaldo1, 2)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs a sum query that has no placeholder by passing Nothing as the supplier code.
    ''' </summary>
    Private Sub TotalizarFinanceiro(ByVal sql As String)
        TotalizarFinanceiro(sql, Nothing)
    End Sub

    ''' <summary>
    ''' Runs a one-value query whose column is aliased Total and shows the result in LblSaldo as
    ''' ###,##0.00 text. A non-Nothing idFornecedor is bound to the query's single ? by position. If
    ''' the reader returns no row the label keeps its previous text; any exception sets it to 0,00
    ''' instead.
    ''' </summary>
    Private Sub TotalizarFinanceiro(ByVal sql As String, ByVal idFornecedor As String)

        Conexao = New OleDbConnection(ConnectionString)
        MySql = sql
        cmd = New OleDbCommand(MySql, Conexao)
        If idFornecedor IsNot Nothing Then
            cmd.Parameters.AddWithValue("?", idFornecedor)
        End If
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader; the Finally block also closes it
            ' if it is still open.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' The reader's name lookup falls back to a case-insensitive match, so "total"
                ' finds the Total alias.
                LblSaldo.Text = Format(MyDR("total"), "###,##0.00")
            End If
        Catch ex As Exception
            LblSaldo.Text = "0,00"
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Sub

    Private Sub DataFicha_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataFicha.CellClick

    End Sub

    Private Sub DataFicha_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataFicha.CellContentClick

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Applies the action chosen in ComboAlterarLote to every selected grid row after one
    ''' confirmation. Baixar sets the payment date, Agendar sets agendado, Autorizar sets agendado
    ''' and autorizado, and Vencimento moves the due date; dates come from PeríodoInicial. Each row
    ''' is updated on its own connection and matched by NumeroTitulo, so every Pagamento row sharing
    ''' that number changes. A failing row shows a message and the loop goes on.
    ''' </summary>
    Private Sub VerificarSelecionados()
        Dim dr As Object

        ' With no action chosen, focus moves to the combo and nothing runs.
        If ComboAlterarLote.Text.Trim = "" Then
            ComboAlterarLote.Focus()
            Exit Sub
        End If

        Select Case ComboAlterarLote.Text
            Case "Baixar"
                ' Answering No leaves before any update and skips the final message.
                If MsgBox("Todos os títulos selecionados serão baixados com data de pagamento em: " & FormatDateTime(PeríodoInicial.Value, vbShortDate) & ", Confirma?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbNo Then Exit Sub

                ' Rows are tested one by one through Selected; with FullRowSelect a selection
                ' covers whole rows.
                For Each dr In DataFicha.Rows
                    If dr.Selected = True Then
                        Try
                            Conexao = New OleDbConnection(ConnectionString)
                            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                            ' The date is embedded as short date text in the machine's culture;
                            ' only the title number is passed as a parameter.
                            MySql = "update Pagamento  set pagamento ='" & FormatDateTime(PeríodoInicial.Value, vbShortDate) & "' where NumeroTitulo = ?"
                            cmd = New OleDbCommand(MySql, Conexao)
                            ' The title number is read through the name "Número do titulo". Column
                            ' names in the grid are matched without regard to case, so this finds
                            ' the "Número do Titulo" alias.
                            cmd.Parameters.AddWithValue("?", DataFicha.Rows(dr.Index).Cells("Número do titulo").Value.ToString)
                            cmd.ExecuteNonQuery()
                            ' The grid cell is updated in place so the change shows without
                            ' reloading the query.
                            dr.Cells("pagamento").Value = FormatDateTime(PeríodoInicial.Value, vbShortDate)

                            ' Each title settled in a batch is written to the application's log
                            ' file with the current time and the title number.
                            MeuLog.log(String.Format("{0}", Now & " - Lote titulo baixado, documento: " & DataFicha.Rows(dr.Index).Cells("Número do titulo").Value.ToString), App_Path() & "LOGwalleg.dat")

                        Catch ex As Exception
                            MsgBox("Erro ao Atualizar Pagamento. " & ex.Message.ToString, vbCritical, "Garmevio")
                        Finally
                            ' Closing in Finally releases each per-row connection whether or not
                            ' the update worked.
                            Conexao.Close()
                        End Try
                    End If
                Next
            Case "Agendar"
                If MsgBox("Todos os títulos selecionados serão agendados, Confirma?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbNo Then Exit Sub
                For Each dr In DataFicha.Rows
                    If dr.Selected = True Then
                        Try
                            Conexao = New OleDbConnection(ConnectionString)
                            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                            MySql = "update Pagamento  set agendado =1 where NumeroTitulo = ?"
                            cmd = New OleDbCommand(MySql, Conexao)
                            cmd.Parameters.AddWithValue("?", DataFicha.Rows(dr.Index).Cells("Número do titulo").Value.ToString)
                            cmd.ExecuteNonQuery()
                            dr.Cells("agendado").Value = 1
                        Catch ex As Exception
                            MsgBox("Erro ao Atualizar Pagamento. " & ex.Message.ToString, vbCritical, "Garmevio")
                        Finally
                            Conexao.Close()
                        End Try
                    End If
                Next
            Case "Autorizar" ' marcar autorizado e agendado
                If MsgBox("Todos os títulos selecionados serão Autorizados, Confirma?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbNo Then Exit Sub
                For Each dr In DataFicha.Rows
                    If dr.Selected = True Then
                        Try
                            Conexao = New OleDbConnection(ConnectionString)
                            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                            MySql = "update Pagamento  set agendado =1, autorizado =1 where NumeroTitulo = ?"
                            cmd = New OleDbCommand(MySql, Conexao)
                            cmd.Parameters.AddWithValue("?", DataFicha.Rows(dr.Index).Cells("Número do titulo").Value.ToString)
                            cmd.ExecuteNonQuery()
                            dr.Cells("autorizado").Value = 1
                            dr.Cells("agendado").Value = 1
                        Catch ex As Exception
                            MsgBox("Erro ao Atualizar Pagamento. " & ex.Message.ToString, vbCritical, "Garmevio")
                        Finally
                            Conexao.Close()
                        End Try
                    End If
                Next
            Case "Vencimento"
                If MsgBox("Todos os títulos selecionados serão alterados o vencimento para: " & FormatDateTime(PeríodoInicial.Value, vbShortDate) & ", Confirma?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbNo Then Exit Sub
                For Each dr In DataFicha.Rows
                    If dr.Selected = True Then
                        Try
                            Conexao = New OleDbConnection(ConnectionString)
                            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                            ' The new due date uses the same short date text as Baixar. Row
                            ' colours from the listing are only recomputed when the grid is
                            ' reloaded.
                            MySql = "update Pagamento  set vencimento ='" & FormatDateTime(PeríodoInicial.Value, vbShortDate) & "' where NumeroTitulo = ?"
                            cmd = New OleDbCommand(MySql, Conexao)
                            cmd.Parameters.AddWithValue("?", DataFicha.Rows(dr.Index).Cells("Número do titulo").Value.ToString)
                            cmd.ExecuteNonQuery()
                            dr.Cells("vencimento").Value = FormatDateTime(PeríodoInicial.Value, vbShortDate)

                            MeuLog.log(String.Format("{0}", Now & " - Lote vencimento alterado, documento: " & DataFicha.Rows(dr.Index).Cells("Número do titulo").Value.ToString), App_Path() & "LOGwalleg.dat")

                        Catch ex As Exception
                            MsgBox("Erro ao Atualizar vencimento. " & ex.Message.ToString, vbCritical, "Garmevio")
                        Finally
                            Conexao.Close()
                        End Try
                    End If
                Next
        End Select
        ' Shown once the loop ends, including when some rows reported an error.
        MsgBox("Operação Conluída.", vbInformation)

    End Sub

    Private Sub FiltrarPeríodo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


        If FiltrarPeríodo.Checked = True Then
            DataFicha.DataSource = Nothing
            Me.PeríodoInicial.Enabled = True
            Me.PeríodoFinal.Enabled = True
            Me.ComboPeríodo.Enabled = True
            Me.FiltrarSeleção.Checked = False
            Me.checkExtrato.Checked = False
            Me.txtSaldoFicha.Enabled = False
            Me.ComboContaContabil.Enabled = False
            ComboPeríodo.Enabled = True
            txtSaldoFicha.SelectedIndex = -1
            ComboContaContabil.SelectedIndex = -1
            Label8.Visible = False
            Label6.Visible = False
            Label7.Visible = False
            LblSaldo.Visible = False
        Else
            Me.PeríodoInicial.Enabled = False
            Me.PeríodoFinal.Enabled = False
            Me.ComboPeríodo.Enabled = False
        End If
    End Sub

    Private Sub txtSaldoFicha_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Button1.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens the clicked title elsewhere. When an account is chosen and the row's crédito is
    ''' positive, the row is a receipt. The receivables executable next to the application is then
    ''' started with the company code, user code, the value 12 and the title number. Otherwise the
    ''' supplier code and title number go to the Pagamentos form, an Enter keystroke is sent there,
    ''' and this form hides.
    ''' </summary>
    Private Sub DataFicha_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataFicha.CellDoubleClick
        ' An empty grid has no current row, so the double-click does nothing.
        If DataFicha.RowCount = 0 Then Exit Sub
        ' Marks that the form is being left by double-click, so FormClosing does not disable
        ' txtNumDoc.
        Tela = "DoisCliques"
        If ComboContaContabil.Text.Trim <> "" Then
            If DataFicha.CurrentRow.Cells("crédito").Value > 0 Then

                If System.IO.File.Exists(App_Path() & "\Recebimentos.ex") Then
                    Shell(App_Path() & "\Recebimentos.ex " & CódigoDaEmpresa & " " & CódigoDoUsuário & " 12 " & DataFicha.CurrentRow.Cells("número do titulo").Value, AppWinStyle.NormalFocus)
                    Exit Sub
                Else
                    MsgBox("Módulo Recebimentos, Não encontrado.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
            End If
        End If
        Pagamentos.txtCodigo.Enabled = True
        ' In every view, column 0 holds Idfornecedor and column 2 holds the title number, because
        ' each SELECT puts them in those positions.
        Pagamentos.txtCodigo.Text = DataFicha.CurrentRow.Cells(0).Value
        Pagamentos.txtNumDoc.Enabled = True
        Pagamentos.txtNumDoc.Text = DataFicha.CurrentRow.Cells(2).Value
        Pagamentos.txtNumDoc.Focus()
        ' SendKeys delivers the key to whichever control has focus, which Focus has just set to
        ' txtNumDoc.
        SendKeys.Send("{ENTER}")
        ' The form is hidden, not closed, so Load does not run again and the grid keeps its
        ' contents.
        Me.Hide()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub ComboContaContabil_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Button1.PerformClick()
    End Sub
    ''' <summary>
    ''' Loads the chosen account's stored balance into SaldoAnterior and its date into DataSaldo
    ''' from contacontabil. It first checks that an account is selected and that PeríodoFinal is not
    ''' before PeríodoInicial. A missing saldo or data value stops with a message and leaves both
    ''' variables as they were.
    ''' </summary>
    Private Sub VerificarSaldo()
        ' Verificar se campo saldoanterior estar preenchido 
        DataFicha.DataSource = Nothing

        If ComboContaContabil.SelectedIndex = -1 Then
            MsgBox("Selecionar Conta Contábil.", vbInformation)
            Exit Sub
        End If
        ' DateDiff from start to end is negative only when the end date is earlier. Equal dates
        ' give 0 and pass.
        If DateDiff(DateInterval.Day, PeríodoInicial.Value, PeríodoFinal.Value) < 0 Then
            ' Tentou digitar uma data maior que atual e o campo fica branco
            Me.DataFicha.DataSource = Nothing
            MsgBox("verificar Período.", vbInformation)
            Exit Sub
        End If
        'Já digipurouu uma data valida , começa selecionar dados
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand("select * from contacontabil where código=?", Conexao)
        ' CStr turns the bound código into text for the single parameter.
        cmd.Parameters.AddWithValue("?", CStr(ComboContaContabil.SelectedValue))
        Try
            If Conexao.State() = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then

                If IsDBNull(MyDR("saldo")) = True Then
                    MsgBox("Verificar Saldo Anterior.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                If IsDBNull(MyDR("data")) = True Then
                    MsgBox("Verificar Data do Saldo Anterior.", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                ' Format rounds to two decimals and returns text, which is converted back when
                ' stored: 1234.567 becomes 1234.57.
                SaldoAnterior = Format(MyDR("saldo"), "#####0.00")
                DataSaldo = MyDR("data")

            End If
        Catch ex As Exception
            ' Any database error is shown and LblSaldo is reset; SaldoAnterior and DataSaldo keep
            ' their previous values.
            MsgBox(Err.Description)

            LblSaldo.Text = "0,00"
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If

        End Try
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub DataFicha_CellContextMenuStripNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles DataFicha.CellContextMenuStripNeeded

    End Sub

    Private Sub DataFicha_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataFicha.CellContentDoubleClick


    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub FiltrarSeleção_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Clicking this label in period mode also unchecks the selection and statement boxes.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        If FiltrarPeríodo.Checked = True Then
            FiltrarSeleção.Checked = False
            checkExtrato.Checked = False
        End If
    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub checkFluxo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If checkExtrato.Checked = True Then
            DataFicha.DataSource = Nothing
            Me.CheckFluxo.Checked = False
            Me.FiltrarSeleção.Checked = False
            Me.FiltrarPeríodo.Checked = False
            ComboPeríodo.Enabled = False
            txtSaldoFicha.Enabled = False
            Me.ComboContaContabil.Enabled = True
            ComboPeríodo.SelectedIndex = -1
            txtSaldoFicha.SelectedIndex = -1

        End If
    End Sub

    ''' <summary>
    ''' Choosing a date column re-runs the current mode through Button1.
    ''' </summary>
    Private Sub ComboPeríodo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboPeríodo.SelectedIndexChanged
        Button1.PerformClick()
    End Sub


    Private Sub CheckFluxo_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Entering period mode clears the grid, enables both pickers and ComboPeríodo, and clears the
    ''' account. The summaries are hidden, and the account, status and batch combos are disabled
    ''' whether the box was checked or unchecked.
    ''' </summary>
    Private Sub FiltrarPeríodo_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiltrarPeríodo.CheckedChanged


        If FiltrarPeríodo.Checked = True Then
            DataFicha.DataSource = Nothing
            PeríodoInicial.Enabled = True
            PeríodoFinal.Enabled = True
            ComboPeríodo.Enabled = True
            ComboContaContabil.SelectedIndex = -1
        End If
        Label8.Visible = False
        Label6.Visible = False
        Label7.Visible = False
        LblSaldo.Visible = False
        BtnGráfico.Visible = False
        ComboContaContabil.Enabled = False
        txtSaldoFicha.Enabled = False
        ComboPeríodo.Enabled = True
        ComboAlterarLote.Enabled = False
        ComboContaContabil.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs on every change of FiltrarSeleção, checked or not. It clears all three combos, hides
    ''' the summaries and the chart button, and leaves txtSaldoFicha as the only enabled combo. Each
    ''' combo whose selection changes raises an event that reaches Button1.
    ''' </summary>
    Private Sub FiltrarSeleção_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiltrarSeleção.CheckedChanged

        txtSaldoFicha.SelectedIndex = -1
        ComboPeríodo.SelectedIndex = -1
        ComboContaContabil.SelectedIndex = -1
        Label8.Visible = False
        Label6.Visible = False
        Label7.Visible = False
        LblSaldo.Visible = False
        BtnGráfico.Visible = False
        PeríodoInicial.Enabled = False
        PeríodoFinal.Enabled = False
        txtSaldoFicha.Enabled = True
        ComboPeríodo.Enabled = False
        ComboAlterarLote.Enabled = False
        ComboContaContabil.Enabled = False

    End Sub

    ''' <summary>
    ''' Choosing a status reloads through Button1.
    ''' </summary>
    Private Sub txtSaldoFicha_SelectedIndexChanged_2(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSaldoFicha.SelectedIndexChanged
        Button1.PerformClick()

    End Sub

    ''' <summary>
    ''' Cash-flow mode clears the grid and combos and shows the chart button. It sets the range from
    ''' tomorrow to whatever UltimoDia returns for the current final date, and enables the account
    ''' combo; picking an account then runs the projection.
    ''' </summary>
    Private Sub CheckFluxo_CheckedChanged_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckFluxo.CheckedChanged

        DataFicha.DataSource = Nothing
        txtSaldoFicha.SelectedIndex = -1
        ComboPeríodo.SelectedIndex = -1
        ComboContaContabil.SelectedIndex = -1
        BtnGráfico.Visible = True
        ' Starting tomorrow means the roll-forward in VerificarDataGridviewfluxo covers everything
        ' up to today whenever DataSaldo is at least two days earlier.
        PeríodoInicial.Value = Today.AddDays(1)
        PeríodoFinal.Value = UltimoDia(PeríodoFinal.Value)
        PeríodoInicial.Enabled = True
        PeríodoFinal.Enabled = True
        txtSaldoFicha.Enabled = False
        ComboPeríodo.Enabled = False
        ComboAlterarLote.Enabled = False
        ComboContaContabil.Enabled = True

    End Sub

    ''' <summary>
    ''' Statement mode clears the grid and combos, sets both dates to today and enables the account
    ''' combo. Picking an account then runs VerificarSaldo and the statement.
    ''' </summary>
    Private Sub checkExtrato_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkExtrato.CheckedChanged

        DataFicha.DataSource = Nothing
        PeríodoInicial.Enabled = True
        PeríodoFinal.Enabled = True
        BtnGráfico.Visible = False
        ComboContaContabil.SelectedIndex = -1
        txtSaldoFicha.SelectedIndex = -1
        ComboPeríodo.SelectedIndex = -1
        PeríodoInicial.Value = Today
        PeríodoFinal.Value = Today
        txtSaldoFicha.Enabled = False
        ComboPeríodo.Enabled = False
        ComboAlterarLote.Enabled = False
        ComboContaContabil.Enabled = True
    End Sub

    ''' <summary>
    ''' Picking an account runs the current mode; during Load the Carrega flag stops it.
    ''' </summary>
    Private Sub ComboContaContabil_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboContaContabil.SelectedIndexChanged

        Button1.PerformClick()
    End Sub

    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button2_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Batch mode enables only PeríodoInicial, because every batch action takes its date from it.
    ''' ComboAlterarLote becomes the only active combo.
    ''' </summary>
    Private Sub RadioBaixarSeleção_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBaixarSeleção.CheckedChanged

        ComboAlterarLote.SelectedIndex = -1
        PeríodoInicial.Enabled = True
        PeríodoInicial.Value = Today
        PeríodoFinal.Value = Today

        ComboContaContabil.Enabled = False
        txtSaldoFicha.Enabled = False
        ComboPeríodo.Enabled = False
        ComboAlterarLote.Enabled = True
        ComboContaContabil.Enabled = False

    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Single entry point for all views, blocked by Carrega during Load. The checks run in a fixed
    ''' order (statement, cash flow, batch, listing), so the first one checked wins. Statement and
    ''' cash flow need an account and call VerificarSaldo first, because the builders roll forward
    ''' the values it loads. The listing needs a status or a period column.
    ''' </summary>
    Private Sub Button1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Carrega = True Then Exit Sub
        If checkExtrato.Checked = True Then
            If ComboContaContabil.Text.Trim <> "" Then
                VerificarSaldo()
                VerificarDataGridviewExtrato()
            End If
            Exit Sub
        End If
        If CheckFluxo.Checked = True Then
            If ComboContaContabil.Text.Trim <> "" Then
                VerificarSaldo()
                VerificarDataGridviewfluxo()
            End If
            Exit Sub
        End If
        If RadioBaixarSeleção.Checked = True Then
            VerificarSelecionados()
            Exit Sub
        End If
        If txtSaldoFicha.Text.Trim <> "" Or ComboPeríodo.Text.Trim <> "" Then

            VerificarDataGridviewFinanceiro()

        End If


    End Sub

    ''' <summary>
    ''' Opens ImportarExtrato modally.
    ''' </summary>
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ImportarExtrato.ShowDialog()
    End Sub


    ''' <summary>
    ''' Totals the selected rows into the shared SomaValorTotal and SomaValorDia. In statement or
    ''' cash-flow view, columns 4 and 5 are Débito and Crédito, and the labels show credits, debits,
    ''' and credits minus debits. In the listing, column 5 is Valor and only the sum is shown.
    ''' Example: credits of 100.00 and 50.00 with a debit of 30.00 give Saldo 120.00.
    ''' </summary>
    Private Sub Button2_Click_3(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        SomaValorTotal = 0
        SomaValorDia = 0

        For Each dr In DataFicha.Rows 'Datagridview
            If dr.Selected = True Then
                If checkExtrato.Checked = True Or CheckFluxo.Checked = True Then
                    SomaValorTotal = SomaValorTotal + dr.Cells(4).Value
                    SomaValorDia = SomaValorDia + dr.Cells(5).Value.ToString
                Else
                    ' Every '.' in the cell text becomes ',' before the addition, so a dot-decimal
                    ' value such as 1234.50 is read as 1234,50 under a comma-decimal culture.
                    SomaValorDia = SomaValorDia + (dr.Cells(5).Value.ToString.Replace(".", ","))

                End If
            End If

        Next
        If checkExtrato.Checked = True Or CheckFluxo.Checked = True Then
            Label8.Visible = False
            Label6.Text = "Crédito: " & FormatNumber(SomaValorDia, 2)
            Label7.Text = "Débito: " & FormatNumber(SomaValorTotal, 2)
            LblSaldo.Text = "Saldo: " & FormatNumber(SomaValorDia - SomaValorTotal, 2)
        Else
            LblSaldo.Text = "Soma: " & FormatNumber(SomaValorDia, 2)
        End If


    End Sub

    ''' <summary>
    ''' Shows GráficoFluxo modally; the button is visible only in cash-flow mode.
    ''' </summary>
    Private Sub BtnGráfico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGráfico.Click
        GráficoFluxo.ShowDialog()
    End Sub


    ''' <summary>
    ''' Writes the grid to a PDF with the Root.Reports library and opens it. Positions are
    ''' millimetres from the top-left of the page. The company header and print time come first,
    ''' then a title and column captions that depend on the view, then one row every 3 mm. Past 280
    ''' mm a footer and page number are drawn and a new page starts. Listing rows also add their
    ''' Valor into SomaGeral, printed under the Valor column.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Me.Cursor = Cursors.WaitCursor
        Dim cont, LinhasAdd As Integer
        Dim pagina As Integer = 0
        ' Each Page is created against r, and r.Save at the end writes the whole report.
        Dim r As New Root.Reports.Report(New Root.Reports.PdfFormatter()) ' cria PDF
        Dim p As New Root.Reports.Page(r) ' cria PAGINA
        Dim font As New Root.Reports.FontDef(r, "Arial") ' cria FONTES
        Dim fontS As New Root.Reports.FontDef(r, Root.Reports.FontDef.StandardFont.TimesRoman)
        ' FontPropMM sizes are in millimetres: 2 mm for body text and 4 mm bold for the company
        ' name.
        Dim fontL As New Root.Reports.FontPropMM(font, 2)
        Dim fontT As New Root.Reports.FontPropMM(font, 4)
        fontT.bBold = True
        Dim fontB As New Root.Reports.FontPropMM(font, 2)
        fontB.bBold = True
        Dim penThin As New Root.Reports.PenPropMM(r, 0.2, Color.Black)
        Dim penThick As New Root.Reports.PenPropMM(r, 0.4, Color.Black)
        Dim fontSmall As New Root.Reports.FontPropMM(fontS, 1.4)
        Dim fontProp As New Root.Reports.FontPropMM(fontS, 2.5)
        Dim fontPropTitle As New Root.Reports.FontPropMM(fontS, 3.2)
        Dim fontBar As New Root.Reports.FontDef(r, "c39hrp36dltt")
        Dim fontBarProp As New Root.Reports.FontPropMM(New Root.Reports.FontDef(r, Root.Reports.FontDef.StandardFont.Courier), 5)

        Dim lin As Integer
        Dim SomaTotal As Decimal   'item total
        Dim saldo As String = ""
        Dim SomaGeral As Decimal   'total da compra
        LinhasAdd = 0
        cont = 0
        pagina = 0
        lin = 41 ' 35 linhas por folha,  17 em 17 na primeira folha
        ' The logo is printed only when Imagens\Logo.jpg exists under the application path.
        If Dir(App_Path() & "\Imagens\Logo.jpg") <> "" Then
            Dim logo As String
            logo = App_Path() & "\Imagens\Logo.jpg"
            p.AddCB_MM(30, 20, New Root.Reports.RepImageMM(logo, 50, 20))
        End If

        'imprime empresa
        empresas = (oempresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa))

        ' The header's vertical position starts at 10 mm.
        lin = 10
        ' exibir endereço
        p.AddCB_MM(5, New Root.Reports.RepString(fontT, empresas.Empresa))
        ' saldo is reused as a text buffer for the address line: street, number, district, city,
        ' state and postal code, each trimmed.
        saldo = Trim(empresas.Endereço) & "," & Trim(empresas.Numero) & " - " & Trim(empresas.Bairro) & " - " & Trim(empresas.Cidade) & " - " & Trim(empresas.Estado) & " CEP:" & Trim(empresas.Cep)
        p.AddCB_MM(9, New Root.Reports.RepString(fontl, saldo))
        saldo = "Fone: " & Trim(empresas.Fone)
        If IsDBNull(empresas.EndEntrega) = False Then
            p.AddCB_MM(12, New Root.Reports.RepString(fontl, " e-mail: " & Trim(empresas.EndEntrega)))
        End If
        ' Print time and date are placed at x = 190 mm on the first two header lines.
        p.AddLT_MM(190, lin, New Root.Reports.RepString(fontl, TimeOfDay))
        p.AddLT_MM(190, lin + 5, New Root.Reports.RepString(fontl, Today))
        lin = lin + 8
        ' relatorio extr´lato ////////////////////////
        If txtSaldoFicha.Text.Trim <> "" Then
            ' The title follows the active view: the status name in listing mode, otherwise
            ' Extrato or Fluxo de caixa with the account name.
            p.AddCB_MM(100, lin, New Root.Reports.RepString(fontprop, "Relatório : " & txtSaldoFicha.Text))
            lin = lin + 2
            'cabeçalho TALÃO 
            p.AddLT_MM(5, lin, New Root.Reports.RepString(fontl, "Fornecedor                                                                  Número do título                Documento      Emissão          Vencimento           Valor        agendado  autorizado"))
        Else
            If ComboContaContabil.Text.Trim <> "" Then
                If checkExtrato.Checked = True Then
                    p.AddCB_MM(100, lin, New Root.Reports.RepString(fontprop, "Relatório Extrato : " & ComboContaContabil.Text))
                    lin = lin + 2
                    'cabeçalho TALÃO 
                    p.AddLT_MM(5, lin, New Root.Reports.RepString(fontl, "Código      Nome                                                                                             Número do título              Pagamento           Débito             Crédito                Saldo"))
                End If
                If CheckFluxo.Checked = True Then
                    p.AddCB_MM(100, lin, New Root.Reports.RepString(fontprop, "Relatório Fluxo de caixa: " & ComboContaContabil.Text))
                    lin = lin + 2
                    'cabeçalho TALÃO 

                    p.AddLT_MM(5, lin, New Root.Reports.RepString(fontl, "Código      Nome                                                          Documento                          Tipo             Vencimento                              Valor             Pagamento"))
                End If

            Else
                p.AddCB_MM(100, lin, New Root.Reports.RepString(fontprop, "Relatório Fluxo de caixa: " & ComboContaContabil.Text))
                lin = lin + 2
                'cabeçalho TALÃO 

                p.AddLT_MM(5, lin, New Root.Reports.RepString(fontl, "Código      Nome                                                          Documento                          Tipo             Emissao          vencimento         Valor         Pagamento"))

            End If
        End If
        lin = lin + 3
        'talão divisão
        p.AddLT_MM(5, lin, New Root.Reports.RepLineMM(penThin, 200, 0))
        lin = lin + 1
        ' Each row is printed in the layout of the current view: listing columns when no account
        ' is chosen, statement or projection columns otherwise.
        For Each dr As DataGridViewRow In DataFicha.Rows
            ' In listing rows, name, title number and document are cut to 30, 20 and 10 characters
            ' to fit their slots.
            If ComboContaContabil.Text.Trim = "" Then
            p.AddLT_MM(5, lin, New Root.Reports.RepString(fontl, DataFicha.Rows(dr.Index).Cells("fornecedores").Value))
            p.AddLT_MM(15, lin, New Root.Reports.RepString(fontl, Mid(DataFicha.Rows(dr.Index).Cells("nome").Value, 1, 30)))
            p.AddLT_MM(70, lin, New Root.Reports.RepString(fontl, Mid(DataFicha.Rows(dr.Index).Cells("Número do titulo").Value, 1, 20)))
            p.AddLT_MM(105, lin, New Root.Reports.RepString(fontl, Mid(DataFicha.Rows(dr.Index).Cells("documento").Value, 1, 10)))
            p.AddLT_MM(120, lin, New Root.Reports.RepString(fontl, DataFicha.Rows(dr.Index).Cells("emissão").Value))
            p.AddLT_MM(140, lin, New Root.Reports.RepString(fontl, DataFicha.Rows(dr.Index).Cells("vencimento").Value))
            p.AddRT_MM(170, lin, New Root.Reports.RepString(fontl, FormatNumber(DataFicha.Rows(dr.Index).Cells("valor").Value, 2)))
            ' Only one status is printed in the last slot: the payment date if present, otherwise
            ' Agendado when that flag is True. The autorizado flag is looked at only when agendado
            ' is DBNull.
            If IsDBNull(DataFicha.Rows(dr.Index).Cells("pagamento").Value) = False Then
                p.AddLT_MM(175, lin, New Root.Reports.RepString(fontl, DataFicha.Rows(dr.Index).Cells("pagamento").Value))
            ElseIf IsDBNull(DataFicha.Rows(dr.Index).Cells("agendado").Value) = False Then
                If DataFicha.Rows(dr.Index).Cells("agendado").Value = True Then
                    p.AddLT_MM(177, lin, New Root.Reports.RepString(fontl, "Agendado"))
                End If
            Else
                If IsDBNull(DataFicha.Rows(dr.Index).Cells("autorizado").Value) = False Then
                    If DataFicha.Rows(dr.Index).Cells("autorizado").Value = True Then
                        p.AddLT_MM(192, lin, New Root.Reports.RepString(fontl, "Autorizado"))
                    End If
                End If
            End If
            SomaGeral = SomaGeral + FormatNumber(DataFicha.Rows(dr.Index).Cells("valor").Value, 2)
            End If
            ' Statement and projection rows use the same positions. At 130 mm the statement prints
            ' Pagamento, and the projection prints vencimento when it is not DBNull.
            If ComboContaContabil.Text.Trim <> "" Then
                If checkExtrato.Checked = True Then
                    'saldo do dia
                    p.AddLT_MM(5, lin, New Root.Reports.RepString(fontl, DataFicha.Rows(dr.Index).Cells("código").Value))
                    If IsDBNull(DataFicha.Rows(dr.Index).Cells("nome").Value) = False Then
                        p.AddLT_MM(15, lin, New Root.Reports.RepString(fontl, DataFicha.Rows(dr.Index).Cells("nome").Value))
                    End If
                    p.AddLT_MM(100, lin, New Root.Reports.RepString(fontl, DataFicha.Rows(dr.Index).Cells("Número do titulo").Value))
                    p.AddLT_MM(130, lin, New Root.Reports.RepString(fontl, DataFicha.Rows(dr.Index).Cells("pagamento").Value))
                    p.AddRT_MM(160, lin, New Root.Reports.RepString(fontl, FormatNumber(DataFicha.Rows(dr.Index).Cells("débito").Value, 2)))
                    p.AddRT_MM(180, lin, New Root.Reports.RepString(fontl, FormatNumber(DataFicha.Rows(dr.Index).Cells("crédito").Value, 2)))
                    p.AddRT_MM(200, lin, New Root.Reports.RepString(fontl, FormatNumber(DataFicha.Rows(dr.Index).Cells("saldo").Value, 2)))
                Else
                    p.AddLT_MM(5, lin, New Root.Reports.RepString(fontl, DataFicha.Rows(dr.Index).Cells("código").Value))
                    If IsDBNull(DataFicha.Rows(dr.Index).Cells("nome").Value) = False Then
                        p.AddLT_MM(15, lin, New Root.Reports.RepString(fontl, DataFicha.Rows(dr.Index).Cells("nome").Value))
                    End If
                    p.AddLT_MM(100, lin, New Root.Reports.RepString(fontl, DataFicha.Rows(dr.Index).Cells("Número do titulo").Value))
                    If IsDBNull(DataFicha.Rows(dr.Index).Cells("vencimento").Value) = False Then
                        p.AddLT_MM(130, lin, New Root.Reports.RepString(fontl, DataFicha.Rows(dr.Index).Cells("vencimento").Value))
                    End If

                    p.AddRT_MM(160, lin, New Root.Reports.RepString(fontl, FormatNumber(DataFicha.Rows(dr.Index).Cells("débito").Value, 2)))
                    p.AddRT_MM(180, lin, New Root.Reports.RepString(fontl, FormatNumber(DataFicha.Rows(dr.Index).Cells("crédito").Value, 2)))
                    p.AddRT_MM(200, lin, New Root.Reports.RepString(fontl, FormatNumber(DataFicha.Rows(dr.Index).Cells("saldo").Value, 2)))
                End If
            End If

            lin = lin + 3
            ' Page break: past 280 mm a rule is drawn at 289 mm with the page number below it. A
            ' new page then begins at 10 mm with the projection caption line and a rule.
            If lin > 280 Then
                'novo cabeçalho
                'RODA PÉ
                p.AddLT_MM(5, 289, New Root.Reports.RepLineMM(penThin, 200, 0))
                pagina = pagina + 1
                lin = lin + 3
                p.AddCB_MM(197, lin + 6, New Root.Reports.RepString(fontL, "Página. " & pagina))
                p = New Root.Reports.Page(r)

                lin = 10
                p.AddLT_MM(5, lin, New Root.Reports.RepString(fontl, "Código      Nome                                                          Documento                          Tipo             Vencimento                              Valor             Pagamento"))
                lin = lin + 3
                p.AddLT_MM(5, lin, New Root.Reports.RepLineMM(penThin, 200, 0))
                lin = lin + 3
            End If
        Next
        lin = lin + 3
        p.AddLT_MM(5, lin, New Root.Reports.RepLineMM(penThin, 200, 0))
        ' Only the listing branch adds to SomaGeral, so the total line appears only for listings
        ' with a positive sum.
        If SomaGeral > 0 Then
            lin = lin + 3
            p.AddRT_MM(170, lin, New Root.Reports.RepString(fontL, FormatNumber(SomaGeral, 2)))
        End If
        lin = lin + 3
        ' If the total pushed past 280 mm, the closing rule goes on a fresh page starting at 6 mm.
        If lin > 280 Then
            'novo cabeçalho
            'RODA PÉ
            p.AddLT_MM(5, 289, New Root.Reports.RepLineMM(penThin, 200, 0))
            pagina = pagina + 1
            p.AddCB_MM(197, lin + 6, New Root.Reports.RepString(fontL, "Página. " & pagina))
            p = New Root.Reports.Page(r)
            lin = 6
        End If
        'rodape
        p.AddLT_MM(5, lin + 5, New Root.Reports.RepLineMM(penThin, 200, 0))
        ' The final page number is one more than the breaks counted so far and is printed at the
        ' bottom, 292 mm down.
        pagina = pagina + 1

        p.AddCB_MM(197, 292, New Root.Reports.RepString(fontL, "Página. " & pagina))
        p.AddCB_MM(18, 292, New Root.Reports.RepString(fontL, "Pedido: ABA"))

        ' The file name is "relatórioPagamentos-" followed by the date as eight digits and the
        ' time as six, with separators removed. A run in a different second therefore gets its own
        ' file under the application path.
        arquivo = App_Path() & "\relatórioPagamentos-" & Format(Today, "dd/MM/yyyy").Replace("/", "") & Format(TimeOfDay, "HH:mm:ss").Replace(":", "")
        Try
            r.Save(arquivo & ".pdf") 'gera arquivp
            ' Process.Start opens the PDF with the program the system associates with .pdf files.
            Process.Start(arquivo & ".pdf") 'shell Exec

        Catch ex As Exception
            ' A failure to save or open only shows a message; the cursor is still restored below.
            MsgBox("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try

        Me.Cursor = Cursors.Default
    End Sub
End Class
