' Reverses the stock effect of a note's items and requests DANFE printing through a file exchange.
' CancelarEstoqueNfe takes the items that OItensNota returns for Fatura.Número. Inside two
' transactions it lowers each product's saídas and writes an offsetting movimento row, then
' commits. It then deletes the note's recebimento rows, flags its ItensNota rows 'C' and clears
' the linked pedido's numnota, and repeats the stock, movimento and recebimento work in a second
' database when one is configured. Danfe_Click writes a request line to PathEntNfe for each
' selected grid row and waits for PathSaiNfe before reading the result.
Imports System.Data.OleDb

Partial Public Class NfeDireto
    Inherits System.Windows.Forms.Form

    Public Sub CancelarEstoqueNfe(ByVal NúmeroDaNota)

        ' Failures are reported by message box and by setting ws_erro to 1, not by throwing; the
        ' value starts at 0 so a clean run leaves it at 0.
        ws_erro = 0
        Cursor = Cursors.WaitCursor

        ConexaoGarmevio = New OleDb.OleDbConnection(connectionStringGarmevio)
        ' A freshly created connection is closed, so this always opens it, which BeginTransaction
        ' below requires.
        If ConexaoGarmevio.State = ConnectionState.Closed Then ConexaoGarmevio.Open()

        Dim transaction1 As OleDbTransaction = ConexaoGarmevio.BeginTransaction()
        Dim command1 As OleDbCommand = ConexaoGarmevio.CreateCommand()
        command1.Transaction = transaction1

        ' ConexaoMovto must already be open, since BeginTransaction fails on a closed connection;
        ' movimento rows go through this second transaction so they commit or roll back together
        ' with the stock updates.
        Dim transaction2 As OleDbTransaction = ConexaoMovto.BeginTransaction()
        Dim command2 As OleDbCommand = ConexaoMovto.CreateCommand()
        command2.Transaction = transaction2

        ListaItensNota = OItensNota.ConsultarItensNota(Trim(Fatura.Número))
        ' Nothing means no items were found for the trimmed Fatura.Número; both transactions are
        ' rolled back before anything was written, and the method leaves with ws_erro = 1.
        If ListaItensNota Is Nothing Then
            MsgBox("Itens da Nota Não Encontrados, Estoque Não Atualizado, Verificar.", MsgBoxStyle.Critical)
            MeuLog.log(String.Format(Now & " - NF Saida Cancelar  - Itens da Nota Não Encontrados. " + Trim(Fatura.Número)), App_Path() + "LOGWALLEG.dat")
            transaction1.Rollback()
            transaction2.Rollback()
            ws_erro = 1
            Exit Sub
        Else
            For i = 0 To ListaItensNota.Count - 1
                Try
                    ' OleDb binds ? placeholders by position, so the AddWithValue calls must stay
                    ' in the order of the ?s; the names given are not matched against the SQL.
                    ' Example: Qtde 5 lowers saídas by 5.
                    mysql = " Update Produtos set produtos.saídas  = produtos.saídas - ? where produtos.estoque_codigo = ?"
                    command1.CommandText = mysql
                    command1.Parameters.Clear()
                    command1.Parameters.AddWithValue("saidas", CStr(ListaItensNota.Item(i).Qtde))
                    command1.Parameters.AddWithValue("codigo", If(ListaItensNota.Item(i).CodigoProduto, ""))
                    command1.ExecuteNonQuery()

                    ' Offsetting movement row: qte is the negated quantity (Qtde 5 gives "-5"),
                    ' tipo and atualizado are 'S', Custo and desconto are the literal '0',
                    ' acrescimo is 0 and referência is a single space. The nine ? take CodPro,
                    ' Data, Clifor, NumDoc, qte, ValUnitário, vendedor, hora and cliente in that
                    ' order.
                    mysql = " INSERT INTO movimento ( CodPro,Data,tipo,Clifor,NumDoc,qte,Custo,ValUnitário,desconto,acrescimo,atualizado,vendedor,hora,cliente,referência) "
                    mysql = mysql & "values (?,?,'S',?,?,?,'"
                    mysql = mysql & 0 & "',?,'" & 0 & "',0,'S',?,?,?,' ')"

                    command2.CommandText = mysql
                    command2.Parameters.Clear()
                    command2.Parameters.AddWithValue("CodPro", If(ListaItensNota.Item(i).CodigoProduto, ""))
                    command2.Parameters.AddWithValue("Data", CStr(Today))
                    command2.Parameters.AddWithValue("Clifor", Fatura.Cliente)
                    command2.Parameters.AddWithValue("NumDoc", If(Fatura.Número, ""))
                    command2.Parameters.AddWithValue("qte", CStr(ListaItensNota.Item(i).Qtde * -1))
                    command2.Parameters.AddWithValue("ValUnitario", CStr(ListaItensNota.Item(i).Unitário))
                    command2.Parameters.AddWithValue("vendedor", CStr(Fatura.vendedor))
                    ' Today has no time of day, so hora receives the same date text as Data.
                    command2.Parameters.AddWithValue("hora", CStr(Today))
                    command2.Parameters.AddWithValue("cliente", Trim(Cliente.RazaoSocial))
                    command2.ExecuteNonQuery()

                Catch ex As Exception

                    ' A failure on any item undoes all earlier items in both databases, so stock
                    ' and movimento changes on this connection pair are all-or-nothing.
                    transaction1.Rollback()
                    transaction2.Rollback()

                    MsgBox("Erro Durante Atualização Da Nota Fiscal, Atualizando Data de Entrada. " & Err.Description, MsgBoxStyle.Critical)
                    ws_erro = 1
                    Exit Sub

                End Try
            Next
            ' Commit comes before the cleanup steps below, which run on their own connections
            ' outside any transaction; a failure after this point leaves the stock and movimento
            ' changes committed.
            transaction1.Commit()
            transaction2.Commit()

            Try
                ' Only recebimento rows matching both the note number and this client are removed.
                mysql = " delete * from recebimento where NumOrigem =? and idcliente=?"
                ConexaoGarmevio = New OleDbConnection(connectionStringGarmevio)
                cmd = New OleDbCommand(mysql, ConexaoGarmevio)
                cmd.Parameters.AddWithValue("NumOrigem", Trim(Fatura.Número))
                cmd.Parameters.AddWithValue("idcliente", Fatura.Cliente)
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Cancelando Itens Da Nota: " & Err.Description & " operação Cancelada.")
                ws_erro = 1
                Exit Sub
            End Try

            Try
                ' Marks every item row of the note with flag 'C' rather than deleting it.
                mysql = " update ItensNota set flag ='C'  where NúmeroDaNota =?"
                ConexaoGarmevio = New OleDbConnection(connectionStringGarmevio)
                cmd = New OleDbCommand(mysql, ConexaoGarmevio)
                cmd.Parameters.AddWithValue("NumeroDaNota", Trim(Fatura.Número))
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Cancelando Itens Da Nota: " & Err.Description & " operação Cancelada.")
                ws_erro = 1
                Exit Sub
            End Try

            Try
                ' Detaches the pedido identified by Fatura.Pedido from the note by blanking
                ' numnota.
                mysql = " update pedidos set numnota='' where número =?"

                ConexaoGarmevio = New OleDbConnection(connectionStringGarmevio)
                cmd = New OleDbCommand(mysql, ConexaoGarmevio)
                cmd.Parameters.AddWithValue("numero", Fatura.Pedido)
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                MsgBox("Erro Atualizando Pedido de Venda: " & Err.Description)
                ws_erro = 1
                Exit Sub
            End Try

            ' The second database is processed only when the Conexao2 pasta entry is non-blank;
            ' the same entry is read again to build a Jet 4.0 string pointing at emp01.mdb in that
            ' folder.
            If Trim(Fu_le_Meuini("Conexao2", "pasta", 100)) <> "" Then


                Dim ConexaoComandoSQL As String

                ConexaoComandoSQL = "Provider=Microsoft.Jet.OLEDB.4.0; " + "Data Source=" + Trim(Fu_le_Meuini("Conexao2", "pasta", 100)) + "\emp01.mdb"

                'Atualizando Estoque Segunda Conexao

                For i = 0 To ListaItensNota.Count - 1
                    ' Unlike the first database there is no transaction here: each statement opens
                    ' its own connection, the Finally closes it, and an error is shown, logged and
                    ' sets ws_erro while the loop carries on with the next step and item.
                    Try
                        Try
                            mysql = " Update Produtos set produtos.saídas  = produtos.saídas - ? where produtos.estoque_codigo = ?"
                            Conexao2 = New OleDbConnection(ConexaoComandoSQL)
                            cmd = New OleDbCommand(mysql, Conexao2)
                            cmd.Parameters.AddWithValue("saidas", CStr(ListaItensNota.Item(i).Qtde))
                            cmd.Parameters.AddWithValue("codigo", If(ListaItensNota.Item(i).CodigoProduto, ""))
                            cmd.Connection.Open()
                            cmd.ExecuteNonQuery()

                        Catch ex As Exception
                            MsgBox("Erro Atualizando Estoque(Conexao 2), Produto: " & ListaItensNota.Item(i).CodigoProduto & " " & Err.Description & vbNewLine)
                            MeuLog.log(String.Format("{0}", Now & " - NF Saida Cancelar  - Erro Atualizando Estoque(Conexão 2), Produto: " & ListaItensNota.Item(i).CodigoProduto & " " & Err.Description & " " + Trim(Fatura.Número)), App_Path() + "LOGWALLEG.dat")
                            ws_erro = 1

                        End Try
                    Finally
                        If Conexao2.State = ConnectionState.Open Then Conexao2.Close()
                    End Try

                    Try

                        Try

                            mysql = " INSERT INTO movimento ( CodPro,Data,tipo,Clifor,NumDoc,qte,Custo,ValUnitário,desconto,acrescimo,atualizado,vendedor,hora,cliente,referência) "
                            mysql = mysql & "values (?,?,'S',?,?,?,'"
                            mysql = mysql & 0 & "',?,'" & 0 & "',0,'S',?,?,?,' ')"

                            Conexao2 = New OleDbConnection(ConexaoComandoSQL)
                            cmd = New OleDbCommand(mysql, Conexao2)
                            cmd.Parameters.AddWithValue("CodPro", If(ListaItensNota.Item(i).CodigoProduto, ""))
                            cmd.Parameters.AddWithValue("Data", CStr(Today))
                            cmd.Parameters.AddWithValue("Clifor", Fatura.Cliente)
                            cmd.Parameters.AddWithValue("NumDoc", If(Fatura.Número, ""))
                            cmd.Parameters.AddWithValue("qte", CStr(ListaItensNota.Item(i).Qtde * -1))
                            cmd.Parameters.AddWithValue("ValUnitario", CStr(ListaItensNota.Item(i).Unitário))
                            cmd.Parameters.AddWithValue("vendedor", CStr(Fatura.vendedor))
                            cmd.Parameters.AddWithValue("hora", CStr(Today))
                            cmd.Parameters.AddWithValue("cliente", Trim(Cliente.RazaoSocial))
                            cmd.Connection.Open()
                            cmd.ExecuteNonQuery()

                        Catch ex As Exception
                            MsgBox("Erro Atualizando Movimento(Conexao 2), Produto: " & ListaItensNota.Item(i).CodigoProduto & " " & Err.Description & vbNewLine)
                            MeuLog.log(String.Format("{0}", Now & " - NF Saida Cancelar - Erro Atualizando Movimento(Conexão 2), Produto: " & ListaItensNota.Item(i).CodigoProduto & " " & Err.Description & " " + Trim(Fatura.Número)), App_Path() + "LOGWALLEG.dat")
                            ws_erro = 1

                        End Try
                    Finally
                        If Conexao2.State = ConnectionState.Open Then Conexao2.Close()
                    End Try


                Next

                ' An error here is logged but does not exit early; the method simply ends with
                ' ws_erro = 1.
                Try
                    mysql = " delete * from recebimento where NumOrigem =? and idcliente=?"

                    Conexao2 = New OleDbConnection(ConexaoComandoSQL)
                    cmd = New OleDbCommand(mysql, Conexao2)
                    cmd.Parameters.AddWithValue("NumOrigem", Trim(Fatura.Número))
                    cmd.Parameters.AddWithValue("idcliente", Fatura.Cliente)
                    cmd.Connection.Open()
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    MsgBox("Erro Excluindo Recebimentos em Conexão2: " & Err.Description & " operação Cancelada.")
                    MeuLog.log(String.Format(Now & " - NF Saida Cancelar  - Erro Excluindo Recebimento(Conexao2),  Nota: " & Trim(Fatura.Número)), App_Path() + "LOGWALLEG.dat")
                    ws_erro = 1
                End Try

            End If

        End If

    End Sub

