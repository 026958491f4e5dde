' Prints a 40-column cash summary for the date in DataDoCaixa, checks the current user's
' permissions for this screen, and reverses a received order when Delete is pressed in the grid.
' The summary loads the day's cash entries through oCaixa, sorts them into opening balance,
' withdrawals, "OUTROS" and ordinary receipts, and sends them to a VB6-compatible Printer.
' Deleting an order needs two confirmations and the master-password dialog. It then calls
' EstornarEstoque, which acts on the NúmeroDoPedido field filled by the key handler. Results and
' failures go through shared fields: ws_erro is set to "1" on failure, and LInhaLog collects log
' text that is written with log() only after a deletion completes.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports Caixa.CaixaModulo

Partial Public Class Caixa
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Private Sub Caixa_Resumo_40_Colunas()
        Dim wl_linha As String
        Dim wl_vendas, wl_saldo, wl_outros As Decimal
        wl_linha = 0
        wl_vendas = 0
        wl_outros = 0
        wl_saldo = 0
        ' Only a message is shown when the company is not found; the routine does not stop here.
        Empresa = oempresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Empresa Is Nothing Then
            MsgBox("empresa não localizada.", MsgBoxStyle.Critical)
        End If
        If TipoBcoDados = "SQL" Then
            ' Mid reads the date's text as dd/MM/yyyy and rebuilds it as yyyy/MM/dd, so
            ' 'dd/MM/yyyy' at positions 1, 4 and 7 becomes 'yyyy/MM/dd' for the lookup by receipt
            ' date.
            Caixax = oCaixa.ConsultarCaixaPorRecebimento(Mid(DataDoCaixa.Value, 7, 4) + "/" + Mid(DataDoCaixa.Value, 4, 2) + "/" + Mid(DataDoCaixa.Value, 1, 2))
        Else
            Caixax = oCaixa.ConsultarCaixaPorRecebimento(Mid(DataDoCaixa.Value, 7, 4) + "/" + Mid(DataDoCaixa.Value, 4, 2) + "/" + Mid(DataDoCaixa.Value, 1, 2))
        End If
        If Caixax Is Nothing Then
            MsgBox("Não existem movimento para a data informada.", MsgBoxStyle.Critical)
            ' ws_erro = "1" tells the caller that nothing was printed.
            ws_erro = "1"
            Exit Sub
        Else
            'Inicializa o controle de impressão passando o nome do relatório
            Try
                ' When the "pedido/impressorapadrao" setting in the ini file is not blank, that
                ' printer becomes the default before printing. The Finally block later switches
                ' back to ImpressoraPadrão.
                If Fu_le_Meuini("pedido", "impressorapadrao", 200).Trim <> "" Then
                    SetPrinterDefault(Fu_le_Meuini("pedido", "impressorapadrao", 200).Trim)
                End If
                Dim p As New Printer
                ' The job name is built as Caixa-<fantasia>-dd-MM-yyyy-<time>, with slashes
                ' replaced by dashes and colons removed, so it contains no path-like separators.
                p.DocumentName = "Caixa-" & Empresa.Fantasia & "-" & Format(DataDoCaixa.Value, "dd/MM/yyyy").Replace("/", "-") & "-" & TimeOfDay.ToShortTimeString.Replace(":", "")
                ' If the dialog is cancelled, the routine exits, but the Finally block still runs
                ' and restores the default printer.
                If PrintDialog1.ShowDialog() <> DialogResult.OK Then
                    ws_erro = "1"
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                ' A fixed-width font keeps the TAB(33) value column aligned on the 40-column
                ' layout.
                p.FontName = "Courier New"
                p.FontBold = True
                p.Print(Empresa.Fantasia)
                p.Print("Data: " & DataDoCaixa.Value)
                p.Print("Documento/Recebimento          Valor  R$ ")
                p.Print("------------------------------------------")
                p.Print()
                Dim lSaldoInicial, wl_sangria As Decimal
                Dim i As Integer
                lSaldoInicial = 0
                wl_sangria = 0
                For i = 0 To Caixax.Count - 1
                    ' Entries are classified by their Recebimento text in this order: "SALDO
                    ' INICIAL" first, then "SANGRIA", then everything else. A text containing both
                    ' words counts only as opening balance.
                    If Caixax.Item(i).Recebimento.ToUpper.Contains("SALDO INICIAL") Then
                        lSaldoInicial += Caixax.Item(i).valor
                    ElseIf Caixax.Item(i).Recebimento.ToUpper.Contains("SANGRIA") Then
                        wl_sangria += Caixax.Item(i).valor
                    Else
                        ' Negative ordinary entries are summed into wl_saldo. Positive entries are
                        ' counted as sales unless the text is exactly "OUTROS".
                        If Caixax.Item(i).valor < 0 Then
                            wl_saldo += Caixax.Item(i).valor
                        End If
                        If Caixax.Item(i).valor > 0 AndAlso Caixax.Item(i).Recebimento.ToUpper <> "OUTROS" Then
                            wl_vendas += Caixax.Item(i).valor
                        End If
                        ' "OUTROS" entries are not printed. Their value is negated and
                        ' accumulated, so an entry of -30 adds 30 to wl_outros.
                        If Caixax.Item(i).Recebimento.ToUpper = "OUTROS" Then
                            wl_outros = wl_outros + (Caixax.Item(i).valor * -1)
                        Else
                            ' Each other entry prints its name at column 0 and its value at column
                            ' 33. The "Standard" format gives thousand separators and two
                            ' decimals.
                            p.Print(TAB(0), Caixax.Item(i).Recebimento, TAB(33), Format(Caixax.Item(i).valor, "Standard"))
                        End If
                    End If
                Next i
                p.Print()
                p.Print(TAB(0), "vendas         : ", TAB(33), FormatNumber(wl_vendas, 2))
                p.Print()
                p.Print(TAB(0), "Saldo Inicial  : ", TAB(33), FormatNumber(lSaldoInicial, 2))
                p.Print()
                ' The cash balance is opening balance plus sales, e.g. 100.00 + 250.00 prints
                ' 350.00.
                p.Print(TAB(0), "Saldo de caixa  : ", TAB(33), FormatNumber(lSaldoInicial + wl_vendas, 2))
                ' EndDoc sends the accumulated page to the printer. Before this call, nothing has
                ' been spooled.
                p.EndDoc()
            Catch ex As Exception
                ' Any error from printer setup or printing ends up here and sets ws_erro.
                MsgBox("Erro na impressão, verificar impressora padrão: " & Err.Description)
                ws_erro = "1"
            Finally
                If Fu_le_Meuini("pedido", "impressorapadrao", 200).Trim <> "" Then
                    SetDefaultPrinter(ImpressoraPadrão)
                End If
            End Try
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The permission fields always start at False for ordinary users and are raised only from the
    ''' database row. If the query fails or finds no row, consult permission stays False, the user
    ''' is warned, and ws_erro becomes "1".
    ''' </summary>
    Private Sub VerificarPermissao()
        ws_erro = 0
        ' User code "999" gets all three permissions without a database lookup.
        If CodigoDoUsuario = "999" Then
            PermissãoParaAlterar = True
            PermissãoParaExcluir = True
            PermissãoParaConsultar = True
            Exit Sub
        End If
        PermissãoParaAlterar = False
        PermissãoParaExcluir = False
        PermissãoParaConsultar = False
        ' The query reads the row for this user and function 59. The single "?" placeholder is
        ' filled positionally by the parameter added below.
        MySql = " SELECT * FROM Permissao  WHERE idusuario =? and idfuncao=59"
        Try
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", CLng(CodigoDoUsuario))
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            ' CloseConnection makes closing the reader also close Conexao.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                If CBool(MyDR("alteracao")) Then PermissãoParaAlterar = True
                If CBool(MyDR("Exclusao")) Then PermissãoParaExcluir = True
                If CBool(MyDR("Consulta")) Then PermissãoParaConsultar = True
            End If
            MyDR.Close()
        Catch ex As Exception
            MsgBox("Erro Durante Leitura de Permissões de Usuário: " & Err.Description)
        End Try
        If Not PermissãoParaConsultar Then
            MsgBox("Usuário Sem Permissão.", MsgBoxStyle.Critical)
            ws_erro = "1"
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' While baixaNoPedido is set, each tick runs the BtnBaixados handler instead of the normal
        ' refresh.
        If baixaNoPedido Then
            Me.BtnBaixados.PerformClick()
            Exit Sub
        End If
        Atualizar()
    End Sub

    Private Sub DataGridView1_KeyUp(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyUp
        ' KeyUp is used so that the current row has already moved when the sum and the second grid
        ' are recalculated. F1 triggers the same refresh.
        If (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.F1) Then
            If DataGridView1.RowCount > 0 Then
                Soma_Pedidos_Selecionados()
                Preenche_Datagridview2()
            End If
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        Select Case e.KeyCode
            Case (Keys.Delete)
                ' Deletion needs three steps in turn: a Yes answer, then the master-password
                ' dialog setting senhadesconto, then exactly one selected row. The first cell of
                ' that row is taken as the order number.
                If MsgBox("Atenção!! Este Pedido Já Foi Recebido, Confirma Exclusão?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                    Exit Sub
                End If
                FrmSenhaMaster.ShowDialog()
                If Not senhadesconto Then
                    MsgBox("Opção Não Permitida.", vbCritical)
                    ' The form is closed explicitly so a later ShowDialog starts fresh.
                    FrmSenhaMaster.Close()
                    Exit Sub
                End If
                If DataGridView1.SelectedRows.Count = 1 Then
                    NúmeroDoPedido = DataGridView1.CurrentRow.Cells(0).Value
                    EstornarEstoque()
                End If
        End Select
    End Sub

    Private Sub EstornarEstoque()
        Dim i As Integer
        ' When stock is deducted at the cashier (BaixaEstoqueCaixa = "S"), the item quantities are
        ' returned to stock before the cash, order and movement records are changed. Otherwise
        ' only the cash record and order status are touched.
        If mVariaveisConfig.BaixaEstoqueCaixa = "S" Then
            ListaDePedidos = OPedidos.ConsultarPedidoItens(NúmeroDoPedido)
            If ListaDePedidos Is Nothing Then
                MsgBox("Erro: Pedido não encontrado, estoque não atualizado.", MsgBoxStyle.Critical)
                LInhaLog = LInhaLog & Now() & " Caixa, erro na leitura do pedido,estoque não estornado: " & NúmeroDoPedido & vbCrLf
                Exit Sub
            Else
                ' The cupom flag is read from the first element of the list. A Yes answer
                ' continues and logs that a fiscal coupon had already been issued.
                If ListaDePedidos(0).cupom = True Then
                    If MsgBox("Atenção!! Cupom Fiscal já emitido para este pedido, Confirma Exclusão?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                    LInhaLog = LInhaLog & Now() & " Caixa, excluido pedido no caixa, para cupom já emitido:" & NúmeroDoPedido & vbCrLf
                End If
                Conexao = New OleDb.OleDbConnection(CaixaModulo.ConnectionString)
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()

                ' The loop starts at index 1, so the element at index 0 gets no stock update. Each
                ' other item subtracts its qte from saídas, undoing the exit recorded at sale.
                For i = 1 To ListaDePedidos.Count - 1
                    Sql = "update produtos set saídas = saídas - ? where estoque_codigo = ?"
                    Try
                        cmd.CommandText = Sql
                        cmd = New OleDbCommand(Sql, Conexao)
                        cmd.Parameters.AddWithValue("?", ListaDePedidos.Item(i).qte)
                        cmd.Parameters.AddWithValue("?", ListaDePedidos.Item(i).produto & "")
                        cmd.ExecuteNonQuery()
                        LInhaLog = LInhaLog & Now() & " estoque do atualizado (estorno): " & ListaDePedidos.Item(i).produto & " pedido " & NúmeroDoPedido & vbCrLf
                    Catch ex As Exception
                        LInhaLog = LInhaLog & Now() & " erro ao atualizar estoque(estorno): " & ListaDePedidos.Item(i).produto & " pedido " & NúmeroDoPedido & vbCrLf
                        MsgBox("Erro Baixa de Estoque no produto: " & ListaDePedidos.Item(i).produto & " " & ex.Message)
                        ' On a failed item, updates already made to earlier items stay applied,
                        ' and the cash record is not deleted.
                        Conexao.Close()
                        Exit Sub
                    End Try
                Next i
                Conexao.Close()
                Try
                    Conexao = New OleDb.OleDbConnection(ConnectionString)
                    Conexao.Open()
                    ' Access accepts "delete * from", while SQL Server needs "delete from", so the
                    ' text depends on TipoBcoDados. Parameters bind by position because OleDb uses
                    ' "?" markers.
                    If TipoBcoDados = "SQL" Then
                        Sql = " delete  from caixa where documento =?"
                    Else
                        Sql = " delete * from caixa where documento =?"
                    End If
                    cmd = New OleDbCommand(Sql, Conexao)
                    cmd.CommandText = Sql
                    cmd.Parameters.AddWithValue("?", NúmeroDoPedido & "")
                    cmd.ExecuteNonQuery()
                    LInhaLog = LInhaLog & Now() & " registro do pedido, excluido do caixa: " & NúmeroDoPedido & vbCrLf

                    ' Status 0 puts the order back to its unreceived state so it can be received
                    ' again.
                    Sql = "update pedidos set status =0  where número =?"
                    cmd = New OleDbCommand(Sql, Conexao)
                    cmd.CommandText = Sql
                    cmd.Parameters.AddWithValue("?", CLng(NúmeroDoPedido))
                    cmd.ExecuteNonQuery()
                    LInhaLog = LInhaLog & Now() & " status do pedido atualizado " & NúmeroDoPedido & vbCrLf

                    If TipoBcoDados = "SQL" Then
                        Sql = "delete  from movimento where numdoc=?"
                    Else
                        Sql = "delete * from movimento where numdoc=?"
                    End If
                    cmd = New OleDbCommand(Sql, Conexao)
                    cmd.CommandText = Sql
                    cmd.Parameters.AddWithValue("?", NúmeroDoPedido & "")
                    cmd.ExecuteNonQuery()
                    LInhaLog = LInhaLog & Now() & " movimento excluido " & NúmeroDoPedido & vbCrLf

                    MsgBox("recebimento Excluído.", MsgBoxStyle.Information)
                    ' The log file is written only after all three statements succeed, and the
                    ' grid is refreshed afterwards.
                    log(LInhaLog, ArquivoLog)
                    Atualizar()
                Catch ex As Exception
                    MsgBox("Erro Durante Exclusão do Pedido: " & Err.Description)
                Finally
                    Conexao.Close()
                End Try
            End If
        Else
            '**********************************processa exclusão sem baixa de estoque:
            Try
                Conexao = New OleDb.OleDbConnection(ConnectionString)
                Conexao.Open()
                If TipoBcoDados = "SQL" Then
                    Sql = " delete  from caixa where documento =?"
                Else
                    Sql = " delete * from caixa where documento =?"
                End If
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.CommandText = Sql
                cmd.Parameters.AddWithValue("?", NúmeroDoPedido & "")
                cmd.ExecuteNonQuery()
                LInhaLog = LInhaLog & Now() & " registro excluido do caixa " & NúmeroDoPedido & vbCrLf
            Catch ex As Exception
                MsgBox("erro ao excluir lançamento caixa. " & Err.Description, MsgBoxStyle.Critical)
                Conexao.Close()
                Exit Sub
            End Try
            ' This block reuses the connection opened in the previous Try. If the delete failed,
            ' that block closed the connection and exited, so this update never runs. This path
            ' touches neither produtos nor movimento.
            Try
                Sql = "update pedidos set status =0  where número =?"
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.CommandText = Sql
                cmd.Parameters.AddWithValue("?", CLng(NúmeroDoPedido))
                cmd.ExecuteNonQuery()
                LInhaLog = LInhaLog & Now() & " status do pedido atualizado " & NúmeroDoPedido & vbCrLf
            Catch ex As Exception
                MsgBox("erro ao atualizar status no pedido. " & Err.Description, MsgBoxStyle.Critical)
                Exit Sub
            Finally
                Conexao.Close()
            End Try
            MsgBox("recebimento Excluído.", MsgBoxStyle.Information)
            log(LInhaLog, ArquivoLog)
            Atualizar()
        End If
    End Sub

    ''' <summary>
    ''' The labels act as clickable shortcuts that open dialogs, refresh, or run the receive
    ''' button's handler.
    ''' </summary>
    Private Sub Label11_Click(sender As Object, e As EventArgs) Handles Label11.Click
        LocalizarPedidos.ShowDialog()
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        Comanda.ShowDialog()
    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click
        Atualizar()
    End Sub

    Private Sub Label8_Click(sender As Object, e As EventArgs) Handles Label8.Click
        Me.BtnReceber.PerformClick()
    End Sub

    Private Sub DataDoCaixa_ValueChanged(sender As Object, e As EventArgs) Handles DataDoCaixa.ValueChanged
        ' Changing the date runs the same action as clicking BtnDoDia.
        Me.BtnDoDia.PerformClick()
    End Sub

    Private Sub DataDoCaixa_MouseMove(sender As Object, e As MouseEventArgs)

    End Sub

    Private Sub DataDoCaixa_MouseCaptureChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub DataDoCaixa_MouseUp(sender As Object, e As MouseEventArgs)

    End Sub

    Private Sub DataDoCaixa_Validated(sender As Object, e As EventArgs)

    End Sub

    Private Sub LabelValorTotal_Click(sender As Object, e As EventArgs)

    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the designer
        ' components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
