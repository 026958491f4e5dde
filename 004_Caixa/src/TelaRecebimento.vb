' Receives payment for the order whose total is shown on the Caixa form, using the FormaPagto
' table as a scratch area: its valor column holds, per payment method, the amount assigned to it.
' On load the whole total is written to the 'dinheiro' row, and the table is then shown in the
' grid with that row selected. Clicks and keys on the grid either move the total to another method
' (zeroing all rows first) or open a modal value form chosen by the hidden Tipo column.
' ConfirmandoPagamento runs only when the received amount equals the total. It then drives order
' lookup, stock movement, printing, status change and an optional SAT coupon, and closes. All
' database access shares the fields Conexao, cmd, Sql and MyDR, which each method reassigns.
Imports System.IO
Imports System.IO.File
Imports System.Data.OleDb
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Printing
Imports BarcodeLib.Barcode

Public Class TelaRecebimento
    ''' <summary>
    ''' Used for Limpando_Dados (F5, Escape, cancel, refresh), and during confirmation for payment
    ''' forms, stock movement and status change.
    ''' </summary>
    Dim ConfirmaPagto As New cGerenciamento_de_Pagamento
    ''' <summary>
    ''' Only ImprimirSegundaVia is called, during confirmation, when the ini settings allow
    ''' printing.
    ''' </summary>
    Dim ImpCupomNaoFiscal As New cImpressao_Cupom_Nao_Fiscal
    Public opedidos As New BLL.Pedidos
    ''' <summary>
    ''' Replaced in ConfirmandoPagamento by the item list of UltimoPedido and then passed to the
    ''' payment and stock steps.
    ''' </summary>
    Public ListaDePedidos As List(Of Model.Pedidos) = New List(Of Model.Pedidos)

#Region " Carregando a Tela "
    Public Sub TelaRecebimento_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The fixed total is the reference for every later check: confirmation compares
        ' txtRecebido against it, and the grid handlers copy it into the selected payment method.
        txtValorTotalFixo.Text = FormatNumber(Caixa.LabelValorTotal.Text, 2)

        ' The order matters: dinheiro's valor must be written before GridPagamento reads the
        ' table, or the grid would show the old value.
        ValorDiretoDinheiro()
        GridPagamento()

        ' Por padrão as telas abrem com o cursor na possição de dinheiro
        Dim LinhaGr As Integer = temNoGrid(DataGridViewTelaRecebimento, 1, Caixa.LabelValorTotal.Text)
        DataGridViewTelaRecebimento.CurrentCell = DataGridViewTelaRecebimento.Item(1, LinhaGr)
        cmdConfirmarPagamento.Enabled = True

    End Sub
#End Region

#Region " Quando Fecha a Tela "
    Private Sub TelaRecebimento_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Clears every method's amount so the next opening of this screen starts with no value
        ' assigned to any payment form.
        Sql = "update formapagto set valor = '0,00'"
        Try
            ' Reuses the shared connection, opening it only if an earlier step left it closed.
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Fechando Tela Recebimento." & ex.Message)
        End Try

    End Sub
#End Region

#Region " Lista os Atalhos ASCII "
    Private Sub TelaRecebimento_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' F5 only clears data; the form stays open.
        If e.KeyCode = Keys.F5 Then ConfirmaPagto.Limpando_Dados()
        If e.KeyCode = Keys.F10 Then ConfirmandoPagamento()
        ' Escape does the same teardown as the cancel button except for setting ws_erro.
        If e.KeyCode = Keys.Escape Then
            ConfirmaPagto.Limpando_Dados()
            CartãoCrédito.Close()
            Cheque.Close()
            frmTelaValorCartao.Close()
            frmTelaValorCheque.Close()
            frmTelaValorDinheiro.Close()
            frmTelaValorOutros.Close()
            Caixa.Atualizar()
            Close()
        End If
        If e.KeyCode = Keys.F4 Then
            ' The presence check looks in the application folder, while Process.Start is given the
            ' bare file name.
            If System.IO.File.Exists(App_Path() & "\FormaPagto.exe") Then

                System.Diagnostics.Process.Start("FormaPagto.exe")
            Else
                MsgBox("verificar FormaPagto.exe", MsgBoxStyle.Critical,)
            End If
        End If
    End Sub
#End Region