#Region "DANFE"
    ''' <summary>
    ''' ws_nota and ws_chave are shared fields overwritten for each selected row, and the loop waits
    ''' for each answer before moving on, so only one request is pending at a time.
    ''' </summary>
    Private Sub Danfe_Click(sender As Object, e As EventArgs) Handles Danfe.Click
        If DataGridView1.RowCount = 0 Then
            MsgBox("Favor Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        For Each objeto In DataGridView1.Rows
            If objeto.selected = True Then
                ws_nota = Trim(DataGridView1.Rows(objeto.index).Cells("número").Value.ToString)
                Cursor = Cursors.WaitCursor
                ' Keys shorter than 44 characters, the length of an NF-e access key, are rejected;
                ' Exit Sub stops all remaining selected rows and skips the final message.
                If Trim(DataGridView1.Rows(objeto.index).Cells("chave").Value.ToString) = "" Or Len(Trim(DataGridView1.Rows(objeto.index).Cells("chave").Value.ToString)) < 44 Then
                    Cursor = Cursors.Default
                    MsgBox("Chave Não Encontrada.")
                    Exit Sub
                End If
                ws_chave = Trim(DataGridView1.Rows(objeto.index).Cells("chave").Value.ToString)


                ' Consulta, mensagem and ws_função are shared state set before the request is
                ' written; ws_função marks it as a print request.
                Consulta = True

                mensagem = ""

                ws_função = "Imprimir"

                LimparLog.logEvento(PathSaiNfe)

                ' The request line names the XML file <PathResposta>\<chave>-nfe.xml and goes to
                ' PathEntNfe; the answer is expected in PathSaiNfe.
                MeuLog.log("NFE.ImprimirDanfe(" & PathResposta & "\" & ws_chave & "-nfe.xml)", PathEntNfe)


                ' Polls once per second, asking every 30 seconds whether to keep waiting. The UI
                ' thread stays blocked until the output file exists or the user stops waiting.
                Dim espera As Integer = 0
                While Dir(PathSaiNfe, vbNormal) = ""
                    System.Threading.Thread.Sleep(1000)
                    espera += 1
                    ' espera counts seconds, so the prompt appears at 30, 60, 90 seconds and so
                    ' on. Answering No runs Continue For, which leaves the While and moves to the
                    ' next selected row without reading any result.
                    If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                        Cursor = Cursors.Default
                        Continue For
                    End If
                End While

                System.Threading.Thread.Sleep(1000)

                ' The outcome is taken from ws_ok and Xmotivo after LerLog.log reads PathSaiNfe
                ' for ws_nota; Xmotivo is shown only when ws_ok is False.
                LerLog.log(ws_nota, PathSaiNfe)

                If ws_ok Then
                Else
                    MsgBox("Erro: " & Xmotivo)
                End If

                Cursor = Cursors.Default


            End If
        Next

        ' Shown after the loop even for rows abandoned by answering No; the early Exit Sub on an
        ' invalid key bypasses it.
        MsgBox("Operação Concluída.")
        Cursor = Cursors.Default


    End Sub
#End Region

End Class
