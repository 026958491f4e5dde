' Cancels an unauthorized invoice from the invoice form, and also handles two smaller events:
' opening an installment from the grid and applying a down payment. The cancel handler finds the
' invoice by the typed number and refuses notes with status "100" or flag "C". After the user
' confirms, it flags the invoice, deletes its receivables, optionally reverses stock, flags the
' items and clears the order's note link. Each step opens its own OleDb connection through shared
' form fields (Sql, cmd, Conexao, MyDR), so the steps run strictly in sequence. A failure in a
' main database stops the cancellation and leaves earlier steps applied; failures against the
' second database are only shown and logged.
Imports System.Data.OleDb
Imports BarcodeLib
Imports NotaFiscal.BLL
Imports NotaFiscal.Model
Imports BllNFe
Imports System.Drawing.Imaging

Imports System.IO.Ports


Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography

Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Web.Script.Serialization
Imports System.Drawing.Drawing2D
Imports GerarBoleto
Imports System.ComponentModel

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form


    Private Sub Cancelar_Click(sender As Object, e As EventArgs) Handles Excluir.Click
        ' The lookup uses the raw text box value, while the updates below trim it, so surrounding
        ' spaces can make the lookup and the updates target different numbers.
        Fatura = OFatura.ConsultarFaturaPorNúmero(NúmeroDaNota.Text)
        If (Fatura Is Nothing) Then
            MsgBox("Fatura Não Localizada.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' The message treats status "100" as an authorized note, which this routine refuses to
        ' touch.
        If Fatura.Status = "100" Then
            MsgBox("Nota Fiscal Autorizada, Não Pode Ser Cancelada.", MsgBoxStyle.Critical)
            Exit Sub
        End If


        If Fatura.flag = "C" Then
            ' A dismissed message box returns a nonzero result, which converts to True, so a note
            ' already flagged "C" always ends the routine here.
            If MsgBox("Atenção!, Esta Nota Fiscal Esta Cancelada.") Then
                Exit Sub
            End If
        End If

        If MsgBox("Confirma Cancelamento da Nota: " & NúmeroDaNota.Text, MsgBoxStyle.YesNo, "Atenção") = MsgBoxResult.Yes Then


            Try
                ' The invoice itself is flagged first; rows whose natureza is 'NFC-e' are excluded
                ' by the WHERE clause and stay unchanged.
                Sql = " update fatura set flag='C' where número =? and natureza <> 'NFC-e' "

                Conexao = New OleDbConnection(ConnectionString)
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", Trim(NúmeroDaNota.Text))
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()

            Catch Ex As Exception
                MsgBox("Erro Cancelando Fatura: " & Err.Description & " operação Cancelada.")
                Exit Sub

            End Try
            'Exclusão de recebimentos da nota
            Try
                ' Access/Jet accepts "delete *" but SQL Server rejects the asterisk, so the
                ' statement text follows the configured database type.
                If TipoBcoDados = "SQL" Then
                    Sql = " delete  from recebimento where NumOrigem =? and idcliente=?"

                Else
                    Sql = " delete * from recebimento where NumOrigem =? and idcliente=?"

                End If

                ' Receivables live in a separate database, reached through
                ' ConnectionStringReceber, and are matched on both the note number and the
                ' invoice's client.
                ConexaoReceber = New OleDbConnection(ConnectionStringReceber)
                cmd = New OleDbCommand(Sql, ConexaoReceber)
                cmd.Parameters.AddWithValue("?", Me.NúmeroDaNota.Text)
                cmd.Parameters.AddWithValue("?", Fatura.Cliente)
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()

            Catch Ex As Exception
                MsgBox("Erro Excluindo Recebimentos: " & Err.Description & " operação Cancelada.")
                Exit Sub

            End Try
            'Exclusão de recebimentos da nota na conexao 2
            If Trim(Fu_le_Meuini("Conexao2", "pasta", 100)) <> "" Then
                Dim ConnectionStringConexao2 = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Trim(Fu_le_Meuini("Conexao2", "pasta", 100)) & "\emp01.mdb"
                Try
                    If TipoBcoDados = "SQL" Then
                        Sql = " delete  from recebimento where NumOrigem =? and idcliente=?"

                    Else
                        Sql = " delete * from recebimento where NumOrigem =? and idcliente=?"

                    End If

                    ConexaoConexao2 = New OleDbConnection(ConnectionStringConexao2)
                    cmd = New OleDbCommand(Sql, ConexaoConexao2)
                    cmd.Parameters.AddWithValue("?", Me.NúmeroDaNota.Text)
                    cmd.Parameters.AddWithValue("?", Fatura.Cliente)
                    cmd.Connection.Open()
                    cmd.ExecuteNonQuery()

                Catch Ex As Exception
                    ' Unlike the main receivables delete, an error here only shows a message and
                    ' the cancellation continues.
                    MsgBox("Erro Excluindo Recebimentos em Conexão2: " & Err.Description & " operação Cancelada.")

                End Try
            End If
            ' Stock reversal runs only when the ini key BaixarEstoqueNF under Sistema reads "S"
            ' (case-insensitive); otherwise the routine skips straight to flagging the items.
            If UCase(Fu_le_Meuini("Sistema", "BaixarEstoqueNF", 3)) = "S" Then
                Sql = " select * from itensnota where Númerodanota=?"

                Conexao = New OleDbConnection(ConnectionString)
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", Trim(NúmeroDaNota.Text))

                Try
                    cmd.Connection.Open()
                    ' With CloseConnection, the reader's connection closes when the reader does.
                    ' The loop below reuses the Conexao field for new connections while this
                    ' reader stays open.
                    MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If MyDR.HasRows = True Then

                        ' ws_erro gates the read loop: 0 means rows were found, and 1 means no
                        ' items or a read error, in which case stock is left untouched.
                        ws_erro = 0
                    Else
                        MsgBox("Atenção! Não Foram Encontrados Itens da Nota.", MsgBoxStyle.Critical)
                        ws_erro = 1
                    End If
                Catch Ex As Exception
                    MsgBox("Erro Durante Leitura de Itens da Nota: " & Err.Description, MsgBoxStyle.Critical)
                    ws_erro = 1
                End Try
                If ws_erro = "0" Then
                    While MyDR.Read()

                        Try
                            ' Reverses the exit: if saídas is 10 and the item's qtde is 3, the row
                            ' becomes 7. Products are matched on estoque_codigo against the item's
                            ' código.
                            Sql = " Update Produtos set produtos.saídas  = produtos.saídas - ? where produtos.estoque_codigo = ?"

                            Conexao = New OleDbConnection(ConnectionString)
                            cmd = New OleDbCommand(Sql, Conexao)
                            cmd.Parameters.AddWithValue("?", MyDR.Item("qtde") & "")
                            cmd.Parameters.AddWithValue("?", MyDR.Item("código") & "")
                            cmd.Connection.Open()
                            cmd.ExecuteNonQuery()

                        Catch Ex As Exception
                            MsgBox("Erro Atualizando Estoque, Produto: " & MyDR.Item("código") & " " & Err.Description)
                            Exit Sub
                        Finally
                            Conexao.Close()
                        End Try

                        ''''''Conexao 1
                        Try
                            ' Writes a compensating movement of type 'S'. Today is concatenated
                            ' into both Data and hora, while the other values go through
                            ' positional "?" parameters whose order must match the column list.
                            Sql = " INSERT INTO movimento ( CodPro,Data,tipo,Clifor,NumDoc,qte,Custo,ValUnitário,desconto,acrescimo,atualizado,vendedor,hora,cliente) "
                            Sql = Sql & "values (?,'" & Today & "','S',?,?,?,'0',?,'0',0,'S',?,'" & Today & "',?)"

                            ConexaoMovto = New OleDbConnection(ConnectionStringMovto)
                            cmd = New OleDbCommand(Sql, ConexaoMovto)
                            cmd.Parameters.AddWithValue("?", Trim(MyDR.Item("código")))
                            cmd.Parameters.AddWithValue("?", Fatura.Cliente & "")
                            cmd.Parameters.AddWithValue("?", Fatura.Número & "")
                            ' The quantity is negated so the movement offsets the original sale:
                            ' qtde 3 is stored as "-3".
                            cmd.Parameters.AddWithValue("?", CStr(MyDR.Item("qtde") * -1))
                            If TipoBcoDados = "SQL" Then
                                ' For SQL Server, the unit price is formatted with two decimals
                                ' and the comma decimal separator is swapped for a dot. For
                                ' example, 12,5 becomes "12,50" and then "12.50".
                                cmd.Parameters.AddWithValue("?", Format(MyDR.Item("unitário"), "0.00").Replace(",", "."))
                            Else
                                cmd.Parameters.AddWithValue("?", MyDR.Item("unitário") & "")
                            End If
                            cmd.Parameters.AddWithValue("?", Fatura.vendedor & "")
                            cmd.Parameters.AddWithValue("?", Nomecli.Text)
                            cmd.Connection.Open()
                            cmd.ExecuteNonQuery()
                        Catch Ex As Exception
                            MsgBox("Erro Atualizando Movimento, Produto: " & MyDR.Item("código") & " " & Err.Description)
                            Exit Sub
                        Finally
                            ConexaoMovto.Close()
                        End Try
                        'Agora a conexão 2 - se compartilhada
                        If Trim(Fu_le_Meuini("Conexao2", "pasta", 100)) <> "" Then
                            Dim ConnectionStringConexao2 = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Trim(Fu_le_Meuini("Conexao2", "pasta", 100)) & "\emp01.mdb"

                            Try
                                Sql = " Update Produtos set produtos.saídas  = produtos.saídas - ? where produtos.estoque_codigo = ?"

                                ConexaoConexao2 = New OleDbConnection(ConnectionStringConexao2)
                                cmd = New OleDbCommand(Sql, ConexaoConexao2)
                                cmd.Parameters.AddWithValue("?", MyDR.Item("qtde") & "")
                                cmd.Parameters.AddWithValue("?", MyDR.Item("código") & "")
                                cmd.Connection.Open()
                                cmd.ExecuteNonQuery()

                            Catch Ex As Exception
                                MsgBox("Erro Atualizando Estoque(Conexao 2), Produto: " & MyDR.Item("código") & " " & Err.Description & vbCrLf)
                                ' The user name is padded to 20 characters so log columns align.
                                ' For example, "Ana" gets 17 spaces, and names longer than 20 get
                                ' none because of Math.Max.
                                MeuLog.log(String.Format("{0}", Now & " - NF Saida Cancelar  - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Erro Atualizando Estoque(Conexão 2), Produto: " & MyDR.Item("código") & " " & Err.Description & " " & Fatura.Número & " - " & Sql), App_Path() & "LogNFeXML.dat")
                            Finally
                                ' The State check avoids closing a connection that failed before
                                ' Open succeeded.
                                If ConexaoConexao2.State = ConnectionState.Open Then
                                    ConexaoConexao2.Close()
                                End If
                            End Try
                            Try
                                Sql = " INSERT INTO movimento ( CodPro,Data,tipo,Clifor,NumDoc,qte,Custo,ValUnitário,desconto,acrescimo,atualizado,vendedor,hora,cliente) "
                                Sql = Sql & "values (?,'" & Today & "','S',?,?,?,'0',?,'0',0,'S',?,'" & Today & "',?)"

                                ConexaoConexao2 = New OleDbConnection(ConnectionStringConexao2)
                                cmd = New OleDbCommand(Sql, ConexaoConexao2)
                                cmd.Parameters.AddWithValue("?", Trim(MyDR.Item("código")))
                                cmd.Parameters.AddWithValue("?", Fatura.Cliente & "")
                                cmd.Parameters.AddWithValue("?", Fatura.Número & "")
                                cmd.Parameters.AddWithValue("?", CStr(MyDR.Item("qtde") * -1))
                                If TipoBcoDados = "SQL" Then
                                    cmd.Parameters.AddWithValue("?", Format(MyDR.Item("unitário"), "0.00").Replace(",", "."))
                                Else
                                    cmd.Parameters.AddWithValue("?", MyDR.Item("unitário") & "")
                                End If
                                cmd.Parameters.AddWithValue("?", Fatura.vendedor & "")
                                cmd.Parameters.AddWithValue("?", Nomecli.Text)
                                cmd.Connection.Open()
                                cmd.ExecuteNonQuery()
                            Catch Ex As Exception
                                MsgBox("Erro Atualizando Movimento(Conexao 2), Produto: " & MyDR.Item("código") & " " & Err.Description & vbCrLf)
                                MeuLog.log(String.Format("{0}", Now & " - NF Saida Cancelar - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Erro Atualizando Movimento(Conexão 2), Produto: " & MyDR.Item("código") & " " & Err.Description & " " & Fatura.Número & " - " & Sql), App_Path() & "LogNFeXML.dat")

                            Finally
                                If ConexaoConexao2.State = ConnectionState.Open Then
                                    ConexaoConexao2.Close()
                                End If

                            End Try
                        End If
                    End While
                End If
            End If
            Try
                'Cancelando itens da nota 
                Sql = " update ItensNota set flag ='C'  where NúmeroDaNota =?"

                Conexao = New OleDbConnection(ConnectionString)
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", Trim(NúmeroDaNota.Text))
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()

            Catch Ex As Exception
                MsgBox("Erro Cancelando Itens Da Nota: " & Err.Description & " operação Cancelada.")
                Exit Sub

            End Try
            Try
                'Atualizando pedido de venda 
                Sql = " update pedidos set numnota='' where número =?"

                Conexao = New OleDbConnection(ConnectionString)
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", Fatura.Pedido)
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()

            Catch Ex As Exception
                MsgBox("Erro Atualizando Pedido de Venda: " & Err.Description)
                Exit Sub

            End Try
            MsgBox("Nota Fiscal Cancelada.")
            ' Clicking Limpar programmatically runs its handler, which resets the form after a
            ' successful cancellation.
            Limpar.PerformClick()

        End If
    End Sub
    Private Sub DataGridView2_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub
    Private Sub DataGridView2_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        ' Column 2 fills both the document and duplicate fields. Column 3 must hold text CDate can
        ' parse, or the conversion throws before the dialog opens.
        Duplicata.Txtdocumento.Text = DataGridView2.CurrentRow.Cells(2).Value.ToString
        Duplicata.TxtData.Value = CDate(DataGridView2.CurrentRow.Cells(3).Value.ToString)
        Duplicata.TxtValor.Text = DataGridView2.CurrentRow.Cells(4).Value.ToString
        Duplicata.TxtDuplicata.Text = DataGridView2.CurrentRow.Cells(2).Value.ToString
        ' The Duplicata form opens modally, so this handler waits until the user closes it.
        Duplicata.ShowDialog()

    End Sub
    Private Sub TxtSinal_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSinal.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' On Enter, the down payment is normalized to two decimals before the balance is
            ' computed, so that CDbl reads the same value the user sees.
            TxtSinal.Text = FormatNumber(TxtSinal.Text, 2)
            ' The balance is total minus down payment: a total of 1000 and a down payment of 200
            ' give 800,00 under the comma-decimal format. CalcularDuplicatas runs only after
            ' TxtSaldo holds the new value.
            TxtSaldo.Text = FormatNumber(CDbl(TotalDaNota.Text) - CDbl(TxtSinal.Text), 2)
            CalcularDuplicatas()
        End If
    End Sub
End Class
