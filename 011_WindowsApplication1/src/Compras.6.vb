' Code-behind for the purchase-order form (Compras). It fills the order totals from a query,
' deletes an order (item rows before the header row), and exports the order as a fixed-width EDI
' text file. It also clears or loads the item entry fields and passes the freight value on to
' RatearFrete. Its database methods share the class-level Conexao, cmd, MyDR and MySql fields, and
' each one opens a new connection and closes it before returning.
Imports System.Data.OleDb
Imports System.Windows.Forms.AxHost
Imports System
Imports System.IO
Imports System.IO.Ports

Partial Public Class Compras
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Base disposal runs in Finally, so the form's own handle is released even if disposing
        ' the designer components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

    Private Sub TotalizarFinanceiro(ByVal mysql As String)

        ' The caller's query must return total, totalipi and totalicms columns. A blank freight
        ' box is set to 0 first because freight is added into the grand total.
        If txtFrete.Text.Trim = "" Then
            txtFrete.Text = 0
        End If

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        Try
            cmd.Connection.Open()
            ' CommandBehavior.CloseConnection ties the connection's lifetime to the reader; the
            ' Finally block also closes the connection if it is still open.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            'testando se possui registros
            If MyDR.HasRows = True Then
                If MyDR.Read Then
                    'testando se Dbnull
                    If IsDBNull(MyDR("total")) Then
                        Me.txtTotal.Text = "0,00"
                        Me.txtTotalICMSST.Text = "0,00"
                        Me.txtTotalIPI.Text = "0,00"
                        Me.txtTotalProdutos.Text = "0,00"
                    Else

                        ' Grand total is products plus IPI plus ICMS plus freight; for example 100
                        ' + 10 + 5 + 2 gives 117, shown with the current culture's separators as
                        ' 117,00.
                        Me.txtTotal.Text = Format(MyDR("Total") + MyDR("TotalIPI") + MyDR("TotalICMS") + Me.txtFrete.Text, "###,##0.00")
                        Me.txtTotalICMSST.Text = FormatNumber(MyDR("totalicms"), 2)

                        Me.txtTotalIPI.Text = FormatNumber(MyDR("totalipi"), 2)
                        Me.txtTotalProdutos.Text = FormatNumber(MyDR("total"), 2)
                    End If
                Else
                    ' retornando total zero
                    Me.txtTotal.Text = Format(0, "###,##0.00")
                End If
            Else
                ' With no rows, the zero totals are written as literal text with a comma as the
                ' decimal separator.
                Me.txtTotal.Text = "0,00"
                Me.txtTotalICMSST.Text = "0,00"
                Me.txtTotalIPI.Text = "0,00"
                Me.txtTotalProdutos.Text = "0,00"
            End If
        Catch ex As Exception
            ' Errors are only shown to the user; the total boxes keep whatever values they already
            ' had.
            MsgBox("Erro Durante Leitura da Tabela Compras: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If (Conexao.State = ConnectionState.Open) Then
                Conexao.Close()
            End If
        End Try


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHora.Click
        ' Puts the current time of day into the time box.
        Me.txtHora.Text = TimeOfDay
    End Sub

    Private Sub txtValor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValor.TextChanged

    End Sub

    Private Sub txtCodProduto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodProduto.TextChanged

    End Sub

    Private Sub txtNumero_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumero.TextChanged

    End Sub


    ''' <summary>
    ''' Appends a timestamped entry to logcompras.date in the compras\Log folder under the
    ''' application base directory. Only the write is inside the Try, so write errors are ignored
    ''' but a failure creating the folder still propagates.
    ''' </summary>
    Private Sub LogErro(ByVal mensagem As String)

        Dim myPath As String = System.AppDomain.CurrentDomain.BaseDirectory.ToString & "compras\Log"

        If Directory.Exists(myPath) = False Then  'validando necessidade de criação da pasta logs
            Directory.CreateDirectory(myPath)
        End If

        Try 'escrevendo no arquivo de log

            Dim ArquivoLog As String = myPath & "\logcompras.date"

            ' The True argument opens the file in append mode, and the blank line written after
            ' each entry separates entries.
            Using objArquivo As StreamWriter = New StreamWriter(ArquivoLog, True)

                objArquivo.WriteLine("[Erro:]  " & Date.Now & " | " & mensagem & " |")
                objArquivo.WriteLine("")
                objArquivo.Close()

            End Using

        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtTotal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTotal.TextChanged

    End Sub

    Private Sub txtCodFornecedor_MarginChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodFornecedor.MarginChanged

    End Sub

    Private Sub txtCodFornecedor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodFornecedor.TextChanged

    End Sub


    Private Sub DataGridCompra_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridCompra.CellContentClick

    End Sub


    Private Sub Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Excluir.Click

        ' The permission check runs before the confirmation prompt, so a user without delete
        ' rights is never asked to confirm.
        If PermissãoParaExcluir = False Then
            MsgBox("Usuário Não tem Permissão Para excluir.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If MsgBox("Confirma exclusão do pedido: " & txtNumero.Text, MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Only TipoBcoDados "SQL" gets a standard DELETE; any other value gets the "delete *"
        ' form. OleDb binds ? parameters by position, so the parameter name passed to AddWithValue
        ' does not matter.
        If TipoBcoDados = "SQL" Then
            MySql = "delete  from compras2 where número = ?"
        Else
            MySql = "delete * from compras2 where número = ?"
        End If
        ' Item rows in compras2 are removed first. If that fails, the method exits before the
        ' compras header row is touched.
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", txtNumero.Text.Trim)
        cmd.Connection.Open()

        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox("Erro ao excluir Pedido: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Exit Sub
        Finally
            If (Conexao.State = ConnectionState.Open) Then
                Conexao.Close()
            End If
        End Try

        If TipoBcoDados = "SQL" Then
            MySql = "delete  from compras where número = ?"
        Else
            MySql = "delete * from compras where número = ?"
        End If
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", txtNumero.Text.Trim)
        cmd.Connection.Open()

        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Excluído.", MsgBoxStyle.Information)
            ' On success the jump runs LimparTela; both error paths exit without clearing the
            ' screen.
            GoTo LIMPAR
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox("Erro ao excluir Pedido: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Exit Sub
        Finally

            If (Conexao.State = ConnectionState.Open) Then
                Conexao.Close()
            End If
        End Try


LIMPAR:

        LimparTela()

    End Sub

    ''' <summary>
    ''' Clears the item entry fields and returns focus to the product code so the next item can be
    ''' typed.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.txtCodProduto.Text = ""
        Me.txtDescProduto.Text = ""
        Me.txtQTE.Text = ""
        Me.txtValor.Text = ""
        Me.txtIPI.Text = ""
        Me.txtVrIPI.Text = ""
        Me.txtICMSsubst.Text = ""
        Me.txtCodProduto.Focus()

    End Sub


    Private Sub txtICMSsubst_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtICMSsubst.TextChanged

    End Sub


    Private Sub txtVrIPI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVrIPI.TextChanged

    End Sub

    Private Sub txtIPI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIPI.TextChanged

    End Sub

    Private Sub txtFrete_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFrete.TextChanged

    End Sub

    Private Sub CheckRecebido_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckRecebido.CheckedChanged
        ' The received-date picker is enabled only while the received box is checked.
        If Me.CheckRecebido.Checked Then
            DataRecebida.Enabled = True
        Else
            DataRecebida.Enabled = False
        End If
    End Sub

#Region "tags EDI"
    Private Sub EDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EDI.Click

        ' Reads the EDI key of the Compras section through Fu_le_Meuini and upper-cases it, so the
        ' comparison ignores case.
        Dim myEDI As String = Fu_le_Meuini("Compras", "EDI", 200).ToUpper
        If myEDI = "SHERWIN" Then
            EDI_Sherwin()

        Else
            MsgBox("EDI não especificado em compras.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub EDI_Sherwin()
        ' A Nothing result aborts the export. An empty list still produces the header, the 02
        ' record and the trailer, with no item records.
        Compras2 = oComprass.ConsultarPorPedido(Me.txtNumero.Text)
        If Compras2 Is Nothing Then
            MsgBox("Itens do pedido não encontrados.")
            Exit Sub
        End If


        ' Builds the whole file in memory as fixed-width records: a header, a 02 record, one 04
        ' record per item and a 09 trailer, each ended by vbNewLine. Widths come from Space and
        ' the formataNumerosValor20/15/5 helpers.
        Dim _Campo As String = "019  001"
        _Campo = _Campo & formataNumerosValor20(Me.txtNumero.Text)
        _Campo = _Campo & Space(20)
        ' The order date is written three times, each as yyyyMMdd followed by "0900".
        _Campo = _Campo & Format(DataCompra.Value, "yyyyMMdd") & "0900" & Format(DataCompra.Value, "yyyyMMdd") & "0900" & Format(DataCompra.Value, "yyyyMMdd") & "0900"
        _Campo = _Campo & Space(15) & Space(15)
        _Campo = _Campo & "0000000000000000000000000000000000000000000000000000"
        _Campo = _Campo & "06087230600539"
        ' The company cgc is written three times with its punctuation stripped by
        ' EliminaPontoseBarras.
        _Campo += EliminaPontoseBarras(Empresas.cgc)
        _Campo += EliminaPontoseBarras(Empresas.cgc)
        _Campo += EliminaPontoseBarras(Empresas.cgc)
        _Campo += Space(47)
        _Campo += "CIF"
        _Campo += vbNewLine
        _Campo += "02"
        _Campo += "1  "
        _Campo += "5  "
        _Campo += "1  "
        _Campo += "CD "
        _Campo += "030"
        _Campo += "20170922"
        ' Money becomes implied-decimal digits: FormatNumber gives two decimals, then both
        ' separators are removed. For example, 1.234,50 becomes 123450, which
        ' formataNumerosValor15 then pads.
        _Campo += formataNumerosValor15(FormatNumber(txtTotal.Text, 2).Replace(".", "").Replace(",", ""))
        _Campo += "10000"
        _Campo += vbNewLine
        For i As Integer = 0 To Compras2.Count - 1
            ' A product that cannot be found cancels the whole export before any file is written.
            Produtos = OProdutos.ConsultarProdutoPorCódigo(Compras2.Item(i).CodProduto)
            If Produtos Is Nothing Then
                MsgBox("produto não localizado: " & Compras2.Item(i).CodProduto & ", operação cancelada.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            _Campo += "04"
            ' The item sequence is written twice, in 4 and 5 digits; the third item gives 0003 and
            ' 00003.
            _Campo += Format(i + 1, "0000")
            _Campo += Format(i + 1, "00000")
            _Campo += Space(3)
            _Campo += "EN "
            ' The barcode is right-padded with spaces to 14 characters.
            _Campo += CType(Produtos.estoque_CodBarras, String) + Space(14 - Produtos.estoque_CodBarras.Length)
            ' The description is cut to its first 40 characters and right-padded to exactly 40.
            _Campo += CType(Strings.Mid(Produtos.estoque_descrição, 1, 40), String) & Space(40 - Strings.Mid(Produtos.estoque_descrição, 1, 40).Length)
            _Campo += Space(20)
            _Campo += "EA "
            _Campo += "00001"
            'Fator de conversão entre código de barras e estoque.
            _Campo += Format(Compras2.Item(i).Quantidade, "000000000000000") 'Formatando quantidade
            _Campo += "000000000000000"
            _Campo += "000000000000000"
            _Campo += Space(3)
            _Campo += "00000"
            ' The line total is Quantidade times Valor. The line total is written twice, then the
            ' unit price is written twice.
            _Campo += formataNumerosValor15(FormatNumber(Compras2.Item(i).Quantidade * Compras2.Item(i).Valor, 2).Replace(".", "").Replace(",", "")) 'Formatando  ValorTotal 
            _Campo += formataNumerosValor15(FormatNumber(Compras2.Item(i).Quantidade * Compras2.Item(i).Valor, 2).Replace(".", "").Replace(",", "")) 'Formatando  ValorTotal sem desconto
            _Campo += formataNumerosValor15(FormatNumber(Compras2.Item(i).Valor, 2).Replace(".", "").Replace(",", "")) 'Formatando  valor unitário
            _Campo += formataNumerosValor15(FormatNumber(Compras2.Item(i).Valor, 2).Replace(".", "").Replace(",", "")) 'Formatando  valor unitário
            _Campo += "00000"
            _Campo += Space(3)
            _Campo += "000000000000000"
            _Campo += "00000"
            ' IPI value in 15 digits, then IPI percent in 5 digits; 5 percent becomes 5,00, then
            ' 500 before padding.
            _Campo += formataNumerosValor15(FormatNumber(Compras2.Item(i).ValIpi, 2).Replace(".", "").Replace(",", ""))
            _Campo += formataNumerosValor5(FormatNumber(Compras2.Item(i).PerIpi, 2).Replace(".", "").Replace(",", ""))
            _Campo += "000000000000000"
            _Campo += "000000000000000"
            _Campo += "000000000000000"
            _Campo += vbNewLine
        Next
        _Campo += "09"
        ' Trailer amounts come from the total text boxes, so they reflect whatever
        ' TotalizarFinanceiro last displayed, not the item loop above.
        _Campo += formataNumerosValor15(FormatNumber(Me.txtTotalProdutos.Text, 2).Replace(".", "").Replace(",", ""))
        _Campo += formataNumerosValor15(FormatNumber(Me.txtTotalIPI.Text, 2).Replace(".", "").Replace(",", ""))
        _Campo += "000000000000000"
        _Campo += "000000000000000"
        _Campo += "000000000000000"
        _Campo += "000000000000000"
        _Campo += "000000000000000"
        _Campo += formataNumerosValor15(FormatNumber(Me.txtTotal.Text, 2).Replace(".", "").Replace(",", ""))
        _Campo += vbNewLine

        Try
            ' The file is named with the order number inside the compras folder under App_Path().
            ' The StreamWriter is not in append mode, so re-exporting the same order overwrites
            ' the file. WriteLine adds one more line break after the final record.
            Dim objwriter As New StreamWriter(App_Path() & "\compras\SHERWIN_001_" & Me.txtNumero.Text & ".txt")
            objwriter.WriteLine(_Campo)
            objwriter.Close()
            MsgBox("arquivo criado em " & App_Path() & "\compras\SHERWIN_001_" & Me.txtNumero.Text & ".txt", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Erro ao criar arquivo. " & Err.Description)
        End Try

    End Sub
#End Region

    Private Sub txtFrete_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFrete.KeyDown

        ' Pressing Enter in the freight box either sets a blank value to 0 or calls RatearFrete.
        If e.KeyCode = Keys.Enter Then

            If Me.txtFrete.Text.Trim = "" Then
                Me.txtFrete.Text = 0
            Else
                RatearFrete()
            End If
        End If

    End Sub



    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Same freight handling as pressing Enter in the freight box.
        If txtFrete.Text.Trim = "" Then
            txtFrete.Text = 0
        Else

            RatearFrete()
        End If
    End Sub

    Private Sub Configurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Configurar.Click
        ' Show opens the form modelessly, so this form stays usable while frmsenha is open.
        frmsenha.Show()
    End Sub

    Private Sub DataGridCompra_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridCompra.CellDoubleClick
        ' An empty grid is ignored. Otherwise the current row's produto, Descrição, qte and valor
        ' cells are copied into the entry fields; the IPI and ICMS fields are left unchanged.
        If Me.DataGridCompra.RowCount = 0 Then
            Exit Sub
        End If
        Me.txtCodProduto.Text = Me.DataGridCompra.CurrentRow.Cells("produto").Value
        Me.txtDescProduto.Text = Me.DataGridCompra.CurrentRow.Cells("Descrição").Value
        Me.txtQTE.Text = Me.DataGridCompra.CurrentRow.Cells("qte").Value
        Me.txtValor.Text = Me.DataGridCompra.CurrentRow.Cells("valor").Value
    End Sub

    Private Sub DataGridCompra_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridCompra.CellClick

    End Sub
End Class
