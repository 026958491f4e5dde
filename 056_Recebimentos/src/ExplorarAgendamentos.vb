Imports System
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Root.Reports  ' Abre relatório

Public Class ExplorarAgendamentos
    ''' <summary>
    ''' Client lookup used only by the PDF report to print each schedule's client name.
    ''' </summary>
    Dim oCliente As New BLL.Clientes
    Dim cliente As New Model.Clientes
    ''' <summary>
    ''' Company lookup used by the PDF report header, filled from CódigoDaEmpresa.
    ''' </summary>
    Dim oempresa As New BLL.Empresa
    Dim empresas As New Model.Empresa

    Private Sub ExplorarAgendamentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Offers the current year and later years as reference years; Button1 concatenates the
        ' selected text directly into each generated title number and due date.
        ComboAno.Items.Add(Year(Today))
        ComboAno.Items.Add(Year(Today) + 1)
        ComboAno.Items.Add(Year(Today) + 2)
        ComboAno.Items.Add(Year(Today) + 3)
        ComboAno.Items.Add(Year(Today) + 4)
        ComboAno.Items.Add(Year(Today) + 5)
        ComboAno.Items.Add(Year(Today) + 7)
        ComboAno.Items.Add(Year(Today) + 8)
        ComboAno.Items.Add(Year(Today) + 9)
        ComboAno.Items.Add(Year(Today) + 10)

        CarregarAgendamentos()

    End Sub

    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Quando selecionar uma linha
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Double-clicking a row opens it for editing through exactly the same path as the Alterar
        ' button.
        BtnAlterar.PerformClick()
    End Sub

    ''' <summary>
    ''' Rebuilds the receivable and payable total labels, the balance label and the grid from the
    ''' database; every call replaces the grid's DataSet, so it is safe to call again after any
    ''' change to Agendamentos.
    ''' </summary>
    Public Sub CarregarAgendamentos()

        ' Mostrar os Agendamentos Efetuados
        Try
            Conexao = New OleDbConnection(ConnectionString)
            ' Sums receivable schedules (tipo 1); SUM without GROUP BY returns one row with a null
            ' total when nothing matches, which is why the DBNull branch exists besides the
            ' HasRows check.
            MySql = "select sum(valor) as total from Agendamentos where tipo =1 "
            cmd = New OleDbCommand(MySql, Conexao)
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows = False Then
                LabelReceber.Text = "Total Receber Agendado: R$ 0,00"
                LabelSaldo.Text = 0
            Else
                If MyDR.Read Then
                    If IsDBNull(MyDR("total")) Then
                        LabelSaldo.Text = 0
                        LabelReceber.Text = "Total Receber Agendado: R$ 0,00"
                    Else
                        ' LabelSaldo temporarily holds the bare receivable number so the payable
                        ' query below can subtract from it; the text prefix is only added once
                        ' both totals are known.
                        LabelSaldo.Text = MyDR("total")
                        LabelReceber.Text = "Total Receber Agendado: R$ " & Format(MyDR("total"), "##0.00")
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro totalizando valor dos agendamentos. " & Err.Description, MsgBoxStyle.Critical)
        End Try

        Try
            Conexao = New OleDbConnection(ConnectionString)
            ' Selecionar o total a pagar agendado
            MySql = "select sum(valor) as total from Agendamentos where tipo =2 "
            cmd = New OleDbCommand(MySql, Conexao)
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows = False Then
                LblTotal.Text = "Total a Pagar Agendado: R$ 0,00"
            Else
                If MyDR.Read Then
                    If IsDBNull(MyDR("total")) Then
                        LabelSaldo.Text = 0
                        LblTotal.Text = "Total a Pagar Agendado: R$ 0,00"
                    Else

                        ' Balance is receivable minus payable, computed through the label text
                        ' with VB's implicit numeric conversion; e.g. 1500 receivable and 400
                        ' payable leave 1100 here.
                        LabelSaldo.Text = (LabelSaldo.Text) - MyDR("total")
                        LblTotal.Text = "Total a Pagar Agendado: R$ " & Format(MyDR("total"), "##0.00")
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Totalizando Valor dos Agendamentos. " & Err.Description, MsgBoxStyle.Critical)
        End Try

        ' Positive balance is shown in blue, zero or negative in red; this comparison has to run
        ' before the prefix is added just below, while the label still holds only a number.
        If LabelSaldo.Text > 0 Then
            LabelSaldo.ForeColor = Color.Blue
        Else
            LabelSaldo.ForeColor = Color.Red
        End If

        LabelSaldo.Text = "Saldo Total R$ " & LabelSaldo.Text

        Conexao = New OleDbConnection(ConnectionString)

        ' Mostrar os agendamentos 
        If TipoBcoDados = "SQL" Then
            ' SQL Server branch renders Emissao and Vencimento with convert style 103 (dd/mm/yyyy)
            ' and Valor as money, so Vencimento text always starts with the two-digit day that
            ' Button1 reads.
            MySql = "Select NumeroTitulo As Referência,idfornecedor as Código,razaoSocial as Nome, tipo,convert(char,Emissao,103) as Emissão,convert(money,Valor) as Valor,convert(char,Vencimento,103) as Vencimento,"
        Else
            ' Access-style branch formats Valor as text with two decimals and Vencimento as
            ' dd/MM/yyyy; Emissao is returned as a date value without formatting.
            MySql = "Select NumeroTitulo As Referência,idfornecedor as Código,razaoSocial as Nome, tipo,Emissao, format(Valor,'0.00') as Valor,format(Vencimento,'dd/MM/yyyy') as Vencimento,"
        End If
        MySql = MySql & " Parcelas,Obs,Documentos.Descrição as [Documento], [Centro de Custo].Descrição as CCusto,Contacontabil.descrição as Conta "
        MySql = MySql & " from agendamentos,clientes,[Centro de Custo],documentos,contacontabil "
        ' These are implicit inner joins, so a schedule is listed only when its client, cost
        ' centre, document and account rows all exist.
        MySql = MySql & " where codigocliente=idfornecedor and [Centro de Custo].código=ccusto and documentos.documento=agendamentos.documento "
        ' Only receivable schedules are listed; the select's column order, reference at 0 through
        ' account at 11, is the index every Cells(n) in this class relies on.
        MySql = MySql & " and contacontabil.código=agendamentos.contacontabil and tipo=1 order by vencimento "
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        da.Fill(ds, "agendamentos")
        DataGridView1.DataSource = ds.Tables("agendamentos")

        'Agora vamos Configurar o DataGrid para mostrar da forma que queremos.
        ' Se quiser alterar a cor da linha do grid 
        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray

        ' Cor de Fundo da Edição da Linha
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        'Ajuste nas células
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        Me.DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        'Desabilita redimensionamento de colunas
        DataGridView1.AllowUserToResizeColumns = False

        'Cor de fundo da linha
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        'Cor de fundo para linhas alternadas
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Configurar o Cabeçalho do DataGrid.
        '----------------Referência
        DataGridView1.Columns(0).Width = 100
        '----------------Cód. Fornecedor
        DataGridView1.Columns(1).Width = 50
        '-----------------Fornecedor
        DataGridView1.Columns(2).Width = 200
        '-------------------Tipo
        DataGridView1.Columns(3).Width = 30
        '----------------Emissao
        DataGridView1.Columns(4).Width = 70
        '----------------Valor
        DataGridView1.Columns(5).DefaultCellStyle.Format = "N2"
        ' The N2 format takes effect on the numeric money column of the SQL Server branch; the
        ' Access branch already delivers Valor as formatted text.
        DataGridView1.Columns(5).Width = 80
        DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        '----------------Vencimento
        DataGridView1.Columns(6).Width = 70
        '----------------Parcelas
        DataGridView1.Columns(7).Width = 50
        DataGridView1.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        '-----------------Observação
        DataGridView1.Columns(8).Width = 180
        ' ---------------Documento
        DataGridView1.Columns(9).Width = 150
        '------------------Centro de custo
        DataGridView1.Columns(10).Width = 200
        '------------------Conta
        DataGridView1.Columns(11).Width = 200

        ' Libera a conexao com o banco pois ja temos o dataset preenchido
        Conexao = Nothing
    End Sub

    ''' <summary>
    ''' Delete key removes the current row's schedule after a Yes/No confirmation, matching it by
    ''' reference, client code and tipo 1.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown

        If e.KeyCode = Keys.Delete Then

            If MsgBox("Confirma exclusão do agendamento?", vbQuestion + vbYesNo) = vbNo Then Exit Sub

            If TipoBcoDados = "SQL" Then
                ' The SQL Server branch omits the asterisk, while the Access-style branch uses the
                ' 'delete *' form.
                Sql = "delete  from agendamentos" & " where NumeroTitulo=? and tipo =1 and IdFornecedor=?"
            Else
                Sql = "delete * from agendamentos" & " where NumeroTitulo=? and tipo =1 and IdFornecedor=?"
            End If
            Conexao = New OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmd = New OleDbCommand(Sql, Conexao)
            ' OLE DB parameters are positional, so these two values must be added in the order of
            ' the ? marks: reference first, client code second.
            cmd.Parameters.AddWithValue("?", Trim(Me.DataGridView1.CurrentRow.Cells(0).Value))
            cmd.Parameters.AddWithValue("?", Me.DataGridView1.CurrentRow.Cells(1).Value)
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro ao Excluir Agendamento." & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally

                ' Testar a variavel verificaragendamentos antes de chamar a rotina que verifica os títulos já criado
                If Fu_le_Meuini("Recebimentos", "Verificaragendamentos", 3).Trim.ToUpper = "S" Then

                    ' This sits in Finally, so it runs even when the schedule delete failed; with
                    ' the INI flag Verificaragendamentos set to S, titles already generated from
                    ' the schedule are also removed, and contador is reset and counted inside
                    ' VerificarAgendamentos.
                    VerificarAgendamentos(Trim(Me.DataGridView1.CurrentRow.Cells(0).Value), Me.DataGridView1.CurrentRow.Cells(1).Value)
                    If contador > 0 Then
                        MsgBox("Foram excluidos " & contador & " contas.", MsgBoxStyle.Information)
                    End If
                Else
                    MsgBox("Registro Excluído.", MsgBoxStyle.Information)
                End If
                ' Reload so the deleted row disappears and both totals and the balance are
                ' recalculated.
                CarregarAgendamentos()

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Walks twelve monthly title numbers starting at the current month and deletes each generated
    ''' Recebimento title that has no payment date, counting deletions in the shared contador. It
    ''' opens and uses the shared Conexao, so the caller must already have created it.
    ''' </summary>
    Private Sub VerificarAgendamentos(ByVal Número As String, ByVal Fornecedor As Integer)
        ' Rotina que verifica se já foram criado os títulos a partir do vencimento do Agendamento.
        Dim contador2 As Integer
        Dim mes, ano As String
        Dim mydoc As New BLL.Recebimento
        Dim mydocs As New List(Of Model.Recebimento)
        Dim mydoc2 As New Model.Recebimento
        Dim documento As String

        ' mes and ano are strings; VB's implicit conversion makes mes += 1 and ano += 1 numeric
        ' increments stored back as text.
        mes = Month(Today)
        ano = Year(Today)
        documento = ""
        Me.Cursor = Cursors.WaitCursor
        contador = 0
        ' Vamos Verificar 12 períodos para frente
        For contador2 = 1 To 12

            ' Rebuilds the key Button1 gives a generated title; e.g. reference ALG in month 3 of
            ' 2025 gives ALG-032025.
            documento = Número & "-" & Format(Integer.Parse(mes), "00") & ano

            mydocs = mydoc.ConsultarTítuloPorNúmero(Fornecedor, documento)
            If Not mydocs Is Nothing Then
                ' Only the first returned title is checked, and it is deleted only while its
                ' Pagamento still equals the default 1/1/0001 date, so titles with a payment date
                ' set are kept.
                If mydocs(0).Pagamento = CDate("1/1/0001") Then
                    If TipoBcoDados = "SQL" Then
                        Sql = "delete from recebimento where numerotitulo=?"
                    Else
                        Sql = "delete * from recebimento where numerotitulo=?"
                    End If
                    If Conexao.State = ConnectionState.Closed Then
                        Conexao.Open()
                    End If
                    cmd = New OleDbCommand(Sql, Conexao)
                    cmd.Parameters.AddWithValue("?", documento)
                    Try
                        cmd.ExecuteNonQuery()
                        contador += 1
                        ' Each removal and each failure is appended to LOGwalleg.dat in the
                        ' application folder, with the current timestamp.
                        MeuLog.log(String.Format("{0}", Now & " - Recebimentos, Agendamento excluido, documento: " & documento), App_Path() & "LOGwalleg.dat")
                    Catch ex As Exception
                        MeuLog.log(String.Format("{0}", Now & " - Erro ao excluir Agendamento futuro, documento: " & documento), App_Path() & "LOGwalleg.dat")
                        MsgBox("Erro ao excluir agendamento em recebimentos futuros: " & documento & " " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
                    End Try
                End If
            End If
            ' Advances one month and wraps December to January of the next year; starting in
            ' November 2024 the loop checks 11/2024, 12/2024, 01/2025 and so on through 10/2025.
            mes += 1
            If mes > 12 Then
                mes = 1
                ano += 1
            End If

        Next contador2

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        Dim coluna As DataGridViewRow
        ' Checked selects every grid row and unchecked clears the selection; Button1 processes all
        ' rows regardless of this selection.
        If CheckBox1.Checked = True Then
            For Each coluna In DataGridView1.Rows
                coluna.Selected = True
            Next
        Else
            DataGridView1.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Inserts one Recebimento title per grid row for the chosen reference month and year; contador
    ''' counts only inserts that succeeded and is shown at the end.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Gravar na recebimento as contas do agendamento (Contas Fixas)
        Dim row As DataGridViewRow

        If ComboMês.SelectedIndex = -1 Then
            MsgBox("Favor Selecionar Mês de Referência.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If ComboAno.SelectedIndex = -1 Then
            MsgBox("Favor Selecionar Ano de Referência.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Both sides are two-digit zero-padded text, so the text comparison follows numeric order,
        ' e.g. "09" < "10". A month earlier than the current one of this year is rejected.
        If ComboAno.Text = CStr(Year(Today)) And Mid(ComboMês.Text, 1, 2) < Format(Month(Today), "00") Then
            MsgBox("Atenção! O Mês selecionado é inválido para agendamentos.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        contador = 0
        Me.Cursor = Cursors.WaitCursor
        For Each row In Me.DataGridView1.Rows

            Dim valores As New List(Of Object)
            ' Each row gets its own insert connection, opened here and closed in the Finally at
            ' the end of the row, while lookups use Conexao2.
            Conexao = New OleDbConnection(ConnectionString)

            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            ' Fifteen target columns; each value is either a ? placeholder fed from valores in
            ' order or an inline literal, so adding or moving a column means keeping the SQL text
            ' and valores in step.
            Sql = " INSERT INTO Recebimento (NumeroTitulo,idcliente,Emissao,Valor,Vencimento,Desconto,Acrescimo,Obs"
            Sql = Sql & ",numorigem,Banco,Agencia,conta,CCusto,tipo,contabil)"
            Sql = Sql & " VALUES (?"
            Sql = Sql & ",?"
            ' Title number is reference, hyphen, two-digit month and year, the same key
            ' VerificarAgendamentos rebuilds; ComboMês text must begin with the two-digit month.
            valores.Add(Trim(row.Cells(0).Value) & "-" & Mid(ComboMês.Text, 1, 2) & ComboAno.Text)
            valores.Add(Trim(row.Cells(1).Value))
            Sql = Sql & ",?"
            Sql = Sql & ",?"
            Sql = Sql & ",?"
            If TipoBcoDados = "SQL" Then
                ' For SQL Server today's date is passed through ConverteDataSQL as the emission
                ' date.
                valores.Add(CStr(ConverteDataSQL(Today.ToShortDateString)))
                ' The decimal comma becomes a dot for SQL Server, e.g. 1234,50 is sent as 1234.50.
                valores.Add(Replace(row.Cells(5).Value, ",", "."))
                If TipoDataSql = "103" Then
                    ' Day comes from the first two characters of the grid's Vencimento and
                    ' month/year from the combos; with grid 15/03/2024, month 05 and year 2025
                    ' this gives 2025/15/05 when TipoDataSql is 103 and 2025/05/15 otherwise.
                    valores.Add(ComboAno.Text & "/" & Mid(Trim(row.Cells(6).Value), 1, 2) & "/" & Mid(ComboMês.Text, 1, 2))
                Else
                    valores.Add(ComboAno.Text & "/" & Mid(ComboMês.Text, 1, 2) & "/" & Mid(Trim(row.Cells(6).Value), 1, 2))
                End If
            Else
                valores.Add(Today.ToShortDateString)
                valores.Add(Trim(row.Cells(5).Value))
                ' Access-style due date keeps day/month/year order; the example above gives
                ' 15/05/2025.
                valores.Add(Mid(Trim(row.Cells(6).Value), 1, 2) & "/" & Mid(ComboMês.Text, 1, 2) & "/" & ComboAno.Text)
            End If

            ' Desconto and Acrescimo are always written as '0'.
            Sql = Sql & ",'0'"
            Sql = Sql & ",'0'"
            Sql = Sql & ",?"
            valores.Add(Trim(row.Cells(8).Value))
            ' numorigem, Banco, Agencia and conta are always written as a single blank.
            Sql = Sql & ",' '"
            Sql = Sql & ",' '"
            Sql = Sql & ",' '"
            Sql = Sql & ",' '"

            Conexao2 = New OleDbConnection(ConnectionString)
            ' Looks up the cost-centre code by the description shown in column 10, on a separate
            ' connection so the insert connection stays untouched.
            MySql2 = "select Código from [Centro de Custo] where Descrição = ?"
            cmd2 = New OleDbCommand(MySql2, Conexao2)
            cmd2.Parameters.AddWithValue("?", Trim(row.Cells(10).Value))
            Try

                cmd2.Connection.Open()
                MyDR2 = cmd2.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR2.Read Then
                    If IsDBNull(MyDR2("Código")) Then
                        MsgBox("Centro de Custo Não Encontrado: ")
                        Sql = Sql & ",' '"
                    Else
                        ' The code fills the CCusto column.
                        Sql = Sql & ",?"
                        valores.Add(Convert.ToString(MyDR2("Código")))
                    End If
                End If
            Catch ex As Exception
                ' A lookup failure ends the whole batch: rows already inserted stay inserted and
                ' the remaining rows are skipped.
                Me.Cursor = Cursors.Default
                MsgBox("Erro Durante Leitura da Tabela Centro de Custo: " & Err.Description, vbCritical, "Garmevio")
                Exit Sub
            Finally
                If Conexao2.State = ConnectionState.Open Then Conexao2.Close()
            End Try

            ' Busca o código do documento em operação.
            Try
                Conexao2 = New OleDbConnection(ConnectionString)
                ' Document code for the tipo column, matched by the description in column 9; no
                ' match writes '0'.
                MySql = "select * from Documentos where Descrição = ?"
                cmd = New OleDbCommand(MySql, Conexao2)
                cmd.Parameters.AddWithValue("?", Trim(row.Cells(9).Value))
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read = True Then
                    Sql = Sql & ",?"
                    valores.Add(Convert.ToString(MyDR("Documento")))
                Else
                    Sql = Sql & ",'0'"
                End If
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox("Erro Durante Leitura da Tabela Documentos: " & Err.Description, vbCritical, "Garmevio")
                Exit Sub
            Finally
                If Conexao2.State = ConnectionState.Open Then Conexao2.Close()
            End Try

            Try
                Conexao2 = New OleDbConnection(ConnectionString)
                ' Account code for the contabil column, matched by the description in column 11;
                ' it is the last value, so the closing parenthesis is appended here in both
                ' branches.
                MySql = "select * from contacontabil where Descrição = ?"
                cmd = New OleDbCommand(MySql, Conexao2)
                cmd.Parameters.AddWithValue("?", Trim(row.Cells(11).Value))
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read = True Then
                    Sql = Sql & ",?)"
                    valores.Add(Convert.ToString(MyDR("código")))
                Else
                    Sql = Sql & ",'0')"
                End If
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox("Erro Durante Leitura da Tabela Contabil: " & Err.Description, vbCritical, "Garmevio")
                Exit Sub
            Finally
                If Conexao2.State = ConnectionState.Open Then Conexao2.Close()
            End Try
            ' Placeholders are filled in the order the values were collected, which must match the
            ' ? marks from left to right.
            cmd = New OleDbCommand(Sql, Conexao)
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", valor)
            Next
            Try
                cmd.ExecuteNonQuery()
                contador += 1
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                ' An insert failure is reported with the title number and the loop moves on to the
                ' next row.
                MsgBox("Erro ao Gravar Dados na Tabela Recebimento: " & Trim(row.Cells(0).Value) & "-" & Mid(ComboMês.Text, 1, 2) & ComboAno.Text & "'" & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally
                Conexao.Close()
            End Try

        Next
        Me.Cursor = Cursors.Default

        MsgBox("Operação Concluída, Foram Processados " & contador & " Lançamentos.", MsgBoxStyle.Information)


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub BtnAlterar_Click(sender As Object, e As EventArgs) Handles BtnAlterar.Click
        ' Alterar um agendamento

        If DataGridView1.RowCount = 0 Then
            ' With an empty grid the button opens the Agendamento form as a new record with
            ' today's due date, zero value and one installment; tiporegistro is set only on this
            ' path.
            tiporegistro = "novo"
            Agendamento.txtCódigoFor.Text = ""
            Agendamento.txtNomeFor.Text = ""
            Agendamento.txtDataVcto.Text = Today
            Agendamento.TxtReferência.Text = ""
            Agendamento.TxtValorMensal.Text = FormatNumber(0, 2)
            Agendamento.TxtParcelas.Text = "1"
            Agendamento.txtObs.Text = ""
            Agendamento.txtCCusto.Text = ""
            Agendamento.ComboConta.Text = ""
            Agendamento.ShowDialog()
            Exit Sub
        End If

        ' Fills the form from the current row by the fixed column positions listed at the end of
        ' this method.
        Agendamento.txtCódigoFor.Text = Me.DataGridView1.CurrentRow.Cells(1).Value
        Agendamento.txtNomeFor.Text = Me.DataGridView1.CurrentRow.Cells(2).Value
        Agendamento.txtDataVcto.Text = Me.DataGridView1.CurrentRow.Cells(6).Value
        Agendamento.TxtReferência.Text = Me.DataGridView1.CurrentRow.Cells(0).Value
        Agendamento.TxtValorMensal.Text = FormatNumber(Me.DataGridView1.CurrentRow.Cells(5).Value, 2)
        Agendamento.TxtParcelas.Text = Me.DataGridView1.CurrentRow.Cells(7).Value
        Agendamento.txtObs.Text = Me.DataGridView1.CurrentRow.Cells(8).Value
        Agendamento.txtCCusto.Text = Me.DataGridView1.CurrentRow.Cells(10).Value
        Agendamento.ComboConta.Text = Me.DataGridView1.CurrentRow.Cells(11).Value
        TipoDoc = ""
        Conexao = New OleDbConnection(ConnectionString)
        ' Busca o código do documento em operação.
        MySql = "select Documento from Documentos where Descrição = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Convert.ToString(Me.DataGridView1.CurrentRow.Cells(9).Value))
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read = True Then
            ' ValueMember receives the document code matched by the description in column 9; if no
            ' Documentos row matches it keeps its previous value.
            Agendamento.cbTipoDoc.ValueMember = MyDR("Documento")
        End If

        ' Shown modally, so this method resumes only after the form closes.
        Agendamento.ShowDialog()

        '0 NumeroTitulo As Referência,
        '1 idfornecedor as Código
        '2 razaoSocial as Nome
        '3 tipo
        '4 Emissao
        '5 Valor
        '6 Vencimento,
        '7 Parcelas,
        '8 Obs,
        '9 Documentos.Descrição as [Documento]
        '10 [Centro de Custo].Descrição CCusto,
        '11 Contacontabil.descrição as Conta 

    End Sub

    ''' <summary>
    ''' Opens the Agendamento form with every field blank; the document lookup still uses the
    ''' current row's description when a row exists, or an empty description otherwise.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Agendamento.txtCódigoFor.Text = ""
        Agendamento.txtNomeFor.Text = ""
        Agendamento.txtDataVcto.Text = ""
        Agendamento.TxtReferência.Text = ""
        Agendamento.TxtValorMensal.Text = ""
        Agendamento.TxtParcelas.Text = ""
        Agendamento.txtObs.Text = ""
        Agendamento.txtCCusto.Text = ""
        Agendamento.ComboConta.Text = ""

        TipoDoc = ""
        Conexao = New OleDbConnection(ConnectionString)
        ' Busca o código do documento em operação.
        MySql = "select Documento from Documentos where Descrição = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", If(Me.DataGridView1.CurrentRow Is Nothing, "", Convert.ToString(Me.DataGridView1.CurrentRow.Cells(9).Value)))
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read = True Then
            Agendamento.cbTipoDoc.ValueMember = MyDR("Documento")
        End If

        Agendamento.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds a PDF listing every receivable schedule (tipo '1') ordered by reference, with a grand
    ''' total of Valor, saves it under the arquivos folder and opens it.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        'Aqui começa a modificação para gerar o relatório
        Dim img1 As Boolean


        Dim MyConnection1 As OleDbConnection
        Dim mycommand As OleDbCommand
        Dim mydatareader As OleDbDataReader

        ' Cria conexão com o banco de dados
        MyConnection1 = New OleDbConnection
        MyConnection1.ConnectionString = ConnectionString

        ' Cria comando para recuperar os dados 
        mycommand = MyConnection1.CreateCommand

        ' Abre conexão
        MyConnection1.Open()

        ' Definição da consulta 
        mycommand.CommandText = " select * from agendamentos where tipo='1' order by NumeroTitulo "
        '
        mydatareader = mycommand.ExecuteReader
        ' Variaveis do Relatório
        Dim l1 As Integer
        ' Running total of Valor over all rows read, printed after the loop.
        Dim TOTAL As Decimal
        Dim pagina As Integer
        ' Definições iniciais

        Me.Cursor = Cursors.WaitCursor

        ' r collects the pages and is saved as PDF at the end; p1 always points to the page
        ' currently being written.
        Dim r As New Report(New PdfFormatter)
        Dim p1 As New Page(r)
        'Precisamos definir pelo menos uma fonte. 	
        Dim MyFontDef As New FontDef(r, "Arial")
        'Fonte Symbol para uso no relatório
        Dim MyWingdingsFontDef As New FontDef(r, FontDef.StandardFont.Symbol)
        'Lista de definições das fontes que vamos usar :- 
        'Aqui vai uma fonte de 2 mm arial para usar no miolo do relatório
        Dim FontProp1 As New FontPropMM(MyFontDef, 2.0)
        'Aqui vai uma fonte de 4 mm arial negrito 
        Dim FontMediaNegrito As New FontPropMM(MyFontDef, 4) ' 4
        FontMediaNegrito.bBold = True
        'Aqui vai uma fonte de 2 mm arial negrito 
        Dim Fontmiudo As New FontPropMM(MyFontDef, 2)
        Fontmiudo.bBold = True
        'Definição da Pena para desenhar
        Dim MyPenProp1 As New PenPropMM(r, 0.2, Color.Black)
        Dim MyPenProp2 As New PenPropMM(r, 0.4, Color.Black)
        'Defina a fonte a partir da sua Definição da Fonte acima. 
        Dim FontProp3 As New FontPropMM(MyWingdingsFontDef, 1.4)
        Dim FontProp3Títulos As New FontPropMM(MyWingdingsFontDef, 2.5)
        Dim FontProp3small As New FontPropMM(MyWingdingsFontDef, 3.2)
        'Definição da Fonte para código de barra Código 39 HRP (Homemade Rapid Prototype)
        Dim MyFontDef5 As New FontDef(r, "c39hrp36dltt")
        'Fonte Courier para uso no relatório
        Dim MyFontDef4 As New FontDef(r, FontDef.StandardFont.Courier)
        Dim FontProp4 As New FontPropMM(MyFontDef4, 5) '2.5
        ' ********************************************************************************************************
        pagina = 0
        l1 = 41
        'Aqui vamos descobrir se o arquivo do logotipo da empresa existe e colocá-lo no relatório se ele existir
        Dim bla As String
        ' Dir returns an empty string when Logo.jpg is absent, in which case the logo is left out.
        bla = Dir(App_Path() & "\Imagens\Logo.jpg")
        If bla = "" Then
            img1 = False
        Else
            img1 = True
        End If
        If img1 = True Then
            'Carregue a imagem
            Dim MyImage As String = App_Path() & "\Imagens\Logo.jpg"
            p1.AddCB_MM(30, 20, New RepImageMM(MyImage, 50, 20))
        End If

        '*********************Verificar endereço de e-mail da empresa *************************************
        'Começa - Achando os dados da empresa.
        ' Variaveis Locais para trabalhar
        Dim enderecoempresa As String
        empresas = CType(oempresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa), Model.Empresa)
        ' l1 is the vertical position in millimetres for the next line; each data row advances it
        ' by 3.
        l1 = 10
        p1.AddCB_MM(5, New RepString(FontMediaNegrito, empresas.RazaoSocial))
        ' Definir CNPJ,Insc. Estadual, Endereço
        enderecoempresa = Trim(empresas.Endereço) & "," & Trim(empresas.Numero) & " - " & Trim(empresas.Bairro) & " - " & Trim(empresas.Cidade) & " - " & Trim(empresas.Estado) & " CEP:" & Trim(empresas.Cep)
        p1.AddCB_MM(9, New RepString(FontProp1, enderecoempresa))
        Dim fone2 As String
        fone2 = "Fone: " & Trim(empresas.Fone)
        ' EndEntrega is the value printed on the e-mail line of the header.
        If Not IsDBNull(empresas.EndEntrega) Then
            p1.AddCB_MM(12, New RepString(FontProp1, " e-mail: " & Trim(empresas.EndEntrega)))
        End If
        ' Time and date of generation are printed at the top right.
        p1.AddLT_MM(190, l1, New RepString(FontProp1, TimeOfDay))
        p1.AddLT_MM(190, l1 + 5, New RepString(FontProp1, Today))
        l1 += 10

        ' Escrever aqui o Titulo
        p1.AddCB_MM(100, l1, New RepString(FontProp3Títulos, "Relatório de Receitas Fixas"))
        l1 = l1 + 2
        p1.AddLT_MM(5, l1, New RepLineMM(MyPenProp1, 200, 0))
        l1 += 1
        p1.AddLT_MM(5, l1, New RepString(FontProp1, "Referência      Fornecedor                                                                                                                               Emissão            Vencimento               Valor    Parcelas"))
        l1 = l1 + 3
        p1.AddLT_MM(5, l1, New RepLineMM(MyPenProp1, 200, 0))
        l1 += 1
        While mydatareader.Read
            p1.AddLT_MM(5, l1, New RepString(FontProp1, mydatareader("NumeroTitulo")))
            p1.AddLT_MM(25, l1, New RepString(FontProp1, mydatareader("idFornecedor")))
            'Procurar o Cliente fornecedor
            cliente = CType(oCliente.ConsultarClientePorCódigo(mydatareader("idFornecedor")), Global.Recebimentos.Model.Clientes)
            If Not cliente Is Nothing Then
                p1.AddLT_MM(35, l1, New RepString(FontProp1, cliente.RazaoSocial))
            End If
            ' Keeps the first ten characters and reorders them from year-month-day to
            ' day/month/year through FormataData.
            p1.AddRT_MM(150, l1, New RepString(FontProp1, FormataData(Mid(mydatareader("Emissao"), 1, 10))))
            p1.AddRT_MM(170, l1, New RepString(FontProp1, FormataData(Mid(mydatareader("Vencimento"), 1, 10))))
            p1.AddRT_MM(190, l1, New RepString(FontProp1, FormatNumber(mydatareader("Valor"), 2)))
            p1.AddRT_MM(200, l1, New RepString(FontProp1, mydatareader("Parcelas")))
            TOTAL = TOTAL + mydatareader("valor")
            l1 = l1 + 3

            ' Past 280 mm the page gets a bottom rule at 289 mm and a page number, then a new page
            ' starts at 10 mm with the column header repeated.
            If l1 > 280 Then
                p1.AddLT_MM(5, 289, New RepLineMM(MyPenProp1, 200, 0))
                pagina += 1
                l1 = l1 + 3
                p1.AddCB_MM(197, l1 + 6, New RepString(FontProp1, "Página. " & pagina))
                p1 = New Page(r)
                l1 = 10
                p1.AddLT_MM(5, l1, New RepString(FontProp1, "Referência      Fornecedor                                                                                                                               Emissão            Vencimento               Valor    Parcelas"))
                l1 = l1 + 3
                p1.AddLT_MM(5, l1, New RepLineMM(MyPenProp1, 200, 0))
                l1 = l1 + 3
            End If


        End While
        ' Totaliza o relatório
        l1 = l1 + 3
        p1.AddLT_MM(5, l1, New RepLineMM(MyPenProp1, 200, 0))
        l1 = l1 + 3
        ' Grand total is right-aligned at 190 mm, under the Valor column.
        p1.AddRT_MM(190, l1, New RepString(FontProp1, FormatNumber(TOTAL, 2)))

        If MyConnection1.State = ConnectionState.Open Then
            MyConnection1.Close()
        End If


        ' If the total line itself went past 280 mm, that page is closed and the final rule goes
        ' on a fresh page.
        If l1 > 280 Then
            p1.AddLT_MM(5, 289, New RepLineMM(MyPenProp1, 200, 0))
            pagina += 1
            p1.AddCB_MM(197, l1 + 6, New RepString(FontProp1, "Página. " & pagina))
            p1 = New Page(r)
            l1 = 6
        End If

        p1.AddLT_MM(5, l1 + 5, New RepLineMM(MyPenProp1, 200, 0))
        ' *************************************************
        pagina += 1
        ' Last page number and footer text sit at 292 mm, below the page's last line.
        p1.AddCB_MM(197, 292, New RepString(FontProp1, "Página. " & pagina))
        p1.AddCB_MM(18, 292, New RepString(FontProp1, "Garmevio"))

        ' Chama o leitor pdf que estiver definido para vizualizar o arquivo gerado.
        Dim mystring3 As String = App_Path() & "\arquivos\Relatorio-" & EliminaPontoseBarras(Today & TimeOfDay) & ".pdf"
        Try

            ' The name holds only the digits of today's date and time, e.g. 15/03/2025 and
            ' 10:20:30 give Relatorio-15032025102030.pdf, so each run writes a new file;
            ' Process.Start opens it with the system handler for PDF.
            r.Save(mystring3)
            System.Diagnostics.Process.Start(mystring3)

        Catch ex As Exception
            MsgBox("Erro durante visualização do relatório, verificar instalação do Leitor de PDF (Adobe Reader): " & Err.Description)
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Returns the trimmed text keeping only characters IsNumeric accepts one at a time, which
    ''' drops slashes, colons and spaces; e.g. 15/03/202510:20:30 becomes 15032025102030.
    ''' </summary>
    Public Function EliminaPontoseBarras(ByVal texto As String)
        Dim texto2 As String
        texto2 = Trim(texto)
        texto = ""
        For I As Integer = 1 To Len(texto2)
            If IsNumeric(Mid(texto2, I, 1)) Then
                texto = texto & Mid(texto2, I, 1)
            End If
        Next
        Return texto
    End Function

    Function FormataData(ByVal data As String)
        ' Reorders a year-month-day string by position, taking characters 9-10, 6-7 and 1-4;
        ' 2025-03-15 becomes 15/03/2025 and whatever sits at positions 5 and 8 is ignored.
        FormataData = Mid(data, 9, 2) & "/" & Mid(data, 6, 2) & "/" & Mid(data, 1, 4)
    End Function
End Class
