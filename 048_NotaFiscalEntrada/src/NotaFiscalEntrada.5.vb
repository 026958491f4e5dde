' Part of the incoming-invoice form: it deletes an entry invoice with its items, installments and
' payment titles, looks up the tax-situation rule for an item, lists and converts CFOP codes, and
' imports an NFe XML file that can be checked against a purchase order. Every method works through
' state shared across the form, such as the Conexao and ConexaoNfe connections, the cmd command,
' the MySql and Sql text, and the ws_erro, ws_cfop and ws_sittrib flags. Deletion must first
' confirm that the entradas row exists and that its flag is not "1", and only then run
' ExcluirNotaEntrada and the extra delete statements.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form

    Private Sub Excluir_Click(sender As Object, e As EventArgs) Handles Excluir.Click
        If PermissãoParaAlterar = False Then
            MsgBox("Usuário Não tem Permissão Para excluir.", vbCritical)
            Exit Sub
        End If
        ' Both keys are needed because every delete below filters on the supplier code and the
        ' invoice number together.
        If NotaFiscal.Text.Trim() = "" Or CodFor.Text.Trim() = "" Then
            MsgBox("Informar número da nota e código do Fornecedor.", vbCritical)
            Exit Sub
        End If

        MySql = "select * from entradas where codfor = ? and nfiscal=?"
        cmd = New OleDbCommand(MySql, Conexao)
        ' OleDb parameters bind by position, so each AddWithValue must follow the order of the "?"
        ' marks. The names are ignored. Val turns the supplier code into a number, for example
        ' "12a" becomes 12 and "" becomes 0.
        cmd.Parameters.AddWithValue("@codfor", Val(Trim(CodFor.Text)))
        cmd.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        Try
            ' With CloseConnection, closing this reader in Finally also closes Conexao.
            MyDRNota = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDRNota.Read Then
                ' A flag of "1" marks the invoice as already posted. Exit Try jumps straight to
                ' Finally, so nothing is deleted.
                If MyDRNota("flag") = "1" Then
                    MsgBox("Atenção! Nota Fiscal Já Atualizada, Não Pode Ser Excluída. Utilizar Estorno de Nota Fiscal.", vbCritical)
                    Novo.Enabled = False
                    ' ws_erro = 1 tells other code on the form that this operation stopped.
                    ws_erro = 1
                    Exit Try
                End If
                If MsgBox("Confirma Exclusão Da Nota Fiscal de Entrada: " & Trim(NotaFiscal.Text) & "?", vbYesNo, "Nota Fiscal de Entrada") = vbYes Then
                    ExcluirNotaEntrada()
                    ' The "SQL" path uses plain "delete from". The other path uses the "delete *
                    ' from" form that Access/Jet databases accept.
                    If TipoBcoDados = "SQL" Then
                        MySql = " delete  from itens_in where codfor =? and nfiscal=?"
                        cmd = New OleDbCommand(MySql, Conexao)
                        cmd.Parameters.AddWithValue("@codfor", Val(Trim(CodFor.Text)))
                        cmd.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))
                        cmd.ExecuteNonQuery()
                        MySql = " delete  from duplicatasIn where codfor =? and nfiscal=?"
                        cmd = New OleDbCommand(MySql, Conexao)
                        cmd.Parameters.AddWithValue("@codfor", Val(Trim(CodFor.Text)))
                        cmd.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))
                        cmd.ExecuteNonQuery()
                    Else
                        MySql = " delete * from itens_in where codfor =? and nfiscal=?"
                        cmd = New OleDbCommand(MySql, Conexao)
                        cmd.Parameters.AddWithValue("@codfor", Val(Trim(CodFor.Text)))
                        cmd.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))
                        cmd.ExecuteNonQuery()
                        MySql = " delete * from duplicatasIn where codfor =? and nfiscal=?"
                        cmd = New OleDbCommand(MySql, Conexao)
                        cmd.Parameters.AddWithValue("@codfor", Val(Trim(CodFor.Text)))
                        cmd.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))
                        cmd.ExecuteNonQuery()
                    End If
                    ' The payment loop below reads DataGridView2 and the text boxes after this
                    ' click runs.
                    Limpar.PerformClick()
                    ' verifica se existe itens no grid para deletar.
                    If DataGridView2.Rows.Count > 0 Then
                        For count As Integer = 0 To DataGridView2.Rows.Count - 1
                            If TipoBcoDados = "SQL" Then
                                ' For rows whose cell 2 is "001", the title number is the invoice
                                ' number followed by cell 3. For example, invoice "123" with cell
                                ' 3 "01" gives "12301". Any other row uses the bare invoice
                                ' number.
                                If DataGridView2.Rows.Item(count).Cells(2).Value.ToString = "001" Then
                                    MySql = " delete  from pagamento where NumeroTitulo='" & Trim(NotaFiscal.Text) & DataGridView2.Rows.Item(count).Cells(3).Value.ToString & "' and IdFornecedor =" & Trim(CodFor.Text)
                                Else
                                    MySql = " delete  from pagamento where NumeroTitulo='" & Trim(NotaFiscal.Text) & "' and IdFornecedor =" & Trim(CodFor.Text)
                                End If
                            Else
                                If DataGridView2.Rows.Item(count).Cells(2).Value.ToString = "001" Then
                                    MySql = " delete * from pagamento where NumeroTitulo='" & Trim(NotaFiscal.Text) & DataGridView2.Rows.Item(count).Cells(3).Value.ToString & "' and IdFornecedor =" & Trim(CodFor.Text)
                                Else
                                    MySql = " delete * from pagamento where NumeroTitulo='" & Trim(NotaFiscal.Text) & "' and IdFornecedor =" & Trim(CodFor.Text)
                                End If
                            End If
                            cmd = New OleDbCommand(MySql, Conexao)
                            cmd.ExecuteNonQuery()
                        Next
                    End If
                End If
            Else
                MsgBox("Nota Fiscal: " & Trim(NotaFiscal.Text) & ", Não Encontrada.")
            End If
        Catch ex As System.Exception
            MsgBox("Erro Durante Leitura da Tabela Entradas. " & Err.Description, vbCritical)
        Finally
            If MyDRNota IsNot Nothing AndAlso Not MyDRNota.IsClosed Then MyDRNota.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the items and then the invoice header. Each delete has its own Try, so if the items
    ''' delete fails the header delete still runs. Either failure sets ws_erro = 1.
    ''' </summary>
    Private Sub ExcluirNotaEntrada()
        If TipoBcoDados = "SQL" Then
            cmd = New OleDbCommand("delete  from itens_in where nfiscal=? and codfor=?", Conexao)
        Else
            cmd = New OleDbCommand("delete * from itens_in where nfiscal=? and codfor=?", Conexao)
        End If
        cmd.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))
        cmd.Parameters.AddWithValue("@codfor", Val(CodFor.Text))
        Try
            cmd.ExecuteNonQuery()
        Catch ex As System.Exception
            MsgBox("Erro Durante Exclusão dos Itens da Nota. " & Err.Description, vbCritical)
            ws_erro = 1
        End Try
        If TipoBcoDados = "SQL" Then
            cmd = New OleDbCommand("delete  from entradas where nfiscal=? and codfor=?", Conexao)
        Else
            cmd = New OleDbCommand("delete * from entradas where nfiscal=? and codfor=?", Conexao)
        End If
        cmd.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))
        cmd.Parameters.AddWithValue("@codfor", Val(CodFor.Text))
        Try
            cmd.ExecuteNonQuery()
        Catch ex As System.Exception
            MsgBox("Erro Durante Exclusão Da Nota Fiscal. " & Err.Description, vbCritical)
            ws_erro = 1
        End Try
        ' The user name is padded to 20 characters so log columns line up: "ANA" gets 17 spaces.
        ' Math.Max keeps names longer than 20 from giving Space a negative count. The log line
        ' ends with the current MySql text.
        MeuLog.log(String.Format(CStr(Now) & " - NF Entrada     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Excluindo Nota de Entrada. " & Trim(NotaFiscal.Text) & " - " & MySql), App_Path() & "LOGWALLEG.dat")
    End Sub
    ''' <summary>
    ''' Runs only for the current item, listaItensNota(IndexItendaNota), and only when its
    ''' Sittributaria2 is not DBNull.
    ''' </summary>
    Public Sub VerificarSTNaEntrada(ByVal codpro As String)
        If Not IsDBNull(listaItensNota(IndexItendaNota).Sittributaria2) Then
            If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()
            Sql = " select * from CstEntrada where cstentrada=?"
            cmd = New OleDbCommand(MySql, ConexaoNfe)
            Try
                cmd = New OleDbCommand(Sql, ConexaoNfe)
                cmd.CommandText = Sql
                cmd.Parameters.AddWithValue("@cstentrada", Trim(listaItensNota(IndexItendaNota).Sittributaria2))
                ' Closing MyDRNfe in Finally also closes ConexaoNfe because of CloseConnection.
                MyDRNfe = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDRNfe.Read Then
                    ' Stores the internal code mapped to the supplier's entry CST in ws_sittrib.
                    ws_sittrib = Trim(MyDRNfe("cstinterno"))
                    If Not IsDBNull(MyDRNfe("icms")) AndAlso Trim(MyDRNfe("icms")) <> "" Then
                        ' The estoque_icms assignment is added only when the rule row has a
                        ' non-empty icms value and the IcmsEntrada setting parses to a number
                        ' greater than zero.
                        If Val(Fu_le_Meuini("NotaFiscal", "IcmsEntrada", 5)) > 0 Then
                            ' Extends the shared MySql text with an estoque_icms assignment that
                            ' uses the configured value.
                            MySql = MySql & ", estoque_icms='" & Fu_le_Meuini("NotaFiscal", "IcmsEntrada", 5) & "' "
                        End If
                    End If
                Else
                    ' A missing rule is not reported at once. A line is added to mensagem so
                    ' several items can be reported together.
                    mensagem = mensagem & "Atenção! Regra Para ST de Entrada : " & Trim(listaItensNota(IndexItendaNota).Sittributaria2) & ", Não Localizada, Verificar Produto: " & listaItensNota(IndexItendaNota).coditem & vbCrLf
                End If
                ws_erro = 0
            Catch ex As System.Exception
                MsgBox("Erro Durante Atualização de Cadastro do Produto - Situação Tributária: " & ws_sittrib & " " & Err.Description, vbCritical)
                ws_erro = 1
            Finally
                If MyDRNfe IsNot Nothing AndAlso Not MyDRNfe.IsClosed Then MyDRNfe.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Fills the Cfop list with fixed entry codes. Codes starting with 1 are in-state entries and
    ''' codes starting with 2 are interstate entries.
    ''' </summary>
    Public Sub EncheComboCfopentrada()
        Cfop.Items.Add(1102)
        Cfop.Items.Add(1403)
        Cfop.Items.Add(2102)
        Cfop.Items.Add(2403)
        Cfop.Items.Add(1411)
        Cfop.Items.Add(2202)
        Cfop.Items.Add(2411)

        Cfop.Items.Add(1911)
        Cfop.Items.Add(1910)
        Cfop.Items.Add(1915)
        Cfop.Items.Add(1949)

        Cfop.Items.Add(2911)
        Cfop.Items.Add(2910)
        Cfop.Items.Add(2915)
        Cfop.Items.Add(2949)
    End Sub
    ''' <summary>
    ''' Turns a supplier's exit CFOP (5xxx in-state, 6xxx interstate) into the matching entry CFOP
    ''' (1xxx or 2xxx) and stores it in ws_cfop. Several sale codes fold into one entry code. For
    ''' example, 5401, 5403 and 5405 all give "1403", and 6404 gives "2403".
    ''' </summary>
    Public Function VerificarCFOPEntrada(ByVal Cfop As Object) As String
        Select Case Cfop
            Case 5101
                ws_cfop = "1102"
            Case 5102
                ws_cfop = "1102"
            Case 5401
                ws_cfop = "1403"
            Case 5403
                ws_cfop = "1403"
            Case 5405
                ws_cfop = "1403"
            Case 6101
                ws_cfop = "2102"
            Case 6102
                ws_cfop = "2102"
            Case 6401
                ws_cfop = "2403"
            Case 6403
                ws_cfop = "2403"
            Case 6404
                ws_cfop = "2403"
            Case 5202
                ws_cfop = "1202"
            Case 5411
                ws_cfop = "1411"
            Case 6202
                ws_cfop = "2202"
            Case 6411
                ws_cfop = "2411"
            Case 5911
                ws_cfop = "1911"
            Case 5910
                ws_cfop = "1910"
            Case 5915
                ws_cfop = "1915"
            Case 5949
                ws_cfop = "1949"
            Case 6911
                ws_cfop = "2911"
            Case 6910
                ws_cfop = "2910"
            Case 6915
                ws_cfop = "2915"
            Case 6949
                ws_cfop = "2949"
            Case Else
                ' Codes not in the table are stored as given.
                ws_cfop = Cfop
        End Select
    End Function
    Private Sub XML_Click(sender As Object, e As EventArgs) Handles XML.Click

        DataGridView1.DataSource = Nothing
        ' Resets the purchase-order marker to a single space before each import.
        ws_pedidoCompra = " "
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = App_Path() & "arquivos\xml"
        OpenFileDialog1.Filter = "arquivos|*.*"
        OpenFileDialog1.Title = "Selecione um Arquivo Para Importar."
        OpenFileDialog1.ShowDialog()
        ' If the dialog is cancelled, FileName stays as the empty string set above, so the import
        ' stops here.
        If OpenFileDialog1.FileName = "" Then Exit Sub
        NomeArquivo = Trim(OpenFileDialog1.FileName)
        ' NomeArquivo keeps the full path and arquivox keeps only the file name.
        arquivox = Path.GetFileName(OpenFileDialog1.FileName)

        Dim notaXml As New NFe
        notaXml.LoadXml(NomeArquivo)
        ' "XML" in Condição records that the invoice came from a file import.
        Condição.Text = "XML"

        ' The purchase order is checked only when the user entered an order number.
        If txtPedidoCompra.Text.Trim() <> "" Then
            ConferirCompras()
        End If

    End Sub

    ''' <summary>
    ''' Loads the order header into compras and its items into ComprasItens. Both are looked up by
    ''' the trimmed order number.
    ''' </summary>
    Private Sub ConferirCompras()
        compras = oCompras.ConsultarPorPedido(txtPedidoCompra.Text.Trim())

        If compras Is Nothing Then
            MsgBox("Pedido de compra não encontrado.", vbInformation)
            ' The items are not looked up when the header is missing.
            Return
        End If

        ComprasItens = oComprasItens.ConsultarPorPedido(txtPedidoCompra.Text.Trim())

        ' Missing items only produce a message. compras keeps the header that was found.
        If ComprasItens Is Nothing Then
            MsgBox("Itens do pedido de compra não encontrados.", vbInformation)
        End If

    End Sub
End Class
