' Manages order items and saving for the order form, using module-level state (Sql, cmd, MyDR, the
' Conexao/ConexaoWped connections, ListadePedidos, UltimoPedido1 and the ws_ flags) shared with
' the rest of the class. The save button runs user-facing validation and then calls
' GravandoPedidoEmp01_TB1. That routine blocks re-saving orders already received or already posted
' to stock, totals the grid, and dispatches on the operation text to the matching Operaçao
' routine. The Troca path deletes the previous order and re-saves it as a sale under the same
' number, with the troca flags raised only while stock movement is recorded.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes the grid's current product from pedido1 for the given lançamento, deleting only
    ''' after a select confirms that a matching row exists.
    ''' </summary>
    Public Sub DeletaProdutoDGV(ByVal lançamento As Integer)

        ' The connection is rebuilt from its string before reopening whenever it is found closed.
        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped = New OleDbConnection(ConnectionStringWped)
            ConexaoWped.Open()
        End If

        Sql = "select status from pedido1 where produto = ? and lançamento = ?"

        cmd = New OleDbCommand(Sql, ConexaoWped)
        ' OleDb binds ? placeholders by position and ignores the parameter names, so product must
        ' be added before lançamento to match the SQL.
        cmd.Parameters.AddWithValue("@produto", Convert.ToString(DataGridviewPedido1.CurrentRow.Cells(0).Value))
        cmd.Parameters.AddWithValue("@lancamento", lançamento)
        MyDR = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

        Try
            If MyDR.Read() Then

                Sql = "Delete * from pedido1 where produto = ? " & _
                    " and lançamento = ?"

                cmd = New OleDbCommand(Sql, ConexaoWped)
                cmd.Parameters.AddWithValue("@produto", Convert.ToString(DataGridviewPedido1.CurrentRow.Cells(0).Value))
                cmd.Parameters.AddWithValue("@lancamento", lançamento)
                cmd.ExecuteNonQuery()

                ' The log entry records the time, the product code from the grid's first cell, the
                ' order number and the delete statement text.
                MeuLog.log(String.Format("{0}", Now & " - Item: " & DataGridviewPedido1.CurrentRow.Cells(0).Value & " excluido do pedido: " & txtPedNumTB1.Text & " " & Sql), App_Path() & "LOGwalleg.dat")

            End If

        Catch ex As Exception
            MsgBox("Erro ao Excluir o Produto! " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try

        ' Closes the pedido connection on every path so the next caller finds it closed and
        ' reopens it.
        If ConexaoWped.State = ConnectionState.Open Then
            ConexaoWped.Close()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the status of the order typed in txtPedNumTB1 and opens frmPermissao modally when
    ''' that status is anything other than "0".
    ''' </summary>
    Public Sub VerificaStatusPedido_TB1()

        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
        End If

        Sql = "select status from pedidos where número = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        ' Val turns an empty or non-numeric order number into 0.
        cmd.Parameters.AddWithValue("@numero", Val(txtPedNumTB1.Text))
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Try
            If MyDR.Read = True Then
                If MyDR("Status") <> "0" Then
                    ' The reader is closed before the modal permission dialog opens, and it is
                    ' closed again after the Try block.
                    MyDR.Close()
                    frmPermissao.ShowDialog()
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Verificando Status do Pedido: " & Err.Description)
        End Try
        MyDR.Close()

    End Sub

    ''' <summary>
    ''' Validates the form in order (items, operation, seller, optional type/status alerts, field
    ''' lengths, purchase order) and stops at the first failure before saving.
    ''' </summary>
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click

        If DataGridviewPedido1.Rows.Count = 0 Then
            MsgBox("Favor Inserir Itens do Pedido.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Conferência skips every later check and save step and goes straight to its own routine.
        If cboxOperacaoTB1.Text = "Conferência" Then
            OperaçãoConferência()
            Exit Sub
        End If

        If cboxOperacaoTB1.Text = "" Then
            MsgBox("Favor Selecionar Operação.", MsgBoxStyle.Critical)
            cboxOperacaoTB1.Focus()
            Exit Sub
        End If

        If cboxVendedorTB1.Text = "" Then
            MsgBox("Favor Selecionar Vendedor.", MsgBoxStyle.Critical)
            cboxVendedorTB1.Focus()
            Exit Sub
        End If

        ' The type and status combos are required only when the Pedido/Alertas ini setting is "S",
        ' compared trimmed and case-insensitively.
        If UCase(Trim(Fu_le_Meuini("Pedido", "Alertas", 3))) = "S" Then
            If ComboTipoPedido.Text = "" Then
                MsgBox("Verificar Tipo de Pedido.", MsgBoxStyle.Critical)
                cboxOperacaoTB1.Focus()
                Exit Sub
            End If

            If ComboStatus1.Text = "" Then
                MsgBox("Verificar Status do Pedido", MsgBoxStyle.Critical)
                cboxOperacaoTB1.Focus()
                Exit Sub
            End If

        End If

        If txtPedNumTB1.Text.Length > 10 Then
            MsgBox("Atenção! Verificar Tamanho do Número do Pedido.", MsgBoxStyle.Critical)
            txtPedNumTB1.Focus()
            Exit Sub
        End If

        If TxtVolumes.Text.Length > 5 Then
            MsgBox("Atenção! Verificar Número do Volume.", MsgBoxStyle.Critical)
            TxtVolumes.Focus()
            Exit Sub
        End If

        ' A purchase order of "0" is treated as blank, so no duplicate lookup runs for it.
        If TxtOrdemDeCompra.Text = "0" Then
            TxtOrdemDeCompra.Text = ""
        End If

        ' Warns when the purchase order is already used: for a new order (blank number) any match
        ' warns, and for an existing order only a match on a different order number warns.
        ' Answering Yes logs the reuse and saving continues.
        If TxtOrdemDeCompra.Text.Trim <> "" Then
            ListadePedidos = Opedidos.ConsultarPedidoordemCompra(TxtOrdemDeCompra.Text)
            If ListadePedidos IsNot Nothing Then
                If txtPedNumTB1.Text.Trim = "" Then
                    If MsgBox("Atenção!! Ordem de compra já existe para o  pedido: " & ListadePedidos(0).número & ", deseja continuar  ?", vbCritical + vbYesNo) = vbNo Then
                        Exit Sub
                    Else
                        MeuLog.log(String.Format("{0}", Now & " - Ordem de compra " & TxtOrdemDeCompra.Text & " alterada no pedido " & ListadePedidos(0).número), App_Path() & "LOGwalleg.dat")
                    End If
                Else
                    If ListadePedidos(0).número <> txtPedNumTB1.Text.Trim Then
                        If MsgBox("Atenção!! Ordem de compra já existe para o  pedido: " & ListadePedidos(0).número & ", deseja continuar  ?", vbCritical + vbYesNo) = vbNo Then
                            Exit Sub
                        Else
                            MeuLog.log(String.Format("{0}", Now & " - Ordem de compra " & TxtOrdemDeCompra.Text & " alterada no pedido " & ListadePedidos(0).número), App_Path() & "LOGwalleg.dat")
                        End If
                    End If
                End If
            End If
        End If

        ' When Comanda is "S", NumComanda is cleared and frmComanda is shown modally before the
        ' order is written.
        If Comanda = "S" Then
            NumComanda = ""
            frmComanda.ShowDialog()
        End If

        LimparTela = True
        ' The button stays disabled while the save runs so a second click cannot start another
        ' save.
        btnSalvar.Enabled = False
        GravandoPedidoEmp01_TB1()
        btnSalvar.Enabled = True
        ' UltimoPedido1 holds the number the save routines left behind, which becomes the current
        ' nPedido.
        nPedido = UltimoPedido1

        If Comanda = "" Then
            WritePrivateProfileString("Pedido", "Comanda", "N", ArquivoIni)
        End If

        If ResetarOperaçãoVenda = True Then
            cboxOperacaoTB1.Text = "Venda"
        End If

        Agrupamento = False

        txtCodProdTB1.Select()

    End Sub

    ''' <summary>
    ''' Replaces an earlier order with the current one for a trade, provided the new total does not
    ''' exceed the old order's first item value plus its small-value items.
    ''' </summary>
    Private Sub GravarPedidoTroca(ByVal XOperação As String, ByVal NumPedido As String, ByVal TotalDoPedido As Decimal)
        Dim i As Integer
        Dim TotaldosFretes As Decimal
        If Trim(NumPedido) = "" Then
            MsgBox("Favor Informar o Pedido para Troca.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Trim(Fu_le_Meuini("pedido", "SenhaDesconto", 50)) <> "" Then
        End If
        TotaldosFretes = 0
        ListadePedidos = Opedidos.ConsultarPedidoItens(NumPedido)

        If ListadePedidos Is Nothing Then
            MsgBox("Pedido Não Encontrado.")
        Else


            For i = 0 To ListadePedidos.Count - 1

                ' Items under 0.99 are summed as freight. Example: old items 100.00, 0.50 and 0.50
                ' give a limit of 101.00, so a current total of 101.50 cancels the trade.
                If ListadePedidos(i).valor < 0.99 Then
                    TotaldosFretes = TotaldosFretes + ListadePedidos(i).valor
                End If
            Next


            If TotalDoPedido > (ListadePedidos(0).valor + TotaldosFretes) Then
                MsgBox("Atenção! Valor do Pedido Atual: " & Format(TotalDoPedido) & ", Não Pode Ser Maior Que Pedido Anterior: " & _
                       Format(ListadePedidos(0).valor, "0.00") & ", Operação Cancelada.", MsgBoxStyle.Information)
                Exit Sub
            End If

            ' The troca flags are "S" only while GravarMovimentoBaixarEstoque runs, and
            ' UltimoPedido1 points it at the old order number.
            ws_VendedorTroca = "S"
            ws_troca = "S"
            UltimoPedido1 = NumPedido
            GravarMovimentoBaixarEstoque()

            Try
                ' The old order header is removed so OperaçaoVenda can write the new one under the
                ' same number. If the delete fails, the routine stops before the flags are reset.
                Sql = " delete * from pedidos where número = ?"
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("@numero", Val(NumPedido))
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro ao excluir pedido anterior. " & Err.Description, MsgBoxStyle.Critical, "ERRO")
                Exit Sub
            End Try

            ws_VendedorTroca = "N"
            ws_troca = "N"
            UltimoPedido1 = NumPedido
            OperaçaoVenda()
        End If

    End Sub

    ''' <summary>
    ''' Checks permissions and blocking rules, totals the grid's missing and billing quantities,
    ''' then dispatches to the routine for the selected operation.
    ''' </summary>
    Public Sub GravandoPedidoEmp01_TB1()
        Dim item
        If PermissãoParaAlterar = False Then
            MsgBox("Usuário Não tem Permissão Para alterar.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
        End If

        If ConexaoWped IsNot Nothing AndAlso ConexaoWped.State <> ConnectionState.Closed Then
            ConexaoWped.Close()
        End If
        ' The pedido connection is always closed and recreated, so the save starts on a fresh open
        ' connection.
        ConexaoWped = New OleDbConnection(ConnectionStringWped)
        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped.Open()
        End If

        If cboxOperacaoTB1.Text = "" Then
            ErrorProvider1.SetError(cboxOperacaoTB1, "!")
            MsgBox("Favor, Selecionar a Operação Desejada", MsgBoxStyle.Information, "Atenção!")
            Exit Sub
        End If

        If cboxVendedorTB1.Text = "" Then
            ErrorProvider1.SetError(cboxVendedorTB1, "!")
            MsgBox("Favor, Selecionar o Vendedor", MsgBoxStyle.Information, "Atenção!")
            Exit Sub
        End If

        ' For a Venda that is not an Orçamento, with Caixa/BaixarEstoque set to "S", an order
        ' number that already has a cash record is refused and ws_erro is set to "1".
        If cboxOperacaoTB1.Text.ToUpper <> "ORÇAMENTO" Then
            If Fu_le_Meuini("Caixa", "BaixarEstoque", 3).Trim.ToUpper = "S" And _
                cboxOperacaoTB1.Text.ToUpper = "VENDA" Then
                If Not txtPedNumTB1.Text.Trim = "" Then
                    Caixa = oCaixa.ConsultarcaixaPorDocumento(txtPedNumTB1.Text.Trim)
                    If Caixa IsNot Nothing Then
                        MsgBox("Pedido já recebido, não pode ser regravado.", MsgBoxStyle.Critical)
                        ws_erro = "1"
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' bloqueia regravação de pedidos de venda que ja tenham passado estoque
        If cboxOperacaoTB1.Text.ToUpper = "VENDA" And _
                Fu_le_Meuini("sistema", "BaixarEstoquePedido", 3).Trim.ToUpper = "S" Then
            ' An existing sale whose items are already stored is refused unless PermitirRegravar
            ' is set. The user may still print it, and ws_erro is set to "1".
            If Not txtPedNumTB1.Text.Trim = "" Then
                ListadePedidos = Opedidos.ConsultarPedidoItens(txtPedNumTB1.Text.Trim)
                If ListadePedidos IsNot Nothing Then
                    If PermitirRegravar Then
                    Else
                        MsgBox("Pedido com estoque atualizado, não pode ser regravado.", MsgBoxStyle.Critical)
                        If MsgBox("Deseja imprimir este pedido?", MsgBoxStyle.YesNo) = vbYes Then
                            ImprimirCupomPedido_VB6()
                        End If
                        ws_erro = "1"
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' Troca skips the existing-order check. Other operations with a number, except Orçamento,
        ' let Verificar_Se_Ja_Existe_Pedido decide through AtualizarPedidoTB1, and "NÃO" aborts
        ' the save.
        If cboxOperacaoTB1.Text = "Troca" Then
        Else

            If txtPedNumTB1.Text.Trim <> "" And _
                Trim(cboxOperacaoTB1.Text.ToUpper) <> "ORÇAMENTO" Then
                Verificar_Se_Ja_Existe_Pedido()
                If AtualizarPedidoTB1 = "NÃO" Then
                    Exit Sub
                End If
                ' Trata um pedido que foi lançado em branco, grava no mesmo numero de pedido o conteudo selecionado
                UltimoPedido1 = txtPedNumTB1.Text
            End If
        End If

        ' Missing, to-bill and billed quantities are summed only for rows whose faltas value is
        ' above zero, and a DBNull faltas cell is written back as 0 first.
        TotaldeFaltas = 0
        TotalFaturados = 0
        TotalFaturar = 0
        For Each item In DataGridviewPedido1.Rows
            If IsDBNull(DataGridviewPedido1.Rows(item.Index).Cells("faltas").Value) Then
                DataGridviewPedido1.Rows(item.Index).Cells("faltas").Value = 0
            End If
            If DataGridviewPedido1.Rows(item.Index).Cells("faltas").Value > 0 Then
                TotaldeFaltas = TotaldeFaltas + DataGridviewPedido1.Rows(item.Index).Cells("faltas").Value
                TotalFaturar = TotalFaturar + DataGridviewPedido1.Rows(item.Index).Cells("faturar").Value
                TotalFaturados = TotalFaturados + DataGridviewPedido1.Rows(item.Index).Cells("faturado").Value
            End If

            ' TotalVolumes keeps the largest volume value seen. Appending "" turns a cell holding
            ' Nothing into an empty string, which Val reads as 0.
            If TotalVolumes < Val(DataGridviewPedido1.Rows(item.Index).Cells("volume").Value & "") Then
                TotalVolumes = Val(DataGridviewPedido1.Rows(item.Index).Cells("volume").Value & "")
            End If

        Next


        ' Matching uses the upper-cased operation text, and any unlisted operation falls back to
        ' OperaçaoVenda.
        Select Case cboxOperacaoTB1.Text.ToUpper
            Case Is = "VENDA"

                OperaçaoVenda()

            Case Is = "RETIRADA"

                ' Retirada and Retira refuse the generic "Consumidor" client and save nothing in
                ' that case.
                If txtNomeCliTB1.Text = "Consumidor" Then
                    MsgBox("Cliente Invalido!", MsgBoxStyle.Critical, "ATENÇÃO!")
                Else
                    OperaçaoVenda()
                End If

            Case Is = "RETIRA"

                If txtNomeCliTB1.Text = "Consumidor" Then
                    MsgBox("Cliente Invalido!", MsgBoxStyle.Critical, "ATENÇÃO!")
                Else
                    OperaçaoVenda()
                End If

            Case Is = "DEVOLUÇÃO"
                OperaçaoVenda()

            Case Is = "NOTA"
                OperaçaoNota()

            Case Is = "ORÇAMENTO"

                OperaçaoOrçamento()

            Case Is = "AJUSTE"

                OperaçaoAjuste()

            Case Is = "ENTRADA"

                OperaçaoAjuste()

            Case Is = "TRANSFERÊNCIA"

                OperaçaoAjuste()

            Case Is = "TROCA"

                ' The total label text is converted implicitly to the Decimal parameter, so it
                ' must hold a number.
                GravarPedidoTroca("Troca", txtPedNumTB1.Text, lblTotalPedido.Text)

            Case Is = "PRESENTE"
                OperaçãoPresente()

            Case Is = "CONFERÊNCIA"
                OperaçãoConferência()


            Case Else
                OperaçaoVenda()

        End Select
    End Sub


End Class