#Region " Verificar Linha Existente no Grid. "
    ''' <summary>
    ''' Compares cell text, not numbers. The value cell is converted with ToString and must equal
    ''' parametro character for character. The placeholder new row is skipped. When nothing matches,
    ''' the loop ends without a Return, so the function yields the Integer default 0.
    ''' </summary>
    Public Function temNoGrid(ByVal dgvBusca As DataGridView, ByVal coluna As Integer, ByVal parametro As String) As Integer
        For Each drw As DataGridViewRow In dgvBusca.Rows
            If drw.IsNewRow = False Then
                If drw.Cells(coluna).Value.ToString = parametro Then
                    Return drw.Index
                End If
            End If
        Next
    End Function
#End Region

#Region " Grid de Pagamento Para Analizar e Selecionar Uma Forma de Pagarmento Para o Recebimento. "
    ''' <summary>
    ''' The query shape is fixed at three columns: description, value and Tipo.
    ''' VerificarDataGridTelaRecebimento styles them by index 0, 1 and 2, and the key handlers read
    ''' Tipo from index 2.
    ''' </summary>
    Public Sub GridPagamento()
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If TipoBcoDados = "SQL" Then
            ' SQL Server returns Valor as money; the other branch uses the Access Format function,
            ' so Valor arrives there as text such as '1.234,50'.
            Sql = "SELECT DescriçãoPagto as [Formas De Pagamento], convert(money,FormaPagto.Valor) as [Valor], Tipo From FormaPagto"
        Else
            Sql = "SELECT DescriçãoPagto as [Formas De Pagamento], Format(FormaPagto.Valor, '###,##0.00')as [Valor], Tipo From FormaPagto"
        End If

        Try
            VerificarDataGridTelaRecebimento(Sql)
        Catch ex As Exception
            MsgBox("Erro: Verificar Formas de Pagamento: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        End Try

    End Sub
#End Region

#Region " Verificar DataGrid TelaRecebimento "
    Public Sub VerificarDataGridTelaRecebimento(Sqlv As String)
        ' Clearing the data source first makes the grid rebuild its columns from the new table.
        ' Because of this rebinding, callers must restore the current row themselves afterwards.
        DataGridViewTelaRecebimento.DataSource = Nothing
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        da = New OleDbDataAdapter(Sqlv, Conexao)
        dt = New DataTable
        da.Fill(dt)
        DataGridViewTelaRecebimento.DataSource = dt

        With DataGridViewTelaRecebimento.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With
        DataGridViewTelaRecebimento.GridColor = Color.Red
        DataGridViewTelaRecebimento.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewTelaRecebimento.BackgroundColor = Color.WhiteSmoke

        DataGridViewTelaRecebimento.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewTelaRecebimento.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewTelaRecebimento.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewTelaRecebimento.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewTelaRecebimento.AllowUserToResizeColumns = False
        DataGridViewTelaRecebimento.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewTelaRecebimento.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        DataGridViewTelaRecebimento.Columns(0).Width = 428
        DataGridViewTelaRecebimento.Columns(0).DefaultCellStyle.Font = New Font("Tahoma", 12)
        DataGridViewTelaRecebimento.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewTelaRecebimento.Columns(0).HeaderCell.Style.Font = New Drawing.Font("Tahoma", 10, FontStyle.Bold)
        DataGridViewTelaRecebimento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataGridViewTelaRecebimento.Columns(1).Width = 98
        DataGridViewTelaRecebimento.Columns(1).DefaultCellStyle.Format = "N2"
        DataGridViewTelaRecebimento.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewTelaRecebimento.Columns(1).DefaultCellStyle.Font = New Font("Tahoma", 14)
        DataGridViewTelaRecebimento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewTelaRecebimento.Columns(1).HeaderCell.Style.Font = New Drawing.Font("Tahoma", 10, FontStyle.Bold)

        ' Tipo stays in the bound row but is hidden; code still reads it through Cells(2).
        DataGridViewTelaRecebimento.Columns(2).Width = DataGridViewTelaRecebimento.Columns(2).MinimumWidth
        DataGridViewTelaRecebimento.Columns(2).Visible = False
        ' Selects the first row after every reload; callers that need another row set CurrentCell
        ' afterwards.
        DataGridViewTelaRecebimento.Rows.Item(0).Selected = True
    End Sub
#End Region

#Region " Valor Direto no Dinheiro."
    ''' <summary>
    ''' The method does two things. It assigns the whole order total to the row described
    ''' 'dinheiro', and it marks the screen as fully received, so confirming right away means
    ''' payment in cash.
    ''' </summary>
    Public Sub ValorDiretoDinheiro()
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        Sql = "SELECT * From FormaPagto where DescriçãoPagto='dinheiro' "

        Try
            ' Preencher automaticamente com o valor total da pedido o campo recebido
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Without a 'dinheiro' row nothing is written and txtRecebido keeps its value, so the
            ' load-time search for the total usually falls back to row 0.
            If MyDR.Read() Then
                Dim ValorDinheiro As String
                If TipoBcoDados = "SQL" Then
                    ' SQL Server expects a dot decimal. For example, "1.234,50" loses the
                    ' thousands dot to become "1234,50", and the comma then turns into a dot,
                    ' giving "1234.50". The other database type receives the label text unchanged.
                    ValorDinheiro = Caixa.LabelValorTotal.Text.Replace(".", "").Replace(",", ".")
                Else
                    ValorDinheiro = Caixa.LabelValorTotal.Text
                End If
                Sql = "update formapagto set valor = ? where DescriçãoPagto='dinheiro' "
                Try
                    cmd = New OleDb.OleDbCommand(Sql, Conexao)
                    cmd.Parameters.AddWithValue("@valor", ValorDinheiro)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' A failed update only shows a message; the text box and colours below are
                    ' still set as if the cash amount had been stored.
                    MsgBox("erro inserindo valor em dinheiro.", MsgBoxStyle.Information)
                End Try
                txtRecebido.Text = Caixa.LabelValorTotal.Text
                cmdConfirmarPagamento.Enabled = True
                txtRecebido.ForeColor = Color.Green
                LabelTituloRecebido.ForeColor = Color.Green
                Caixa.Labelrecebimento.ForeColor = Color.Green
            End If

        Catch ex1 As Exception
            MsgBox("Erro - Update Tabela Formapagto!" & ex1.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            ' The reader was opened with CloseConnection, but this Finally is what closes the
            ' connection when the Read branch throws or nothing is read.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Variant that scans every FormaPagto row. It matches "Dinheiro" anywhere in the code plus
    ''' description, ignoring case (CompareMethod.Text). Each matching row is updated by
    ''' códigopagto, so several rows can receive the total.
    ''' </summary>
    Public Sub ValorDiretoDinheiro______()
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        Sql = "SELECT * From FormaPagto "
        Try
            ' Preencher automaticamente com o valor total da pedido o campo recebido
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While MyDR.Read()
                If InStr(MyDR!CódigoPagto & " " & MyDR!descriçãopagto, "Dinheiro", CompareMethod.Text) <> 0 Then
                    Dim ValorDinheiro As String
                    If TipoBcoDados = "SQL" Then
                        ValorDinheiro = Caixa.LabelValorTotal.Text.Replace(".", "").Replace(",", ".")
                    Else
                        ValorDinheiro = Caixa.LabelValorTotal.Text
                    End If
                    ' The code is concatenated into the SQL text, while the value goes in as a
                    ' parameter.
                    Sql = "update formapagto set valor = ? where códigopagto = " & MyDR!CódigoPagto & ""
                    cmd = New OleDb.OleDbCommand(Sql, Conexao)
                    cmd.Parameters.AddWithValue("@valor", ValorDinheiro)
                    cmd.ExecuteNonQuery()
                    txtRecebido.Text = Caixa.LabelValorTotal.Text
                    cmdConfirmarPagamento.Enabled = True
                    txtRecebido.ForeColor = Color.Green
                    LabelTituloRecebido.ForeColor = Color.Green
                    Caixa.Labelrecebimento.ForeColor = Color.Green
                End If
            End While
        Catch ex1 As Exception
            MsgBox("Erro - Update Tabela Formapagto!" & ex1.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub
#End Region

#Region " SingleClick no Grid de Pagamento. "
    Private Sub DataGridViewTelaRecebimento_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewTelaRecebimento.CellClick

        ' Clicking only reassigns the payment method when LimparAoDoubleClick is 1; otherwise a
        ' single click just moves the selection.
        If LimparAoDoubleClick = 1 Then
            GravaFormaPagto()
            GridPagamento()
            ' GridPagamento reselects row 0, so the row saved in LinhaGrid by GravaFormaPagto is
            ' restored here.
            DataGridViewTelaRecebimento.CurrentCell = DataGridViewTelaRecebimento.Rows(LinhaGrid).Cells(0)
        End If
    End Sub
#End Region

#Region " Gravando a Forma de Pagamento. "
    ''' <summary>
    ''' Moves the whole total to the method of the current row. All rows are zeroed first, so only
    ''' one method ever carries the amount after this call.
    ''' </summary>
    Public Sub GravaFormaPagto()
        ' Saved before the grid is reloaded, because reloading resets the current row.
        LinhaGrid = DataGridViewTelaRecebimento.CurrentRow.Index
        Sql = "update formapagto set valor = '0,00'"
        Try
            ' Zeraremos o campo valor para evitar acumulação de valores nas formas de pagamentos.
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            cmd.ExecuteNonQuery()

            ' Atualizar o Grid com a forma de pagamento selecionada.
            Dim ValorForma As String
            If TipoBcoDados = "SQL" Then
                ValorForma = txtValorTotalFixo.Text.Replace(".", "").Replace(",", ".")
            Else
                ValorForma = txtValorTotalFixo.Text
            End If
            MySql = "update formapagto set valor = ? where descriçãopagto = ?"
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("@valor", ValorForma)
            ' The row is matched by description text, so every FormaPagto row with the same
            ' description receives the value.
            cmd.Parameters.AddWithValue("@descricao", DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value)
            cmd.ExecuteNonQuery()
            Conexao.Close()
        Catch ex As Exception
            MsgBox("Erro Grava Forma Pagto. " & ex.Message)
        End Try

        ' Formatted with two decimals. When txtValorTotalFixo already holds the same formatting
        ' (for example "1.234,50"), the texts match and the screen turns green. A text mismatch
        ' leaves the colours and button as they were.
        txtRecebido.Text = FormatNumber(txtValorTotalFixo.Text, 2)

        If txtRecebido.Text = txtValorTotalFixo.Text Then
            txtRecebido.ForeColor = Color.Green
            LabelTituloRecebido.ForeColor = Color.Green
            Caixa.Labelrecebimento.ForeColor = Color.Green
            cmdConfirmarPagamento.Enabled = True
        End If
    End Sub
#End Region

#Region " DoubleClick no Grid de Pagamento. "
    ''' <summary>
    ''' Double-click opens the value entry form for the clicked method. When LimparAoDoubleClick is
    ''' 1, it first wipes every assigned amount and resets the received value to 0,00, so entry
    ''' starts from nothing.
    ''' </summary>
    Public Sub DataGridViewTelaRecebimento_cellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewTelaRecebimento.CellDoubleClick
        LinhaGrid = DataGridViewTelaRecebimento.CurrentRow.Index
        If LimparAoDoubleClick = 1 Then
            LinhaGrid = DataGridViewTelaRecebimento.CurrentRow.Index
            Sql = "update formapagto set valor = '0,00'"
            Try
                ' Zeraremos o campo valor para evitar acumulação de valores nas formas de pagamentos.
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd = New OleDb.OleDbCommand(Sql, Conexao)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Cell Double. " & ex.Message)
            End Try
            ' Atualiza o Grid com a forma de pagamento selecionada.
            GridPagamento()
            txtRecebido.Text = "0,00"
            txtRecebido.ForeColor = Color.Black
            LabelTituloRecebido.ForeColor = Color.Black
            Caixa.Labelrecebimento.ForeColor = Color.Black
            ' Restores the clicked row after GridPagamento reselected row 0; the Tipo lookup below
            ' depends on the current row.
            DataGridViewTelaRecebimento.CurrentCell = DataGridViewTelaRecebimento.Rows(LinhaGrid).Cells(0)
        End If

        Sql = "select * from FormaPagto where Formapagto.descriçãopagto = ?  "

        Try
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            ' The method's Tipo is read from the database by description, not from the hidden grid
            ' column.
            cmd.Parameters.AddWithValue("@descricao", DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read() Then
                Dim Tipo As String
                Tipo = MyDR.Item("Tipo")
                ' A value form opens only while something is still owed, or when the total is
                ' negative. For example, received 0,00 against a total of 50,00 gives 0 < 50, so
                ' the form for the row's Tipo opens. Received 50,00 against the same total shows
                ' the "already received" message instead.
                If ((CDbl(txtRecebido.Text) < CDbl(txtValorTotalFixo.Text)) Or (CDbl(txtValorTotalFixo.Text) < 0)) Then

                    If Tipo = "DIN" Then
                        ' Cash can be added only once: a nonzero AddPagto1xDIN blocks a second DIN
                        ' entry. The other types have no such check on double-click.
                        If AddPagto1xDIN = 0 Then
                            frmTelaValorDinheiro.ShowDialog()
                        Else
                            MsgBox("Tipo de recebimento 'DIN' já realizado, verificar", MsgBoxStyle.Information)
                        End If
                    Else
                        If Tipo = "CTC" Then
                            frmTelaValorCartao.ShowDialog()
                        Else
                            If Tipo = "CHE" Then
                                frmTelaValorCheque.ShowDialog()
                            Else
                                If Tipo = "OUT" Then
                                    frmTelaValorOutros.ShowDialog()
                                Else
                                    MsgBox("Verificar Tipo de Pagamento!", MsgBoxStyle.Critical)
                                End If
                            End If
                        End If
                    End If
                Else
                    MsgBox("Valor Total Já Recebido!", MsgBoxStyle.Information, "ATENÇÃO!")
                End If
            End If
        Catch faz4 As Exception
            MsgBox("Erro Durante a Leitura da Tabela FormaPagto: " & faz4.Message.ToString, 16, "xERRORx")
        End Try
    End Sub
#End Region

#Region " Atualizar Tela Recebimento. "
    Private Sub cmdAtualizarTelaRecebimento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAtualizarTelaRecebimento.Click
        ' Only clears the data; focus goes back to the grid so keyboard navigation works at once.
        ConfirmaPagto.Limpando_Dados()
        DataGridViewTelaRecebimento.Focus()
    End Sub

#End Region

#Region " Cancela Recebimento "
    Private Sub cmdCancelRecebimento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelRecebimento.Click
        ConfirmaPagto.Limpando_Dados()
        CartãoCrédito.Close()
        Cheque.Close()
        frmTelaValorCartao.Close()
        frmTelaValorCheque.Close()
        frmTelaValorDinheiro.Close()
        frmTelaValorOutros.Close()
        Caixa.Atualizar()
        ' Same teardown as Escape, but this one also sets ws_erro to "1".
        ws_erro = "1"
        Close()
    End Sub
#End Region

#Region " Confirma Recebimento "
    Public Sub cmdConfirmarPagamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfirmarPagamento.Click
        ConfirmandoPagamento()
    End Sub

    ''' <summary>
    ''' Entry point for both the button and F10. The checks here are numeric through CDbl, unlike
    ''' the text comparisons elsewhere. A blank value becomes 0 and is rejected. "50" against a
    ''' total of "50,00" passes, because both convert to 50.
    ''' </summary>
    Public Sub ConfirmandoPagamento()
        If txtRecebido.Text.Trim = "" Then txtRecebido.Text = 0
        If CDbl(txtRecebido.Text) = 0 Then
            MsgBox("Verificar valor recebido.", 64)
            Exit Sub
        End If
        If CDbl(txtValorTotalFixo.Text) <> CDbl(txtRecebido.Text) Then
            MsgBox("Valor recebido não confere.", 64)
            Exit Sub
        End If

        EmiteSatAposReceber = False
        ' Disabled before the long sequence starts. The early exits below leave it disabled, and
        ' F10 still reaches this method directly.
        cmdConfirmarPagamento.Enabled = False
        Caixa.LInhaLog = Caixa.LInhaLog & Now & " - verificando pedido: " & UltimoPedido & vbNewLine

        ' Nothing means the order was not found. The sequence then stops before any stock, print
        ' or status step runs.
        ListaDePedidos = opedidos.ConsultarPedidoItens(UltimoPedido)
        If ListaDePedidos Is Nothing Then
            MsgBox("Pedido: " & UltimoPedido & " não encontrado(lista).", 16)
            Exit Sub
        End If

        Caixa.LInhaLog = Caixa.LInhaLog & Now & " - verificando formas de pagamento usados na compra: " & UltimoPedido & vbNewLine
        ' The payment forms are collected before stock movement and status change; those later
        ' steps run only after this call returns.
        ConfirmaPagto.PegaFormasDePagamentosUsadasNaCompra(ListaDePedidos)

        ' Stock is written off at the till only when the BaixaEstoqueCaixa setting is "S".
        If mVariaveisConfig.BaixaEstoqueCaixa = "S" Then
            Caixa.LInhaLog = Caixa.LInhaLog & Now & " - verificando tratamento de movimento: " & UltimoPedido & vbNewLine
            ConfirmaPagto.Tratamento_De_Movimento(ListaDePedidos)
            Caixa.LInhaLog = Caixa.LInhaLog & Now & " - concluído verificando tratamento de movimento: " & UltimoPedido & vbNewLine
        End If

        ' Printing happens when the ini key "imprime" is "S". If "PerguntarImprimir" is also "S",
        ' the user is asked first; 36 gives Yes/No buttons with a question icon.
        If Fu_le_Meuini("Caixa", "imprime", 3).Trim.ToUpper = "S" Then      'Se usuario não configurou no MeuIni "NÃO Imprime" mesmo
            If Fu_le_Meuini("caixa", "PerguntarImprimir", 3).Trim.ToUpper = "S" Then
                If MsgBox("Imprimir pedido?", 36) = vbYes Then
                    Caixa.LInhaLog = Caixa.LInhaLog & Now & " - imprimindo segunda via: " & UltimoPedido & vbNewLine
                    ImpCupomNaoFiscal.ImprimirSegundaVia()
                End If
            Else
                Caixa.LInhaLog = Caixa.LInhaLog & Now & " - imprimindo segunda via: " & UltimoPedido & vbNewLine
                ImpCupomNaoFiscal.ImprimirSegundaVia()
            End If
        End If

        Caixa.LInhaLog = Caixa.LInhaLog & Now & " - alterando status do pedido: " & UltimoPedido & vbNewLine
        ' The status changes before any fiscal coupon is attempted, so a declined or interrupted
        ' SAT step does not undo it.
        ConfirmaPagto.Mudando_Status()

        ' With the SAT question enabled, Limpando_Dados is skipped so the order data is still
        ' available for the fiscal coupon below.
        If mVariaveisConfig.PerguntarSatAposReceber = "S" Then  'só começa a perguntar depois da tela de receber
            EmiteSatAposReceber = True
        Else
            ConfirmaPagto.Limpando_Dados()
        End If

        If Fu_le_Meuini("Caixa", "NFCe", 3).ToUpper <> "S" Then ' apenas se não for  Nota fiscal de consumidor
            If mVariaveisConfig.PerguntarSatAposReceber = "S" Then  'só começa a perguntar depois da tela de receber
                If MsgBox("Emitir Cupom SAT Fiscal?", 36) = vbYes Then
                    Caixa.LInhaLog = Caixa.LInhaLog & Now & " - solicitando CPF/CGC: " & UltimoPedido & vbNewLine
                    ' The customer name in column 1 of the Caixa grid decides the source of the
                    ' CPF/CNPJ. "CONSUMIDOR" asks the operator unless PedirCpf is "N". Any other
                    ' customer is looked up by the order number in column 0.
                    If Trim(Caixa.DataGridView1.CurrentRow.Cells(1).Value.ToString().ToUpper()) = "CONSUMIDOR" Then
                        If UCase(Trim(Fu_le_Meuini("Caixa", "PedirCpf", 3))) <> "N" Then
                            frmCpfCnpj.ShowDialog()
                            ' An escape in the CPF dialog leaves here. The reset of totals, the
                            ' log write and the Close below are all skipped, and the form stays
                            ' open.
                            If EscCNPJ Then Exit Sub
                        End If
                    Else
                        CaixaModulo.ImpCpfCnpj = buscaCPFCNPJ(Caixa.DataGridView1.CurrentRow.Cells(0).Value)
                        If Trim(CaixaModulo.ImpCpfCnpj) = String.Empty Then
                            frmCpfCnpj.ShowDialog()
                            If EscCNPJ Then Exit Sub
                        Else
                            ' Keeps digits only. For example, "11.222.333/0001-44" becomes
                            ' "11222333000144".
                            CaixaModulo.ImpCpfCnpj = CaixaModulo.ImpCpfCnpj.Replace(".", "").Replace(",", "").Replace("-", "").Replace("/", "")

                        End If
                    End If
                    'se passe pelas validações, imprime cupom fiscal
                    Caixa.LInhaLog = Caixa.LInhaLog & Now & " - verificando impressão do cupom fiscal: " & UltimoPedido & vbNewLine
                    Caixa.Impressao_Manual_Cupom_Fiscal()
                End If
            End If
        End If

        ' From here the Caixa form is reset for the next sale, and the log collected in LInhaLog
        ' during this method is written to disk.
        troco = 0
        troco2 = 0
        Caixa.LabelValorTotal.Text = "0,00"
        Caixa.Labelrecebimento.Text = "0,00"
        ' baixaNoPedido decides which view Caixa returns to: the initial grid, or the list
        ' produced by Baixados.
        If baixaNoPedido = False Then
            Caixa.GridInicial()
            Caixa.Atualizar()
        Else
            Caixa.Baixados()
        End If
        Cursor = Cursors.Default
        log(Caixa.LInhaLog, Caixa.ArquivoLog)
        Close()
    End Sub

    ''' <summary>
    ''' Returns the CPF/CNPJ of the customer linked to the order, or an empty string. It returns
    ''' empty when there is no row, the column is null or blank, or an error occurred (after a
    ''' message). The order number is concatenated into the SQL, so it must be numeric text. Only
    ''' the first row read is used.
    ''' </summary>
    Friend Function buscaCPFCNPJ(numPed As String) As String
        Sql = "SELECT DISTINCT cgccpf FROM Pedidos, clientes WHERE cliente = codigoCliente And número = " & numPed
        Dim CPF As String = String.Empty
        Try
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader()

            If MyDR.Read() Then
                If IsDBNull(MyDR!cgccpf) OrElse (Trim(MyDR!cgccpf) = "") Then
                    CPF = ""
                Else
                    CPF = MyDR!cgccpf
                End If
            End If

            If Conexao.State = ConnectionState.Open Then Conexao.Close()
            MyDR.Close()
        Catch ex As Exception
            MsgBox("Erro Busca CPF2. " & ex.Message)
        End Try
        Return CPF ' valor do cpf

    End Function
#End Region

#Region " Botão Chamar Forma de Pagamento "
    ''' <summary>
    ''' Launches the external payment-method program from the application folder with focus, or
    ''' reports that the file was not found.
    ''' </summary>
    Private Sub cmdChamaFormaPagto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChamaFormaPagto.Click
        ErrorProvider1.Clear()
        If System.IO.File.Exists(App_Path() & "\FormaPagto.ex") Then

            Shell(App_Path() & "\FormaPagto.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Aquivo Não Encontrado. FormaPagto.ex", MsgBoxStyle.Critical,)
        End If
    End Sub
#End Region

#Region " KeyPress dos TextBox da Tela "
    Private Sub txtValorTotalFixo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorTotalFixo.KeyPress
        ' Sonada decides per character code; a result of 0 marks the key as handled, so the
        ' character never reaches the text box.
        If Sonada(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtRecebido_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRecebido.KeyPress
        If Sonada(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

#Region " Controles da Tecla TAB E Setas no Grid Pagamento "
    ''' <summary>
    ''' The arrow keys move the assigned total along with the selection. Only the grid's bound table
    ''' changes here; FormaPagto keeps its values until Enter or a click writes them.
    ''' </summary>
    Private Sub DataGridViewTelaRecebimento_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridViewTelaRecebimento.KeyDown
        If e.KeyCode = Keys.Down Then
            If LimparAoDoubleClick = 1 Then
                txtRecebido.ForeColor = Color.Green
                LabelTituloRecebido.ForeColor = Color.Green
                txtRecebido.Text = Format(ValorTotalPedidoTelaRecebimento, "#####0.00")
                cmdConfirmarPagamento.Enabled = True
                Dim LinhasDoGrid As String
                LinhasDoGrid = DataGridViewTelaRecebimento.RowCount
                LinhaGrid = DataGridViewTelaRecebimento.CurrentRow.Index
                ' With 4 rows and the last row (index 3) selected, 3 + 1 = 4, so the total wraps
                ' to row 0. e.Handled stops the grid from moving the selection again.
                If LinhaGrid + 1 = LinhasDoGrid Then
                    DataGridViewTelaRecebimento.CurrentRow.Cells(1).Value = "0,00"
                    DataGridViewTelaRecebimento.CurrentCell = DataGridViewTelaRecebimento.Item(1, 0)
                    DataGridViewTelaRecebimento.CurrentRow.Cells(1).Value = Format(ValorTotalPedidoTelaRecebimento, "#####0.00")
                    e.Handled = True
                Else
                    DataGridViewTelaRecebimento.CurrentRow.Cells(1).Value = "0,00"
                    DataGridViewTelaRecebimento.CurrentCell = DataGridViewTelaRecebimento.Item(1, LinhaGrid + 1)
                    DataGridViewTelaRecebimento.CurrentRow.Cells(1).Value = Format(ValorTotalPedidoTelaRecebimento, "###0.00")
                    ' Puts the selection back on the original row without marking the key handled.
                    ' The grid's own Down handling then moves to LinhaGrid + 1, the row that just
                    ' received the total.
                    DataGridViewTelaRecebimento.CurrentCell = DataGridViewTelaRecebimento.Rows(LinhaGrid).Cells(0)
                End If
            End If
        End If

        If e.KeyCode = Keys.Up Then
            If LimparAoDoubleClick = 1 Then
                LinhaGrid = DataGridViewTelaRecebimento.CurrentRow.Index
                ' Row 0 wraps upward to the last row. Otherwise the same
                ' restore-then-let-the-grid-move pattern as the Down branch applies.
                If LinhaGrid = "0" Then
                    DataGridViewTelaRecebimento.CurrentRow.Cells(1).Value = "0,00"
                    DataGridViewTelaRecebimento.CurrentCell = DataGridViewTelaRecebimento.Item(1, DataGridViewTelaRecebimento.RowCount - 1)
                    DataGridViewTelaRecebimento.CurrentRow.Cells(1).Value = Format(ValorTotalPedidoTelaRecebimento, "#####0.00")
                    e.Handled = True
                Else
                    DataGridViewTelaRecebimento.CurrentRow.Cells(1).Value = "0,00"
                    DataGridViewTelaRecebimento.CurrentCell = DataGridViewTelaRecebimento.Item(1, LinhaGrid - 1)
                    DataGridViewTelaRecebimento.CurrentRow.Cells(1).Value = Format(ValorTotalPedidoTelaRecebimento, "#####0.00")
                    DataGridViewTelaRecebimento.CurrentCell = DataGridViewTelaRecebimento.Rows(LinhaGrid).Cells(0)
                End If
            End If
        End If

        If e.KeyCode = Keys.Enter Then
            ' Removes thousands dots so text equality with txtRecebido can hold. For example,
            ' "1.234,50" becomes "1234,50", matching a received value formatted as "1234,50".
            txtValorTotalFixo.Text = txtValorTotalFixo.Text.Replace(".", "")
            If CDbl(If(txtRecebido.Text = "", "0", txtRecebido.Text)) < CDbl(txtValorTotalFixo.Text) Then
                ' Uses the hidden Tipo column. Each type opens its value form only while its
                ' AddPagto1x flag is 0, so each type can be entered only once by this key.
                If DataGridViewTelaRecebimento.CurrentRow.Cells(2).Value = "DIN" Then
                    If AddPagto1xDIN = 0 Then
                        frmTelaValorDinheiro.ShowDialog()
                    End If
                Else
                    If DataGridViewTelaRecebimento.CurrentRow.Cells(2).Value = "CTC" Then
                        If AddPagto1xCTC = 0 Then
                            frmTelaValorCartao.ShowDialog()
                        End If
                    Else
                        If DataGridViewTelaRecebimento.CurrentRow.Cells(2).Value = "CHE" Then
                            If AddPagto1xCHE = 0 Then
                                frmTelaValorCheque.ShowDialog()
                            End If
                        Else
                            If (DataGridViewTelaRecebimento.CurrentRow.Cells(2).Value = "OUT") Then
                                If AddPagto1xOUT = 0 Then
                                    frmTelaValorOutros.ShowDialog()
                                End If
                            End If
                        End If
                    End If
                End If
            ElseIf txtRecebido.Text = txtValorTotalFixo.Text Then
                If LimparAoDoubleClick = 1 Then
                    ' Zeraremos o campo valor para evitar acumulação de valores nas formas de pagamentos.
                    Sql = "update formapagto set valor = '0,00'"
                    Try
                        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                        cmd = New OleDb.OleDbCommand(Sql, Conexao)
                        cmd.ExecuteNonQuery()

                        Dim ValorForma As String
                        If TipoBcoDados = "SQL" Then
                            ValorForma = txtValorTotalFixo.Text.Replace(".", "").Replace(",", ".")
                        Else
                            ValorForma = txtValorTotalFixo.Text
                        End If
                        Sql = "update formapagto Set valor = ? where descriçãopagto = ?"
                        cmd = New OleDb.OleDbCommand(Sql, Conexao)
                        cmd.Parameters.AddWithValue("@valor", ValorForma)
                        cmd.Parameters.AddWithValue("@descricao", DataGridViewTelaRecebimento.CurrentRow.Cells(0).Value)
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Erro Recebimento keydown." & ex.Message)
                    End Try
                    ' Pauses the UI thread for half a second between the database write and the
                    ' confirmation.
                    System.Threading.Thread.Sleep(500)
                    cmdConfirmarPagamento.PerformClick()
                    e.Handled = True
                Else
                    cmdConfirmarPagamento.PerformClick()
                    e.Handled = True
                End If
            End If
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Empty handler; grid interaction goes through CellClick, CellDoubleClick and KeyDown.
    ''' </summary>
    Private Sub DataGridViewTelaRecebimento_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewTelaRecebimento.CellContentClick

    End Sub


    ''' <summary>
    ''' Empty handler; the fixed total is read directly by the other methods when needed.
    ''' </summary>
    Private Sub txtValorTotalFixo_TextChanged(sender As Object, e As EventArgs) Handles txtValorTotalFixo.TextChanged

    End Sub
End Class
