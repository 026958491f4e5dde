' Handles the cash-register form's buttons: checking and opening the day's cash, reprinting a
' receipt, leaving, opening other dialogs, and emitting a fiscal coupon for orders selected in
' DataGridView1. The coupon path reads ini settings through Fu_le_Meuini and validates the
' selection. It then fills ListaDePedidosSelecionados and UltimoPedido, loads the order with
' OPedidos.ConsultarPedido, prints it with Impressao_Manual_Cupom_Fiscal, and refreshes the grid.
' The form-level fields MySql, cmd, Conexao and MyDrVerificar are shared between handlers, and
' LInhaLog collects log text that is written to ArquivoLog at the end.
Imports System.Data.OleDb
Imports Reports


Imports System.Threading
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports Caixa.Model
Imports Caixa.BLL

Partial Public Class Caixa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets an order's status to '1' using the shared Conexao, which is opened if closed and closed
    ''' again in Finally. Errors are shown in a message box and not rethrown.
    ''' </summary>
    Private Function CorrigirStatusEmCaixa(ByVal Pedido As Double)

        ' The order number is concatenated straight into the SQL, so a Pedido of 1234 gives "...
        ' where número =1234".
        MySql = "update pedidos set status ='1' where número =" & Pedido
        Try

            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("Erro atualizando status em pedido. " & Err.Description)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try


    End Function

    Private Sub cmdSegundaVia_Click(sender As Object, e As EventArgs) Handles cmdSegundaVia.Click

        ' Nothing happens on an empty grid, and selecting more than one row is refused.
        If DataGridView1.RowCount > 0 Then

            If DataGridView1.SelectedRows.Count > 1 Then

                MsgBox("Selecionar apenas um pedido para impressão.", MsgBoxStyle.Information)

            Else

                Dim ofrImpressão = New cImpressao_Cupom_Nao_Fiscal
                ofrImpressão.ImprimirSegundaVia()

            End If



        End If

    End Sub

    Private Sub cmdAbreCaixa_Click(sender As Object, e As EventArgs) Handles cmdAbreCaixa.Click

        ' The date literal depends on the database type: quoted text from ConverteDataSQL for SQL,
        ' otherwise a #MM-dd-yyyy# literal.
        If TipoBcoDados = "SQL" Then

            MySql = "Select Data,Recebimento,valor from Caixa where data = '" & ConverteDataSQL(Today) & "' and Recebimento = 'Saldo Inicial' "

        Else

            MySql = "Select Data,Recebimento,valor from Caixa where data = #" & Format(Today, "MM-dd-yyyy") & "# and Recebimento = 'Saldo Inicial' "
        End If

        Try

            Conexao = New OleDbConnection(ConnectionString)

            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

            cmd = New OleDbCommand(MySql, Conexao)

            ' Because of CloseConnection, closing this reader in Finally also closes Conexao.
            MyDrVerificar = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' A 'Saldo Inicial' row for today means the cash is already open and its value is
            ' shown. With no such row, the opening form is shown.
            If MyDrVerificar.HasRows Then

                MyDrVerificar.Read()
                MsgBox("Caixa já aberto para data de " & Today & " valor R$ " & MyDrVerificar("valor"), MsgBoxStyle.Information)

            Else

                frmAberturaCaixa.Show()

            End If

        Catch ex As Exception

            MsgBox("erro: " & Err.Description)

        Finally

            If MyDrVerificar IsNot Nothing Then MyDrVerificar.Close()

        End Try

    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Finalizar()
    End Sub

    Private Sub btnLançamentos_Click(sender As Object, e As EventArgs) Handles btnLançamentos.Click

        Lançamentos.ShowDialog()

    End Sub

    Private Sub BtnECF_Click(sender As Object, e As EventArgs) Handles cmdSATCFe.Click

        frmSATExplore.ShowDialog()
    End Sub

    Private Sub cmdCFe_Click(sender As Object, e As EventArgs) Handles cmdCFe.Click

        ' Timer1 is stopped whenever the TempoAtualizaPedAuto setting is non-empty.
        If Fu_le_Meuini("caixa", "TempoAtualizaPedAuto", 10).Trim <> "" Then Timer1.Stop()

        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Pedido Para Impressão.", MsgBoxStyle.Critical)

            Exit Sub

        End If

        If PerguntarImprimirCFe = "S" Then

            If MsgBox("Deseja Gerar Cupom Fiscal?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "PerguntarImprimirCFe") = MsgBoxResult.No Then Exit Sub

        End If

        ' When the NFCe setting is "S", the SAT path below is skipped entirely. Gerar_NFCe runs
        ' only if ws_erro is not "1", and the handler returns either way.
        If Fu_le_Meuini("Caixa", "NFCe", 3).ToUpper = "S" Then
            If ws_erro <> "1" Then Gerar_NFCe()
            Exit Sub
        End If

        log(TimeOfDay & " - clicou no botão SAT", ArquivoLog)

        LInhaLog = LInhaLog & Now & " - clicou no botão SAT" & vbCrLf

        ' With several rows selected, every row must have the same customer in column 1 as the
        ' current row. Unreceived orders either block emission or ask for confirmation, depending
        ' on BloquearPedidosNaoRecebidos.
        If DataGridView1.SelectedRows.Count > 1 Then

            ListaDePedidosSelecionados.Clear()

            If DataGridView1.SelectedRows.Count > 1 Then


                Dim cliente As String = DataGridView1.CurrentRow.Cells(1).Value

                For Each row As DataGridViewRow In DataGridView1.SelectedRows

                    If cliente <> row.Cells(1).Value Then

                        MsgBox("Não é possível imprimir pedidos de clientes diferentes!", MsgBoxStyle.Exclamation, "ATENÇÃO!")
                        ListaDePedidosSelecionados.Clear()

                        Exit Sub

                    End If

                    If row.Cells("recebido").Value = "0" Then

                        If (Fu_le_Meuini("Caixa", "BloquearPedidosNaoRecebidos", 3).ToUpper = "S") Then

                            ' A Critical-only MsgBox returns OK, which is nonzero and so converts
                            ' to True, so this line always exits after showing the message.
                            If MsgBox("Pedido " & row.Cells(0).Value & " não foi Recebido.", MsgBoxStyle.Critical, " Impressao_Manual_Cupom_Fiscal") Then Exit Sub

                        Else

                            If MsgBox("Pedido " & row.Cells(0).Value & "  não foi Recebido, Confirma Impressão ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Atenção!") = MsgBoxResult.No Then Exit Sub

                            LInhaLog = LInhaLog & Now() & " - emitindo sat de pedido não recebido: " & row.Cells(0).Value & vbCrLf

                        End If

                    End If

                    ListaDePedidosSelecionados.Add(row.Cells(0).Value)

                Next

                ' The grouping permission is checked only after every selected row has passed
                ' validation and been added to the list.
                If Fu_le_Meuini("caixa", "permiteAgruparPedidos", 3).Trim.ToUpper = "N" Then

                    MsgBox("Agrupamento de pedidos não permitido.", MsgBoxStyle.Exclamation, "ATENÇÃO!")

                    Exit Sub

                End If

                Dim pedidos As New cProcessaPedidosSelecionados

                ' AgrupaPedido receives the collected order numbers, and its result becomes
                ' UltimoPedido, the order that is read and printed below.
                UltimoPedido = pedidos.AgrupaPedido(ListaDePedidosSelecionados)

            Else

                ListaDePedidosSelecionados.Add(DataGridView1.CurrentRow.Cells(0).Value)
                UltimoPedido = ListaDePedidosSelecionados(0)

            End If

        Else


            ' With a single selection, CurrentRow is used. There is the same received check, plus
            ' a confirmation when the "cupom" cell shows a coupon was already emitted.
            If DataGridView1.CurrentRow.Cells("recebido").Value = "0" Then

                If (Fu_le_Meuini("Caixa", "BloquearPedidosNaoRecebidos", 3).ToUpper = "S") Then

                    If MsgBox("Pedido " & DataGridView1.CurrentRow.Cells("número").Value & " não foi Recebido.", MsgBoxStyle.Critical, " Impressao_Manual_Cupom_Fiscal") Then Exit Sub

                Else


                    If MsgBox("Pedido " & DataGridView1.CurrentRow.Cells("número").Value & "  não foi Recebido, Confirma Impressão ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Atenção!") = MsgBoxResult.No Then Exit Sub

                    LInhaLog = LInhaLog & Now() & " - emitindo sat de pedido não recebido: " & DataGridView1.CurrentRow.Cells("número").Value & vbCrLf

                End If

            End If


            If DataGridView1.CurrentRow.Cells("cupom").Value = True Then

                If MsgBox("Atenção!! já foi emitido Sat Fiscal para o pedido " & DataGridView1.CurrentRow.Cells("número").Value & ", Deseja emitir um novo Cupom ? ", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atenção!") = MsgBoxResult.No Then Exit Sub

            End If

            ListaDePedidosSelecionados.Add(DataGridView1.CurrentRow.Cells(0).Value)
            UltimoPedido = DataGridView1.CurrentRow.Cells(0).Value

        End If

        ListaDePedidos = OPedidos.ConsultarPedido(UltimoPedido)

        ' A Nothing result aborts before the wait cursor is set, so the cursor needs no reset
        ' here.
        If ListaDePedidos Is Nothing Then
            MsgBox("erro na leitura do pedido: " & UltimoPedido, MsgBoxStyle.Information)
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor

        Impressao_Manual_Cupom_Fiscal()


        ' baixaNoPedido decides whether the grid is refreshed through Baixados or Atualizar.
        If baixaNoPedido Then

            Baixados()
            DataGridView1.Focus()

        Else

            Atualizar()
            DataGridView1.Focus()


        End If

        ' LInhaLog is written once here, so early exits above skip this write. It is not cleared
        ' in this handler, so text from earlier clicks is written again on later runs.
        log(LInhaLog, ArquivoLog)

        Cursor = Cursors.Default

    End Sub
End Class
