' Posts a supplier's incoming invoice into stock and payables, driven from AtualizarNota. That
' method checks the invoice through VerificaExisteNotaFiscal and VerificarCódigosVazios, posts
' each item through AtualizarItensDaNota → AtualizarEstoque (which calls VerificarProduto), flags
' the Entradas header, copies the DuplicatasIn rows into pagamento, moves the file named by
' arquivox into a month folder, and appends a log line. Every step reports failure only through
' the form-level ws_erro, which the caller reads right after each call, so the order of calls
' matters. The helpers share Conexao, cmd, MySql and the readers, and AtualizarEstoque reads the
' current item through listaItensNota(IndexItendaNota). EstornarItensDaNota walks the same item
' list in reverse, handing each posted item to EstornarEstoque.
Imports System.IO
Imports System.Data.OleDb
Imports NotaFiscalEntrada.BLL


Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form

    Private Sub AtualizarNota()

        ' Verifica se Usuário Digitou Número da Nota e Código do Fornecedor
        If Trim(Me.NotaFiscal.Text) = "" Or Trim(Me.CodFor.Text) = "" Then
            MsgBox("Favor Informar Nota Fiscal e Código do Fornecedor")
            Exit Sub
        End If

        ' Any answer other than Yes cancels without touching ws_erro.
        If MsgBox("Confirma Processamento/Atualização Da Nota de Entrada: " & NotaFiscal.Text & "?", vbQuestion + vbYesNo, "Atenção") <> vbYes Then
            Exit Sub
        End If

        ' Verifica Integridade da Nota Fiscal
        VerificaExisteNotaFiscal()
        ' VerificaExisteNotaFiscal sets 1 when no Entradas row matches or the note is already
        ' flagged "1". Its own blank-field exit cannot happen here because of the check above.
        If ws_erro = 1 Then
            Exit Sub
        End If

        VerificarCódigosVazios()
        If ws_erro = 1 Then
            Exit Sub
        End If

        ws_erro = 0

        ' Verificando Pagamentos 

        MySql = " SELECT nfiscal+Duplicata,1, CodFor, Emissão, Vencto, Valor,nfiscal from DuplicatasIn " & _
        "WHERE CodFor=" & Val(Trim(CodFor.Text)) & "  and NFiscal=?"

        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))

        ' The duplicate check runs only when the "AtualizarLojas" setting under "Produtos" is not
        ' "S" (trimmed, case-insensitive). With "S", a note without payments posts without asking.
        Try

            ' Leitura Nota Fiscal Digitada.....  
            If Fu_le_Meuini("Produtos", "AtualizarLojas", 3).Trim.ToUpper <> "S" Then
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                ' CloseConnection makes closing the reader also close Conexao, which is why every
                ' later step reopens it when it is Closed.
                MyDRItens = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                ' Only the existence of at least one row matters; the selected columns are never
                ' read.
                If Not MyDRItens.Read() Then
                    If (MsgBox("Atenção! Nota Fiscal Não Possui Pagamentos, Deseja Atualizar ?", vbCritical + vbYesNo) = vbNo) Then
                        ws_erro = "1"
                        ' Exit Sub inside Try still runs Finally, so the reader is closed before
                        ' leaving.
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            ' A failure here only shows a message and leaves ws_erro as it was, so posting goes
            ' on.
            MsgBox("Erro Durante Verificação de Duplicatas. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If MyDRItens IsNot Nothing Then MyDRItens.Close()
        End Try

        ' atualiza itens
        ws_ItensAtualizados = 0

        ' Both branches make the same call, so ws_interno does not change the result here.
        If ws_interno Then
            AtualizarItensDaNota()
        Else
            AtualizarItensDaNota()
        End If

        ' After the item loop, ws_erro reflects only the last item processed, or the missing-list
        ' case. Earlier item failures arrive through mensagem and do not stop the header update.
        If ws_erro = 1 Then
            Exit Sub
        End If

        If ws_erro = 0 Then
            AtualizaDataEntrada()
        End If

        ' Reaching here with ws_erro 1 means AtualizaDataEntrada failed. The Else branch reports
        ' it, and the file move and log below still run.
        If ws_erro = 0 Then

            ' Payments are written only when DataGridView2 has rows. Apart from the first row's
            ' third cell in the non-SQL branch, the grid contents are not used.
            If DataGridView2.Rows.Count > 0 Then

                ' Grava Pagamento
                If TipoBcoDados = "SQL" Then

                    ' Tipo "1" builds the title from nfiscal followed by Duplicata, otherwise from
                    ' Duplicata alone, cut to 50 characters. For example, nfiscal "1234" with
                    ' Duplicata "A" gives "1234A".
                    If Trim(tipo.Text) = "1" Then       ' Normal
                        MySql = " INSERT INTO pagamento ( NumeroTitulo,Tipo, IdFornecedor, Emissao, Vencimento, Valor,numtitulo,ccusto,tipodespesa ) "
                        MySql &= " SELECT substring((nfiscal+Duplicata),1,50),1, CodFor, Emissão, Vencto, Valor,nfiscal,?,? from DuplicatasIn " & _
                           "WHERE CodFor=" & Val(Trim(CodFor.Text)) & "  And NFiscal=?"
                    Else
                        MySql = " INSERT INTO pagamento ( NumeroTitulo,Tipo, IdFornecedor, Emissao, Vencimento, Valor,numtitulo,ccusto,tipodespesa ) "
                        MySql &= " SELECT substring(Duplicata,1,50),1, CodFor, Emissão, Vencto, Valor,nfiscal,?,? from DuplicatasIn " & _
                        " WHERE CodFor=" & Val(Trim(CodFor.Text)) & "  and NFiscal=?"
                    End If
                Else
                    ' Modelo Macro
                    If DataGridView2.Rows(0).Cells(2).Value.ToString = "001" Then
                        MySql = " INSERT INTO pagamento ( NumeroTitulo,Tipo, IdFornecedor, Emissao, Vencimento, Valor,numtitulo,ccusto,tipodespesa ) "
                        MySql &= " SELECT mid((nfiscal+Duplicata),1,50),1, CodFor, Emissão, Vencto, Valor,nfiscal,?,? from DuplicatasIn " & _
                           "WHERE CodFor=" & Val(Trim(CodFor.Text)) & "  and NFiscal=?"
                    Else
                        MySql = " INSERT INTO pagamento ( NumeroTitulo,Tipo, IdFornecedor, Emissao, Vencimento, Valor,numtitulo ,ccusto,tipodespesa) "
                        MySql &= " SELECT mid(Duplicata,1,50),1, CodFor, Emissão, Vencto, Valor,nfiscal,?,? from DuplicatasIn " & _
                         " WHERE CodFor=" & Val(Trim(CodFor.Text)) & "  and NFiscal=?"
                    End If
                End If

                ' OleDb placeholders are positional. The parameters must be added in the order the
                ' ? marks appear: ccusto and tipodespesa in the SELECT list, then nfiscal in
                ' WHERE.
                cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
                ' Convert.ToString turns a Nothing SelectedValue into an empty string, so an
                ' unselected combo still yields a value.
                cmd.Parameters.AddWithValue("@ccusto", Convert.ToString(ComboCCusto.SelectedValue))
                cmd.Parameters.AddWithValue("@tipodespesa", Convert.ToString(ComboTipoDespesa.SelectedValue))
                cmd.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))
                Try
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    ' This insert runs after Entradas was flagged "1". If it fails, the note stays
                    ' flagged with no payments, and Exit Sub skips the file move and the log.
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Durante Atualização de Duplicatas. " & Err.Description, MsgBoxStyle.Critical)
                    ws_erro = 1
                    Exit Sub
                End Try
            End If

            ' Clearing the selections keeps the next note from inheriting this note's cost center
            ' and expense type.
            Me.ComboCCusto.SelectedIndex = -1
            Me.ComboTipoDespesa.SelectedIndex = -1
            MsgBox("Operação Concluída! Foram Atualizados " & ws_ItensAtualizados & " Itens", MsgBoxStyle.Information)
            Itens.Enabled = False
            Atualizar.Enabled = False
            Excluir.Enabled = False

            ' Raises the Limpar button's Click handler as if the user had pressed it.
            Limpar.PerformClick()

        Else
            MsgBox("Ocorreram Erros Durante Atualização, Nota Fiscal Não Atualizada. ", MsgBoxStyle.Information)
        End If

        Try

            ' The folder name is the two-digit month, a dash and the year, so month 3 gives "03-"
            ' followed by the year.
            If System.IO.Directory.Exists(App_Path() & "\NFe_Entrada\Atualizadas\" & Format(Month(Today), "00") & "-" & Year(Today)) = False Then

                System.IO.Directory.CreateDirectory(App_Path() & "\NFe_Entrada\Atualizadas\" & Format(Month(Today), "00") & "-" & Year(Today))
            End If

            ' The archived copy is deleted only when the source file also exists. This lets
            ' File.Move, which fails on an existing destination, succeed; without a source, the
            ' old copy is kept.
            If System.IO.File.Exists(App_Path() & "\NFe_Entrada\Atualizadas\" & Format(Month(Today), "00") & "-" & Year(Today) & "\" & arquivox) AndAlso System.IO.File.Exists(App_Path() & "\NFe_Entrada\" & arquivox) Then
                ' Arquivo Já Existe - Apaga Para Mover Novamente. 
                System.IO.File.Delete(App_Path() & "\NFe_Entrada\Atualizadas\" & Format(Month(Today), "00") & "-" & Year(Today) & "\" & arquivox)
            End If

            If System.IO.File.Exists(App_Path() & "\NFe_Entrada\" & arquivox) Then
                System.IO.File.Move(App_Path() & "\NFe_Entrada\" & arquivox, App_Path() & "\NFe_Entrada\Atualizadas\" & Format(Month(Today), "00") & "-" & Year(Today) & "\" & arquivox)
            End If

        Catch ex As Exception
            ' Move errors are shown but do not prevent the log line below.
            MsgBox(Err.Description & " " & NomeArquivo, MsgBoxStyle.Critical)
        End Try

        'Grava Log Internamente
        Dim arquivo As New StreamWriter(App_Path() & "\GARMEVIO.LOG", True)
        ' The writer was opened in append mode, so each posting adds one line. Today is written
        ' first, followed by Now with the full timestamp.
        arquivo.WriteLine("N.Fiscal Nº " & Trim(NotaFiscal.Text) & " Atualizada Por " & NomeDoUsuário & " em " & Today & " " & Now)
        arquivo.Close()

    End Sub

    ''' <summary>
    ''' Sets ws_erro to 1 when any itens_in row of this supplier and note has a blank coditem, and
    ''' to 0 when none does. A read error leaves ws_erro unchanged.
    ''' </summary>
    Private Sub VerificarCódigosVazios()
        'Verifica Produtos Não Cadastrados
        MySql = "select * from itens_in where codfor = " & Val(CodFor.Text) & " And nfiscal=? and coditem=''"

        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@nfiscal", NotaFiscal.Text)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        Try
            MyDRItens = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDRItens.Read() Then 'Lê Dados Na Coleção MyDRItens
                MsgBox("Atenção! Existem Códigos de Produtos em Branco, Operação Cancelada.", vbCritical)
                ws_erro = 1
            Else
                ws_erro = 0
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Itens, Verificando Códigos de Produto. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If MyDRItens IsNot Nothing Then MyDRItens.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Used by AtualizarEstoque: ws_erro is 0 when a produtos row has this estoque_codigo and 1
    ''' otherwise. An exception leaves the value the caller had set.
    ''' </summary>
    Private Sub VerificarProduto(ByVal codpro As String)
        ' Verifica Produto Presente Na Tabela Produtos

        MySql = "select * from produtos where estoque_codigo = ?"

        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@codpro", CStr(codpro))

        Try

            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            ' CloseConnection plus the Finally close leaves Conexao closed, which is why
            ' AtualizarEstoque reopens it afterwards.
            MyDrPro = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If Not MyDrPro.Read() Then 'Lê Dados Na Coleção MyDRpro
                MsgBox("Produto Não Localizado.", vbCritical)
                ws_erro = 1
            Else
                ws_erro = 0
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Produtos." & Err.Description, MsgBoxStyle.Critical)
        Finally
            If MyDrPro IsNot Nothing Then MyDrPro.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Only the first matching Entradas row is examined. ws_erro ends at 0 only when that row
    ''' exists and its trimmed flag is not "1"; a read error also yields 1.
    ''' </summary>
    Private Sub VerificaExisteNotaFiscal()
        If Trim(CodFor.Text) = "" Or Trim(NotaFiscal.Text) = "" Then
            MsgBox("Informe Código do Fornecedor e Número da Nota Fiscal.", vbCritical)
            CodFor.Focus()
            Exit Sub
        End If

        ' Verificando se Nota Já Foi Processada
        MySql = "select * from entradas where codfor = " & Val(Trim(Me.CodFor.Text)) & " and nfiscal=?"
        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        Try
            MyDRNota = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDRNota.Read() Then 'Lê Dados Na Coleção MyDRNota
                If Trim(MyDRNota("flag")) = "1" Then
                    MsgBox("Atenção! Nota Fiscal Já Atualizada.", vbCritical)
                    ws_erro = 1
                Else
                    ws_erro = 0
                End If
            Else
                MsgBox("Nota Fiscal Não Encontrada.", vbInformation, "Garmevio")
                ws_erro = 1
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Entradas. " & Err.Description, MsgBoxStyle.Critical)
            ws_erro = 1
        Finally
            If MyDRNota IsNot Nothing Then MyDRNota.Close()
        End Try
    End Sub


    ''' <summary>
    ''' IndexItendaNota is set before each call because AtualizarEstoque reads the item's quantity
    ''' through it.
    ''' </summary>
    Private Sub AtualizarItensDaNota()

        mensagem = ""

        listaItensNota = OItensNotaIn.ConsultarItensNota(NotaFiscal.Text.Trim, CInt(Val(CodFor.Text)))

        If listaItensNota Is Nothing Then
            MsgBox("Itens Nota não localizados.", vbCritical)
            ws_erro = 1
            Exit Sub
        End If

        For I = 0 To listaItensNota.Count - 1

            IndexItendaNota = I
            ' Items already flagged "A" are skipped, so running again after a partial failure
            ' posts only the remaining items.
            If Not listaItensNota(I).flag = "A" Then
                ' Resetting for each item keeps one failed item from blocking the items after it.
                ' The counter rises only when both calls leave ws_erro at 0.
                ws_erro = 0
                AtualizarEstoque(listaItensNota(I).coditem)
                AtualizarCadastroProduto(listaItensNota(I).coditem)
                If ws_erro = 0 Then ws_ItensAtualizados += 1
            End If

        Next

        ' Failures collected by AtualizarEstoque are shown once, together, after the loop.
        If mensagem.Trim <> "" Then
            MsgBox(mensagem, vbCritical)
            mensagem = ""
        End If

        ' MySql holds whatever statement was last assigned to it, normally the produtos lookup
        ' from VerificarProduto.
        MeuLog.log(String.Format("{0}", Now & " - NF Entrada     - " + Trim(NomeDoUsuário) + Space(20 - Len(Trim(NomeDoUsuário))) + " - " + "Itens Da Nota de Entrada Atualizados. " + Trim(Me.NotaFiscal.Text) + " - " & MySql), App_Path() & "LOGWALLEG.dat")

    End Sub

    Private Sub EstornarItensDaNota()

        listaItensNota = OItensNotaIn.ConsultarItensNota(NotaFiscal.Text.Trim, CInt(Val(CodFor.Text)))

        If listaItensNota Is Nothing Then
            MsgBox("Itens Nota não localizados.", vbCritical)
            ws_erro = 1
            Exit Sub
        End If

        ' This method resets its own counter, and every item flagged "A" counts whether or not
        ' EstornarEstoque succeeds.
        ws_ItensAtualizados = 0

        For I = 0 To listaItensNota.Count - 1

            IndexItendaNota = I

            If Trim(listaItensNota(IndexItendaNota).flag) = "A" Then
                EstornarEstoque(listaItensNota(IndexItendaNota).coditem)
                ws_ItensAtualizados += 1
            End If
        Next

        MeuLog.log(String.Format("{0}", Now & " - NF Entrada     - " + Trim(NomeDoUsuário) + Space(20 - Len(Trim(NomeDoUsuário))) + " - " + "Estornando Itens Da Nota de Entrada. " + Trim(Me.NotaFiscal.Text) + " - " & MySql), App_Path() & "LOGWALLEG.dat")
    End Sub

    ''' <summary>
    ''' Posts one item into stock, the reverse of EstornarEstoque: adds the item's quantity to
    ''' produtos.entradas and flags the item "A" (posted), in one transaction. Sets ws_erro.
    ''' </summary>
    Private Sub AtualizarEstoque(ByVal codpro As String)

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        VerificarProduto(Trim(codpro))
        If ws_erro = 1 Then Exit Sub
        ' VerificarProduto's reader closed the connection, and BeginTransaction needs it open.
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        Dim transaction As OleDbTransaction = Conexao.BeginTransaction
        Dim cmdEstoque As OleDbCommand = Conexao.CreateCommand()
        ' OleDb rejects commands on a connection with a pending transaction unless the command's
        ' Transaction is set.
        cmdEstoque.Transaction = transaction
        Try
            cmdEstoque.CommandText = " update produtos set entradas=entradas+? where estoque_codigo=?"
            ' The quantity comes from listaItensNota(IndexItendaNota), so the caller must point
            ' the index at the item whose code is codpro.
            cmdEstoque.Parameters.AddWithValue("@qte", listaItensNota(IndexItendaNota).qte)
            cmdEstoque.Parameters.AddWithValue("@codpro", Trim(codpro))
            cmdEstoque.ExecuteNonQuery()

            ' The command is reused, and its old positional parameters would otherwise precede the
            ' new ones.
            cmdEstoque.Parameters.Clear()
            cmdEstoque.CommandText = "update itens_in set flag='A' where nfiscal=? and codfor=? and coditem=?"
            cmdEstoque.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))
            cmdEstoque.Parameters.AddWithValue("@codfor", Trim(CodFor.Text))
            cmdEstoque.Parameters.AddWithValue("@coditem", codpro)
            cmdEstoque.ExecuteNonQuery()

            transaction.Commit()
            ws_erro = 0
        Catch ex As Exception
            ' Rollback also undoes the stock increment, so the item stays unflagged and is posted
            ' again on the next run.
            transaction.Rollback()
            mensagem &= "Erro Atualizando Estoque, Produto: " & codpro & " " & ex.Message & vbNewLine
            ws_erro = 1
        End Try

    End Sub

    ''' <summary>
    ''' Marks the invoice as posted (flag "1") with today's entry date, the reverse of the update in
    ''' Estornar_Click.
    ''' </summary>
    Private Sub AtualizaDataEntrada()

        cmd = New OleDbCommand(" update Entradas set flag ='1', DataEntrada = ? where NFiscal = ?  and codfor=?", Conexao)
        ' Parameters follow the order of the ? marks: date, note, supplier. CStr(Today) formats
        ' the date using the current culture.
        cmd.Parameters.AddWithValue("@DataEntrada", CStr(Today))
        cmd.Parameters.AddWithValue("@NFiscal", Trim(NotaFiscal.Text))
        cmd.Parameters.AddWithValue("@codfor", Val(CodFor.Text))
        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd.ExecuteNonQuery()
            ws_erro = 0
        Catch ex As Exception
            MsgBox("Erro Durante Atualização Da Nota Fiscal, Atualizando Status. " & Err.Description, MsgBoxStyle.Critical)
            ws_erro = 1
        End Try

    End Sub

End Class
