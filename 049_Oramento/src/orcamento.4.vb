' Handles item-level actions on the quote form: expanding a kit row into its component items,
' deleting rows, refreshing item prices for the chosen price table, and recalculating substituted
' ICMS per item. Kit expansion reuses the item entry text boxes and the btngrava button, so each
' component goes through the same save path as a hand-typed item. Price and tax refreshes write
' directly to orça_itens over a new OleDb connection. Both then call calcula_total and
' AtualizarGrid so the totals and the grid match the database. The code relies on form-level
' fields (ListaOrçaItens, Produtos, sql, cmd, Lançamento) that several methods here overwrite.
Imports System.Data.OleDb

Partial Public Class Orcamento
    Inherits System.Windows.Forms.Form

#Region "DECLARAÇÃO DAS VARIAVEIS"

#End Region

    'Exigido pelo Windows Form Designer

#Region "Kit"

    Private Sub AbrirKitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AbrirKit.Click

        'VERIFICAR SE O ITEM É UM KIT
        If Datagriditem.SelectedRows.Count = 0 Then
            MsgBox("Favor Selecionar Item.", MsgBoxStyle.Critical)
            Exit Sub

        End If

        If MsgBox("Confirma Abertura do Kit, referente ao Produto:" & Datagriditem.CurrentRow.Cells("produto").Value & " ?", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = vbNo Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Dim xProdutoKit As String = Datagriditem.CurrentRow.Cells("produto").Value
        ' This repeats AbrirItemKit's own exit checks (blank quote number, product with no kit)
        ' before the call, so the log entry is written only when the expansion actually ran.
        Dim xKitAberto As Boolean = Trim(txtnumero.Text) <> "" AndAlso (New BLL.Kit).ConsultarKitPorCódigo(xProdutoKit) IsNot Nothing
        AbrirItemKit(xProdutoKit)
        Me.Cursor = Cursors.Default
        If xKitAberto Then LogErro(String.Format("{0}", Now & " - Kit do Produto Aberto : " & xProdutoKit) & " pedido: " & txtnumero.Text)

    End Sub

#End Region

#Region "EXCLUIR LINHA ITEM"

    Public Sub ExcluirItemSelecionado()
        If Datagriditem.Rows.Count = 0 Then Exit Sub
        If MsgBox("Deseja Excluir o Produto " & Datagriditem.CurrentRow.Cells(0).Value & " ? ", 32 & 4, "ATENÇÃO!") = vbNo Then Exit Sub
        ' Deletion sends the Delete key to whichever control has focus, so it depends on the grid
        ' being focused and on the grid's own row-deletion handling.
        SendKeys.Send("{DELETE}")
    End Sub

    Private Sub ChkSelecionarTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelecionarTodos.CheckedChanged
        If ChkSelecionarTodos.Checked = True Then
            ' Checking the box selects every grid row, and unchecking clears the selection.
            ' Multi-row actions that read SelectedRows see the result.
            Datagriditem.SelectAll()
        Else
            Datagriditem.ClearSelection()
        End If

    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    ''' <summary>
    ''' Expands a kit product into its components. For each component it fills the entry fields and
    ''' clicks btngrava to save the line, then calls ExcluirItem once. It needs a quote number and a
    ''' current grid row, because the kit row's quantity scales every component.
    ''' </summary>
    Public Sub AbrirItemKit(xProduto As String)
        'KIT
        If Trim(txtnumero.Text) = "" Then
            MsgBox("Favor Informar o Número do Orçamento.", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim itens As New ArrayList
        Dim OKit As New BLL.Kit
        Dim kitDR As New List(Of Model.Kit)
        Dim OEstoque As New BLL.Produtos
        Dim xProdDr As New Model.Produtos
        Dim PrecoParaKit As String

        kitDR = OKit.ConsultarKitPorCódigo(xProduto)

        If kitDR Is Nothing Then
            MsgBox("Esta produto Não Pertence ao Kit.", MsgBoxStyle.Critical)
            Exit Sub
        End If


        For i As Integer = 0 To kitDR.Count - 1
            txtproduto.Text = kitDR(i).Item
            ' The component quantity is the per-kit quantity times the kit row's quantity. For
            ' example, a per-kit quantity of 2 with a kit row quantity of 3 gives 6. FormatNumber
            ' rounds the per-kit quantity to 3 decimals before the multiplication.
            txtquantidade.Text = FormatNumber(kitDR(i).Qtde, 3) * Datagriditem.CurrentRow.Cells.Item("quantidade").Value

            xProdDr = OEstoque.ConsultarProdutoPorCódigo(kitDR(i).Item)

            If xProdDr Is Nothing Then
                ' A component missing from the product table is priced at 0. txtdescricao keeps
                ' whatever text it already held.
                txtUnitario.Text = 0
            Else
                ' The setting PrecoParaKit in the "produtos" section picks the price column. Any
                ' value other than AVISTA or TABELA, including an empty one, uses the promotion
                ' price.
                PrecoParaKit = Fu_le_Meuini("produtos", "PrecoParaKit", 50).Trim().ToUpper()
                Select Case PrecoParaKit

                    Case "AVISTA"
                        txtUnitario.Text = FormatNumber(xProdDr.estoque_avista, 2)

                    Case "TABELA"
                        txtUnitario.Text = FormatNumber(xProdDr.estoque_tabela, 2)

                    Case "PROMOCAO"
                        txtUnitario.Text = FormatNumber(xProdDr.estoque_promocao, 2)
                    Case Else
                        txtUnitario.Text = FormatNumber(xProdDr.estoque_promocao, 2)
                End Select


                txtdescricao.Text = xProdDr.estoque_descrição
            End If


            ' The line value is quantity times unit price. For example, 6 × 12,50 = 75. Both text
            ' boxes must hold numbers that CDbl accepts in the current culture.
            txtValor.Text = CDbl(txtquantidade.Text) * CDbl(txtUnitario.Text)
            ' The fields must be fully filled before this click, because the button's handler
            ' saves whatever they contain.
            btngrava.PerformClick()


        Next


        ' This runs only after every component has been saved.
        ExcluirItem()


    End Sub

#End Region

    Private Sub Datagriditem_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Datagriditem.CellContentClick

    End Sub


    Private Sub ExcluirItemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExcluirItemToolStripMenuItem.Click
        SendKeys.Send("{DELETE}")
    End Sub

    Private Sub txtFrete_LostFocus(sender As Object, e As EventArgs) Handles txtFrete.LostFocus

        ' The comparison is textual, in comma-decimal format. When the total still reads "0,00",
        ' leaving the freight field neither recalculates nor saves.
        If lbltotal.Text.Trim <> "0,00" Then

            calcula_total()

            GravarOrçamento.PerformClick()
        End If

    End Sub

    Private Sub txtFrete_ParentChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtFrete_TextChanged(sender As Object, e As EventArgs)

    End Sub


    Private Sub CalcularFrete_Click(sender As Object, e As EventArgs) Handles CalcularFrete.Click
        FrmSelecionarFrete.ShowDialog()
    End Sub

    ''' <summary>
    ''' Sets Lançamento to the next item sequence number. If the quote has no stored items, the
    ''' result is 1. Otherwise it is the last item's Lançamento in list order plus one; for example,
    ''' items 1, 2, 5 give 6. This uses the last entry, not the largest.
    ''' </summary>
    Public Sub Verificar_Lançamento()
        ListaOrçaItens = OListaOrçaItens.ConsultarOrçamentoPorNúmero(txtnumero.Text)
        If ListaOrçaItens Is Nothing Then
            Lançamento = 1
            Exit Sub
        End If
        For i = 0 To ListaOrçaItens.Count - 1
            Lançamento = ListaOrçaItens.Item(i).Lançamento
        Next
        Lançamento = Lançamento + 1
    End Sub

    Function FormataData(data As String) As Date
        ' Characters 9–10 (day), 6–7 (month) and 1–4 (year) of a year-month-day string are joined
        ' as day/month/year. The string is then converted implicitly to Date using the current
        ' culture.
        Return (Mid(data, 9, 2) & "/" & Mid(data, 6, 2) & "/" & Mid(data, 1, 4))
    End Function

    Private Sub AtualizarPreços_Click(sender As Object, e As EventArgs) Handles AtualizarPreços.Click

        If Trim(txtnumero.Text) = "" Then

            MsgBox("Número de Orçamento Inválido !", MsgBoxStyle.Critical)

            Exit Sub

        End If

        If Datagriditem.RowCount = 0 Then
            MsgBox("Nenhum orçamento carregado")
            Exit Sub

        End If

        ' The quote number must parse as a Double here, or CDbl throws before any update.
        ListaOrçaItens = OListaOrçaItens.ConsultarOrçamentoPorNúmero(CDbl(txtnumero.Text))
        If ListaOrçaItens Is Nothing Then
            MsgBox("Itens do orçamento não localizados.", MsgBoxStyle.Critical)
            Exit Sub

        End If

        ' A new connection is opened for this run. The Finally block disposes it even when a
        ' command throws midway.
        ConexaoNfe = New OleDbConnection(ConnectionString)
        If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()
        Try

        For Each X In Datagriditem.Rows

            Produtos = OProdutos.ConsultarProdutoPorCódigo(Datagriditem.Rows(X.Index).Cells("Produto").Value)

            If Produtos Is Nothing Then
                MsgBox("Produto não localizado: " & Datagriditem.Rows(X.Index).Cells("Produto").Value, MsgBoxStyle.Critical)
                Continue For
            End If

            ' TxtTabela picks the price column. Unknown text stops the loop at that row, while
            ' rows already updated stay changed, and totals and grid are still refreshed.
            Select Case TxtTabela.Text.ToUpper
                Case "A VISTA"
                    ' For the SQL backend, the price is formatted without digit grouping and the
                    ' comma is replaced by a dot, so 1234,5 becomes "1234.50". Other backends
                    ' receive the locale-formatted text.
                    If TipoBcoDados = "SQL" Then
                        ' The product code is embedded with apostrophes doubled. The quote number
                        ' is the only bound parameter, so every line of that product in the quote
                        ' gets the same price.
                        sql = " update orça_itens set valor='" & FormatNumber(Produtos.estoque_avista, 2, , , TriState.False).Replace(",", ".") & "'" & " where produto='" & Replace(Produtos.estoque_codigo, "'", "''") & "' and número = ?"
                    Else
                        sql = " update orça_itens set valor='" & FormatNumber(Produtos.estoque_avista, 2) & "'" & " where produto='" & Replace(Produtos.estoque_codigo, "'", "''") & "' and número = ?"
                    End If
                Case "PROMOÇÃO"
                    If TipoBcoDados = "SQL" Then
                        sql = " update orça_itens set valor='" & FormatNumber(Produtos.estoque_promocao, 2, , , TriState.False).Replace(",", ".") & "'" & " where produto='" & Replace(Produtos.estoque_codigo, "'", "''") & "' and número = ?"
                    Else
                        sql = " update orça_itens set valor='" & FormatNumber(Produtos.estoque_promocao, 2) & "'" & " where produto='" & Replace(Produtos.estoque_codigo, "'", "''") & "' and número = ?"
                    End If

                Case "TABELA"

                    If TipoBcoDados = "SQL" Then
                        sql = " update orça_itens set valor='" & FormatNumber(Produtos.estoque_tabela, 2, , , TriState.False).Replace(",", ".") & "'" & " where produto='" & Replace(Produtos.estoque_codigo, "'", "''") & "' and número = ?"
                    Else
                        sql = " update orça_itens set valor='" & FormatNumber(Produtos.estoque_tabela, 2) & "'" & " where produto='" & Replace(Produtos.estoque_codigo, "'", "''") & "' and número = ?"
                    End If

                Case Else
                    MsgBox("Tabela inválida.", MsgBoxStyle.Critical)
                    Exit For

            End Select
            cmd = New OleDbCommand(sql, ConexaoNfe)
            cmd.CommandText = sql
            ' OleDb binds parameters by position, not name. This single value fills the single ?
            ' in each statement.
            cmd.Parameters.AddWithValue("@numero", txtnumero.Text.Trim)
            cmd.ExecuteNonQuery()
            ' The logged text still contains the ? placeholder, not the quote number.
            LogAlteracao(sql)

        Next
        Finally
            ConexaoNfe.Dispose()
        End Try

        calcula_total()

        AtualizarGrid()

        MsgBox("Operação concluída.", MsgBoxStyle.Information)

    End Sub

    Private Sub txtquantidade_TextChanged(sender As Object, e As EventArgs) Handles txtquantidade.TextChanged

    End Sub

    Private Sub clone_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtproduto_KeyUp(sender As Object, e As KeyEventArgs) Handles txtproduto.KeyUp

    End Sub

    ''' <summary>
    ''' Recalculates substituted ICMS for each item and stores it in orça_itens.valicmsst. txtIcmsST
    ''' ends up holding the sum across all rows.
    ''' </summary>
    Private Sub Impostos_Click(sender As Object, e As EventArgs) Handles Impostos.Click

        If txtnumero.Text.Trim = "" Then
            Exit Sub
        End If
        ' Substituted ICMS is recalculated only for companies whose name contains ABASTECE or
        ' RENOVE.
        If Empresas.Empresa.ToUpper.Contains("ABASTECE") Or Empresas.Empresa.ToUpper.Contains("RENOVE") Then
        Else
            Exit Sub
        End If

        Conexao2 = New OleDbConnection(ConnectionString)
        If Conexao2.State = ConnectionState.Closed Then
            Conexao2.Open()
        End If

        ' The total restarts at zero so that rerunning this does not add to a previous result.
        txtIcmsST.Text = 0

        Me.Cursor = Cursors.WaitCursor
        For Each X In Datagriditem.Rows

            Produtos = OProdutos.ConsultarProdutoPorCódigo(Datagriditem.Rows(X.Index).Cells("produto").Value.ToString)

            ' The row total minus its discount is passed as the base. VerificarRegrasAbastece
            ' leaves its result in ws_valorIcmsSubst, which the next lines read.
            VerificarRegrasAbastece(Datagriditem.Rows(X.Index).Cells("total").Value.ToString - Datagriditem.Rows(X.Index).Cells("desconto").Value.ToString)
            ' Because the right operand is a Double, the text is converted and added numerically,
            ' accumulating the per-item values.
            txtIcmsST.Text = txtIcmsST.Text + Convert.ToDouble(ws_valorIcmsSubst)

            ' Rows with no lançamento are matched by quote number and product. Rows that have one
            ' are matched by quote number and lançamento, which hits the exact line. Parameters
            ' are added in the same order as the ? marks.
            If IsDBNull(Datagriditem.Rows(X.Index).Cells("lançamento").Value) Then
                Try

                    sql = "Update orça_itens SET valicmsst = '" & ws_valorIcmsSubst.ToString.Replace(",", ".") & "'" & " where número = ? and produto = ?"
                    cmd = New OleDbCommand(sql, Conexao2)
                    cmd.CommandText = sql
                    cmd.Parameters.AddWithValue("@numero", txtnumero.Text)
                    cmd.Parameters.AddWithValue("@produto", Datagriditem.Rows(X.Index).Cells("produto").Value)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' A failing row only shows a message, and the loop goes on to the next row.
                    MsgBox("Erro atualizando impostos, item: " & Datagriditem.Rows(X.Index).Cells("lançamento").Value & Chr(32) & Err.Description)

                End Try
            Else
                Try
                    sql = "Update orça_itens SET valicmsst = '" & ws_valorIcmsSubst.ToString.Replace(",", ".") & "'" & " where número = ? and lançamento = ?"
                    cmd = New OleDbCommand(sql, Conexao2)
                    cmd.CommandText = sql
                    cmd.Parameters.AddWithValue("@numero", txtnumero.Text)
                    cmd.Parameters.AddWithValue("@lancamento", Datagriditem.Rows(X.Index).Cells("lançamento").Value)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro atualizando impostos, item: " & Datagriditem.Rows(X.Index).Cells("lançamento").Value & Chr(32) & Err.Description)

                End Try

            End If

        Next
        Conexao2.Dispose()

        ' Totals and grid are refreshed from the database after all rows have been written.
        calcula_total()

        AtualizarGrid()

        Me.Cursor = Cursors.Default

    End Sub


    Private Sub txtFrete_TextChanged_1(sender As Object, e As EventArgs) Handles txtFrete.TextChanged

    End Sub


    Private Sub cmbtipo_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbtipo.KeyDown

    End Sub

    Private Sub cmbtipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbtipo.SelectedIndexChanged

    End Sub

    Private Sub txtValor_TextChanged(sender As Object, e As EventArgs) Handles txtValor.TextChanged

    End Sub

    Private Sub txtcodigo_TextChanged(sender As Object, e As EventArgs) Handles txtcodigo.TextChanged

    End Sub

    Private Sub txtdata_TextChanged(sender As Object, e As EventArgs) Handles txtdata.TextChanged

    End Sub

    Private Sub txtnumero_TextChanged(sender As Object, e As EventArgs) Handles txtnumero.TextChanged

    End Sub

    Private Sub txtproduto_TextChanged(sender As Object, e As EventArgs) Handles txtproduto.TextChanged

    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Designer-created components are disposed only on an explicit Dispose call, not
            ' during finalization. The base class always runs afterwards.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
