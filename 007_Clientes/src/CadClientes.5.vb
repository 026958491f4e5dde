' Loads, filters and totals one client's receivables from the recebimento table, and saves the
' client record itself. Picking an option in CmbFinanceiro writes a query into the shared Sql
' field, with text that differs when TipoBcoDados is "SQL". VerificarDataGridviewFinanceiro then
' fills and styles the grid from Sql, and TotalizarFinanceiro puts a summed total into a label.
' These routines share the form-level Conexao, da, ds, cmd and MyDR fields, so Sql must be
' assigned before the grid routine runs. SalvarCliente either gives a new client the next free
' code or confirms a name change before updating, and the address button calls it first while the
' form is in insert mode.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ServiceModel

Partial Public Class CadClientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs whatever query is currently in the shared Sql field rather than taking it as a
    ''' parameter, so each caller assigns Sql first. A blank client code returns before any database
    ''' work.
    ''' </summary>
    Private Sub VerificarDataGridviewFinanceiro()
        If Trim(txtCodigoCliente.Text) = "" Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        Try
            ' A fresh connection is stored in the shared Conexao field; it is closed near the end
            ' of this method, after the grid has been styled.
            Conexao = New OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

            da = New OleDbDataAdapter(Sql, Conexao)
            ds = New DataSet
            ' Fill loads every row of the query into a DataSet table named Recebimento, which is
            ' the table bound to the grid below.
            da.Fill(ds, "Recebimento")
        Catch e As Exception
            MsgBox(Err.Description)
            Exit Sub
        End Try

        DataGridViewFinanceiro.DataSource = ds.Tables("Recebimento")
        Dim gRow As DataGridViewRow
        gRow = DataGridViewTelefones.RowTemplate
        gRow.Height = 30
        gRow.MinimumHeight = 30

        ' The widths and alignments below address columns by position, so they follow the order of
        ' the select list built in CmbFinanceiro_SelectedIndexChanged. Reordering that list moves
        ' each setting to a different column, and any query returning fewer than eight columns
        ' makes Columns(7) throw.
        With DataGridViewFinanceiro
            .GridColor = Color.Red
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BackgroundColor = Color.LightGray
            .DefaultCellStyle.SelectionBackColor = Color.Green
            .DefaultCellStyle.SelectionForeColor = Color.Yellow
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Bloquear o redimensionamento das Colunas
            .AllowUserToResizeColumns = False
            ' Cor de Fundo para Linha Impar
            .RowsDefaultCellStyle.BackColor = Color.Bisque
            ' Cor de Fundo para Linha Par
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

            ' Alterar Tamanhos de Coluna
            .Columns(0).Width = 70
            .Columns(1).Width = 100
            .Columns(2).Width = 70
            .Columns(3).Width = 70
            .Columns(4).Width = 70
            .Columns(5).Width = 70
            .Columns(6).Width = 30
            .Columns(7).Width = 70
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        End With
        If Conexao.State = ConnectionState.Open Then Conexao.Close()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Expects sql to return a column named total and writes that value into Labelx. Format uses
    ''' the current culture's separators, so 1234.5 shows as 1.234,50 under a Brazilian culture and
    ''' 1,234.50 under an English one.
    ''' </summary>
    Private Sub TotalizarFinanceiro(ByVal sql As String, ByVal Labelx As Label)
        ' cria a conexão passando como parâmetro a sua strConection
        ' é esta string que possui as informações para acessar (end do server, user, senha, etc)
        Conexao = New OleDbConnection(ConnectionString)
        ' cria o comando SQL passando como parâmetros o comando (string) e a conexão
        cmd = New OleDbCommand(sql, Conexao)
        Try
            ' abre a conexão
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

            ' executa o comando, passando o CommandBehaviour.CloseConnection
            ' Com isto, quando o leitor for fechado, a conexão será fechada automaticamente
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection) ' retorna um leitor que aponta para o primeiro registro

            ' Read's result is not checked because a SUM without GROUP BY always returns exactly
            ' one row. When no title matches, that row holds NULL, which the next test shows as
            ' zero.
            MyDR.Read()
            If IsDBNull(MyDR("total")) Then
                Labelx.Text = Format(0, "###,##0.00")
            Else
                Labelx.Text = Format(MyDR("total"), "###,##0.00")
            End If


        Catch ex As Exception
            LblSaldo.Text = "0,00"
        Finally
            ' The reader was opened with CloseConnection, but MyDR is never closed here, so the
            ' connection is closed directly whether the read succeeded or failed.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds Sql for the chosen filter, refreshes the grid and recomputes LblSaldo. Val followed
    ''' by CStr turns the code text into a number string, so "12abc" becomes "12" and a blank box
    ''' becomes "0".
    ''' </summary>
    Private Sub CmbFinanceiro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbFinanceiro.SelectedIndexChanged
        Dim Seleção As String
        Dim CodigoCliente As String = CStr(Val(txtCodigoCliente.Text))
        Cursor = Cursors.WaitCursor
        If TipoBcoDados = "SQL" Then
            ' Slices Today's default string form by position, which assumes the current culture
            ' renders it as dd/MM/yyyy. The SQL branch produces yyyy/MM/dd, and the other branch
            ' produces MM/dd/yyyy, the month-first order read inside # date literals.
            DataHoje = Mid(Today, 7, 4) & "/" & Mid(Today, 4, 2) & "/" & Mid(Today, 1, 2)
        Else
            DataHoje = Mid(Today, 4, 2) & "/" & Mid(Today, 1, 2) & "/" & Mid(Today, 7, 4)
        End If

        Seleção = CmbFinanceiro.SelectedItem.ToString
        ' Every case selects the same columns in the same order. In the SQL branch, dates are
        ' converted to text with style 103 and dd comes from DATEDIFF in days; otherwise dd is
        ' pagamento minus vencimento. The column order must stay in step with the positional grid
        ' settings.
        Select Case Seleção
            ' Applies no date or payment filter, so the grid lists every title of the client and
            ' the total sums every valor.
            Case "Todos"
                Sql = "select NumeroTitulo as [Documento],"
                If TipoBcoDados = "SQL" Then
                    Sql = Sql & " convert(char,Emissao ,103) as Emissao,"
                    Sql = Sql & "convert(char,Valor,103) as Valor,"
                    Sql = Sql & "convert(char,Vencimento,103) as Vencimento,"
                    Sql = Sql & "convert(char,Pagamento,103) as Pagamento,"
                    Sql = Sql & "DATEDIFF(DAY, vencimento,pagamento) as dd,"
                    Sql = Sql & "convert(money,ValorPago) as ValorPago,"
                Else
                    Sql = Sql & "Emissao,format(Valor,'0.00') as Valor,Vencimento,Pagamento,pagamento-vencimento as dd,ValorPago,"
                End If
                Sql = Sql & "Obs,Banco,Agencia,conta,"
                Sql = Sql & " NumBanco,CCusto,Contábil,CodRepres as [Representante],ComissRepres,ComissVend,Bordero "
                Sql = Sql & "from recebimento "
                Sql = Sql & "  where idcliente=" & CodigoCliente & "  "
                If TipoBcoDados = "SQL" Then
                    Sql = Sql & " ORDER BY CONVERT(Date, vencimento) desc"
                Else
                    Sql = Sql & " order by Vencimento desc"
                End If
                VerificarDataGridviewFinanceiro()
                TotalizarFinanceiro("Select sum(valor) As [Total] from recebimento where idcliente=" + CodigoCliente, LblSaldo)
            ' Keeps only unpaid titles (pagamento null) whose due date is not before today, sorted
            ' by due date newest first.
            Case "A Vencer"
                Sql = "select NumeroTitulo as [Documento],"
                If TipoBcoDados = "SQL" Then
                    Sql = Sql & " convert(char,Emissao ,103) as Emissao,"
                    Sql = Sql & "convert(char,Valor,103) as Valor,"
                    Sql = Sql & "convert(char,Vencimento,103) as Vencimento,"
                    Sql = Sql & "convert(char,Pagamento,103) as Pagamento,"
                    Sql = Sql & "DATEDIFF(DAY, vencimento,pagamento) as dd,"
                    Sql = Sql & "convert(money,ValorPago) as ValorPago,"
                Else
                    Sql = Sql & "Emissao,format(Valor,'0.00') as Valor,Vencimento,Pagamento,pagamento-vencimento as dd,ValorPago,"
                End If
                Sql = Sql & "Obs,Banco,Agencia,conta,"
                Sql = Sql & "NumBanco,CCusto,Contábil,CodRepres as [Representante],ComissRepres,ComissVend,Bordero "
                Sql = Sql & "from recebimento "
                Sql = Sql & "  where idcliente=" & CodigoCliente & " "
                If TipoBcoDados = "SQL" Then
                    ' Vencimento is converted with style 104 and compared with DataHoje, a
                    ' yyyy/MM/dd string built at the top of the handler.
                    Sql = Sql & "And convert(date, vencimento,104) >= '" & DataHoje & "' "
                    Sql = Sql & "and  pagamento is null  order by convert(date,Vencimento) desc"
                Else
                    Sql = Sql & "and vencimento > #" & DataHoje & "# "
                    Sql = Sql & "and isnull(pagamento) order by Vencimento desc"
                End If
                ' The grid query and the total query are separate round trips; each opens its own
                ' connection in the shared Conexao field.
                VerificarDataGridviewFinanceiro()
                If TipoBcoDados = "SQL" Then
                    TotalizarFinanceiro("select sum(valor) as [Total] from recebimento where idcliente=" + CodigoCliente + " and vencimento >= '" & ConverteDataSQL(Today) & "' And pagamento is null ", LblSaldo)
                Else
                    TotalizarFinanceiro("select sum(valor) as [Total] from recebimento where idcliente=" + CodigoCliente + " and vencimento >= #" & DataHoje & "# And isnull(pagamento)", LblSaldo)
                End If
            ' Keeps unpaid titles whose due date lies before today.
            Case "Vencidos"
                Sql = "select NumeroTitulo as [Documento], "
                If TipoBcoDados = "SQL" Then
                    Sql = Sql & " convert(char,Emissao ,103) as Emissao,"
                    Sql = Sql & "convert(char,Valor,103) as Valor,"
                    Sql = Sql & "convert(char,Vencimento,103) as Vencimento,"
                    Sql = Sql & "convert(char,Pagamento,103) as Pagamento,"
                    Sql = Sql & "DATEDIFF(DAY, vencimento,pagamento) as dd,"
                    Sql = Sql & "convert(money,ValorPago) as ValorPago,"
                Else
                    Sql = Sql & "Emissao,format(Valor,'0.00') as Valor,Vencimento,Pagamento,pagamento-vencimento as dd,ValorPago,"
                End If
                Sql = Sql & "Obs,Banco,Agencia,conta,"
                Sql = Sql & "NumBanco,CCusto,Contábil,CodRepres as [Representante],ComissRepres,ComissVend,Bordero "
                Sql = Sql & "from recebimento "
                Sql = Sql & "  where idcliente=" & CodigoCliente & " "
                If TipoBcoDados = "SQL" Then
                    Sql = Sql & "And convert(date, vencimento,104) < '" & DataHoje & "' "
                    Sql = Sql & "and  pagamento is null  order by convert(date,Vencimento) desc"
                Else
                    Sql = Sql & "and vencimento < #" & DataHoje & "# "
                    Sql = Sql & "and isnull(pagamento) order by Vencimento desc"
                End If
                VerificarDataGridviewFinanceiro()
                If TipoBcoDados = "SQL" Then
                    TotalizarFinanceiro("select sum(valor) as [Total] from recebimento where idcliente=" + CodigoCliente + " and vencimento <= '" & ConverteDataSQL(Today) & "' And pagamento is null ", LblSaldo)
                Else
                    TotalizarFinanceiro("select sum(valor) as [Total] from recebimento where idcliente=" + CodigoCliente + " and vencimento <= #" & DataHoje & "# And isnull(pagamento)", LblSaldo)
                End If
            ' The grid shows titles that have a payment date and whose due date lies before today.
            Case "Pagos"
                Sql = "select NumeroTitulo as [Documento], "
                If TipoBcoDados = "SQL" Then
                    Sql = Sql & " convert(char,Emissao ,103) as Emissao,"
                    Sql = Sql & "convert(char,Valor,103) as Valor,"
                    Sql = Sql & "convert(char,Vencimento,103) as Vencimento,"
                    Sql = Sql & "convert(char,Pagamento,103) as Pagamento,"
                    Sql = Sql & "DATEDIFF(DAY, vencimento,pagamento) as dd,"
                    Sql = Sql & "convert(money,ValorPago) as ValorPago,"
                Else
                    Sql = Sql & "Emissao,format(Valor,'0.00') as Valor,Vencimento,Pagamento,pagamento-vencimento as dd,ValorPago,"
                End If
                Sql = Sql & "Obs,Banco,Agencia,conta,"
                Sql = Sql & "NumBanco,CCusto,Contábil,CodRepres as [Representante],ComissRepres,ComissVend,Bordero"
                Sql = Sql & " from recebimento "
                Sql = Sql & " where idcliente=" & CodigoCliente & " "
                If TipoBcoDados = "SQL" Then
                    Sql = Sql & "  And convert(date,vencimento,104) < '" & DataHoje & "' and pagamento is not null order by convert(date,Vencimento) desc"
                Else
                    Sql = Sql & "  and vencimento < #" & DataHoje & "# and not isnull(pagamento) order by Vencimento desc"
                End If
                VerificarDataGridviewFinanceiro()
                If TipoBcoDados = "SQL" Then
                    ' In both branches this total sums every title of the client that has a
                    ' payment date.
                    TotalizarFinanceiro("select sum(valor) as [Total] from recebimento where idcliente=" + CodigoCliente + " and not pagamento is null ", LblSaldo)
                Else
                    TotalizarFinanceiro("select sum(valor) as [Total] from recebimento where idcliente=" + CodigoCliente + " and not isnull(pagamento)", LblSaldo)
                End If

        End Select
        ' The cursor is restored after every case, including when the selected item matches none
        ' of them.
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the carrier search modally, but only when a client code is already shown.
    ''' </summary>
    Private Sub btPesquisaTransporte_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisaTransporte.Click
        Dim Transportadoras As ProcuraTransportadoras
        If txtCodigoCliente.Text = "" Then Exit Sub
        Transportadoras = New ProcuraTransportadoras
        Transportadoras.ShowDialog()
        Transportadoras = Nothing

    End Sub

    Private Sub btEnderecos_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEnderecos.Click
        Dim CadCondPagtos As CadEnderecos

        ' In insert mode the client is saved first, so that SalvarCliente assigns txtCodigoCliente
        ' before addresses are edited. If the save stops early on a blank name, the code stays
        ' empty and the check below ends the click.
        If ws_opção = "Incluir" Then
            SalvarCliente()
        End If


        If txtCodigoCliente.Text = "" Then Exit Sub
        CadCondPagtos = New CadEnderecos
        CadCondPagtos.ShowDialog()
        CadCondPagtos = Nothing
        ' Reloads the address grid after the modal dialog closes, so edits made there become
        ' visible.
        VerificarDataGridEndereços()
    End Sub

    ''' <summary>
    ''' A blank name aborts before any connection is opened. A code of zero (blank or non-numeric)
    ''' takes the insert path, unless the name is CONSUMIDOR in any letter case; every other code
    ''' takes the update path.
    ''' </summary>
    Public Sub SalvarCliente()
        If Trim(txtNome.Text) = "" Then
            MsgBox("Favor Informar Nome do Cliente", vbCritical)
            Exit Sub
        End If
        Conexao = New OleDbConnection(ConnectionString)

        Conexao.Open()

        If Val(txtCodigoCliente.Text) = 0 And UCase(txtNome.Text) <> "CONSUMIDOR" Then
            If Trim(txtCPf.Text) <> "" Then
                ' A filled CPF field for which VerificarCNPJ returns True stops the save before
                ' any code is taken.
                If VerificarCNPJ(txtCPf.Text) = True Then
                    Exit Sub
                End If
            End If
            ' Marks all three shared mode flags as insert before the new code is assigned and
            ' AtualizarCliente runs.
            ws_opção = "Incluir"
            ws_foneAuto = "Incluir"
            ws_endereçoAuto = "Incluir"
            'Cuidando da numeração do codigo do cliente
            MySql = " select max(codigoCliente) as [CodigoMax] from clientes "
            cmd = New OleDbCommand(MySql, Conexao)
            ' The reader was opened with CloseConnection, so the connection opened above closes
            ' when MyDR is closed. MAX returns a single row even on an empty table, so the Else
            ' branch is reached only if Read returns False.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read() Then
                ' An empty table gives the first client code 1; otherwise the new code is the
                ' highest plus one, so 41 becomes 42.
                If IsDBNull(MyDR("CodigoMax")) Then
                    txtCodigoCliente.Text = 1
                Else
                    txtCodigoCliente.Text = MyDR("CodigoMax") + 1
                End If
            Else
                MsgBox("Erro: Código Inválido para Criação de Clientes")
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
                Exit Sub
            End If

            ' AtualizarCliente runs with the new code already in txtCodigoCliente and ws_opção set
            ' to Incluir.
            AtualizarCliente()
        Else
            ' Looks up the stored client by the numeric code. When no client is found, only a
            ' message is shown and nothing is written.
            Clientes = Oclientes.ConsultarClientePorCódigo(CStr(Val(txtCodigoCliente.Text)))
            If Clientes Is Nothing Then
                MsgBox("Cliente Não Localizado.", vbCritical)
            Else
                ' Compares the trimmed stored name with the trimmed typed name. On a mismatch the
                ' user must confirm, and both answers are logged with the user's code, a padded
                ' user name, the client code and both names; answering No ends the save.
                If Clientes.RazaoSocial.Trim() <> txtNome.Text.Trim() Then
                    If MsgBox("Nome do cliente: " & txtNome.Text & " não confere com o cadastro anterior: " & Clientes.RazaoSocial & ", Confirma atualização ?", vbCritical Or vbYesNo) = vbNo Then
                        MeuLog.log(String.Format("{0}", Now() & " - Usuário - " & CódigoDoUsuário & " " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - Alterando Cliente. " & Val(txtCodigoCliente.Text) & " - Nome do cliente não confere com o cadastro anterior, operação cancelada." & Clientes.RazaoSocial.Trim() & " " & txtNome.Text), App_Path() & "LOGWALLEG.dat")
                        Exit Sub
                    End If
                    MeuLog.log(String.Format("{0}", Now() & " - Usuário - " & CódigoDoUsuário & " " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - Alterando Cliente. " & Val(txtCodigoCliente.Text) & " - Nome do cliente não confere com o cadastro anterior, operação confirmada." & Clientes.RazaoSocial.Trim() & " " & txtNome.Text), App_Path() & "LOGWALLEG.dat")
                End If
                ' Switches the mode flag to Alterar before AtualizarCliente runs, so the stored
                ' client is updated.
                ws_opção = "Alterar"
                AtualizarCliente()
            End If
        End If

    End Sub

End Class
