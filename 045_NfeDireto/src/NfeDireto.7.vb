' Sends invoice XML files by e-mail to the customers of the selected grid rows, and issues a
' correction letter (CC-e) for one selected invoice. Most of the work goes through a file exchange
' with an external monitor: LimparLog.logEvento clears the response file PathSaiNfe, MeuLog.log
' writes a command to PathEntNfe, and the code polls until the response appears, then LerLog or
' LerLinha reads it. Results come back through shared form-level variables such as ws_ok, ws_erro,
' Xmotivo, Protocolo and Status, not through return values. Customer and invoice data are read
' over OleDb. Accepted corrections are stored in the ocorrencias table, and their event PDF is
' then generated and opened.
Imports System.Net.Mail
Imports System.Data.SqlClient
Partial Public Class NfeDireto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles every selected row in turn. The counters total the rows sent and the rows that
    ''' failed. Any Exit Sub inside the loop ends the whole run, so later rows are not processed and
    ''' the final summary is never shown.
    ''' </summary>
    Private Sub EnviarEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnviarEmail.Click
        Dim ws_enviados, ws_erro_envio As Integer

        If DataGridView1.RowCount = 0 Then
            MsgBox("Favor Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ws_enviados = 0
        ws_erro_envio = 0
        ' The loop walks all grid rows but acts only on selected ones, so the order follows the
        ' grid, not the order of selection.
        For Each row In DataGridView1.Rows
            If row.selected = True Then
                ws_nota = Trim(DataGridView1.Rows(row.index).Cells("número").Value.ToString)
                Me.Cursor = Cursors.WaitCursor
                ' The key must be present and have at least 44 characters after trimming. A
                ' 43-character key stops the run here, even if rows after it are valid.
                If Trim(DataGridView1.Rows(row.index).Cells("chave").Value.ToString) = "" Or Len(Trim(DataGridView1.Rows(row.index).Cells("chave").Value.ToString)) < 44 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Chave Não Encontrada.")
                    Exit Sub
                End If


                ws_chave = Trim(DataGridView1.Rows(row.index).Cells("chave").Value.ToString)
                email = ""
                Obs.Text = Obs.Text & "- Localizando e-mail do cliente..." & vbNewLine
                Me.Refresh()
                ' A new connection is opened for each row, and the Finally below closes it again.
                ConexaoGarmevio = New OleDb.OleDbConnection(connectionStringGarmevio)
                If ConexaoGarmevio.State = ConnectionState.Closed Then
                    ConexaoGarmevio.Open()
                End If

                mysql = "select * from clientes where codigocliente =?"
                cmd = New OleDb.OleDbCommand(mysql, ConexaoGarmevio)
                ' The customer code is taken from the invoice returned by
                ' OFatura.ConsultarFaturaPorNúmero for this note number, not from the grid.
                cmd.Parameters.AddWithValue("?", OFatura.ConsultarFaturaPorNúmero(ws_nota).Cliente)
                MyDrCliente = cmd.ExecuteReader
                Try
                    If MyDrCliente.Read = False Then
                        Obs.Text = Obs.Text & "- Não foi possível enviar e-mail, Cliente Não Localizado." & vbNewLine
                        email = ""
                    ElseIf Not IsDBNull(MyDrCliente("emailnfe")) AndAlso Trim(MyDrCliente("emailnfe")) <> "" Then
                        email = Trim(MyDrCliente("emailnfe"))
                    ElseIf Not IsDBNull(MyDrCliente("email")) AndAlso Trim(MyDrCliente("email")) <> "" Then
                        email = Trim(MyDrCliente("email"))
                    Else
                        Obs.Text = Obs.Text & "- Cliente Não Possui e-mail." & vbNewLine
                    End If
                Catch ex As Exception
                    ' Exit Sub inside the Catch still runs the Finally, so the reader and the
                    ' connection are closed before leaving.
                    MsgBox("Erro na Leitura do Cliente/email." & Err.Description)
                    Exit Sub
                Finally
                    MyDrCliente.Close()
                    ConexaoGarmevio.Close()
                End Try

                ' A row with no address is logged in Obs only and is counted as neither sent nor
                ' failed.
                If Trim(email) <> "" Then
                    Obs.Text = Obs.Text & "- Localizando XML da Nota: " & Trim(DataGridView1.Rows(row.index).Cells("número").Value.ToString) & vbNewLine
                    Me.Refresh()
                    ' The attachment is expected at PathResposta\<key>-nfe.xml. A missing file
                    ' aborts the entire run.
                    If Dir(PathResposta & "\" & ws_chave & "-nfe.xml") = "" Then
                        Me.Cursor = Cursors.Default
                        MsgBox("Atenção! Arquivo XML Não Encontrado em : " & PathResposta & "\" & ws_chave & "-nfe.xml")
                        Exit Sub
                    End If
                    Me.Refresh()
                    ' The setting read by Fu_le_Meuini picks the path. When it matches the checked
                    ' value in upper case, sending goes through the monitor files; otherwise
                    ' EnviaEmail sends directly by SMTP.
                    If UCase(Fu_le_Meuini("NotaFiscal", "email", 10)) = "ACBR" Then
                        Obs.Text = Obs.Text & "- Enviando e-mail: " & email & vbNewLine
                        ws_função = "e-mail"
                        LimparLog.logEvento(PathSaiNfe)
                        ' The command carries the recipient, the full XML path and a trailing 1,
                        ' all in one text line.
                        MeuLog.log("NFE.EnviarEmail(" & email & "," & PathResposta & "\" & ws_chave & "-nfe.xml,1", PathEntNfe)
                        ' The response file is cleared just before the command is written, so this
                        ' loop ends only when the monitor has answered this command, or when the
                        ' user, asked every 30 seconds, stops waiting. The extra
                        ' second after it lets the monitor finish writing the file before it is
                        ' read.
                        Dim espera As Integer = 0
                        Do Until Dir(PathSaiNfe) <> ""
                            System.Threading.Thread.Sleep(1000)
                            espera += 1
                            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                        Loop
                        System.Threading.Thread.Sleep(1000)
                        LerLog.log(ws_nota, PathSaiNfe)
                        ' ws_ok is tested after LerLog.log has processed the response file, and
                        ' only this first send changes the counters.
                        If ws_ok = False Then
                            ws_erro_envio = ws_erro_envio + 1
                        Else
                            ws_enviados = ws_enviados + 1
                        End If
                        ' The optional copy address comes from a separate setting. The copy's
                        ' outcome goes only to Obs and never changes the sent or failed counts.
                        If Trim(Fu_le_Meuini("email", "emailCopia", 100)) <> "" Then
                            email = Trim(Fu_le_Meuini("email", "emailCopia", 100))
                            ws_função = "e-mail"
                            Obs.Text = Obs.Text & "- Enviando cópia de e-mail: " & email & vbNewLine
                            Me.Refresh()
                            LimparLog.logEvento(PathSaiNfe)
                            MeuLog.log("NFE.EnviarEmail(" & email & "," & PathResposta & "\" & ws_chave & "-nfe.xml,1", PathEntNfe)
                            ' This send waits one second before it starts polling, unlike the
                            ' first send.
                            System.Threading.Thread.Sleep(1000)
                            espera = 0
                            Do Until Dir(PathSaiNfe) <> ""
                                System.Threading.Thread.Sleep(1000)
                                espera += 1
                                If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                            Loop
                            System.Threading.Thread.Sleep(1000)
                            LerLog.log(ws_nota, PathSaiNfe)
                            Me.Cursor = Cursors.Default
                            If ws_ok = False Then
                                Obs.Text = Obs.Text & "erro no envio da cópia de e-mail: " & Xmotivo & " Chave Atual: " & ws_chave & vbNewLine
                            Else
                                Obs.Text = Obs.Text & "cópia de-mail enviado." & vbNewLine
                            End If
                        End If

                    Else

                        Obs.Text = Obs.Text & "- Enviando e-mail..." & email & vbNewLine
                        ' The subject joins the company name and the note number, the body is the
                        ' shared mensagem, the host is fixed, and the XML is attached. The outcome
                        ' is read from ws_erro afterwards.
                        EnviaEmail(email, "NFe de " & Empresa.RazaoSocial & " - NFiscal: " & Trim(DataGridView1.Rows(row.index).Cells("número").Value.ToString), mensagem, "smtp.ig.com.br", System.Net.Mail.MailPriority.Normal, PathResposta & "\" & ws_chave & "-nfe.xml", "", Trim(DataGridView1.Rows(row.index).Cells("número").Value.ToString))
                        If ws_erro = 0 Then
                            Obs.Text = Obs.Text & "- e-mail enviado..." & vbNewLine
                            ws_enviados = ws_enviados + 1
                        Else
                            Obs.Text = Obs.Text & "- erro no envio do e-mail..." & vbNewLine
                            ws_erro_envio = ws_erro_envio + 1
                        End If


                    End If
                End If


            End If
        Next
        ' Reached only when no row caused an early exit. It reports the two counters gathered
        ' across all selected rows.
        MsgBox("Operação Concluída, Enviados. " & ws_enviados & " Não Enviados: " & ws_erro_envio)
        Me.Cursor = Cursors.Default
        ConexaoGarmevio.Close()
    End Sub

    ''' <summary>
    ''' Builds a correction event for the first selected invoice and sends it through the monitor.
    ''' If it is accepted, the code records it and then asks the monitor to render the event as a
    ''' PDF, which it opens.
    ''' </summary>
    Private Sub Correção_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Correção.Click
        Dim ws_msg As String
        Dim ws_ocorrencias As String
        Dim ws_evento As Integer
        Dim espera As Integer = 0
        ' Only SelectedRows(0) is used later, so selecting several rows still corrects just one
        ' invoice.
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("Favor Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The legal warning is always shown before the justification is checked.
        ws_msg = "Atenção!" & vbNewLine
        ws_msg = ws_msg & "O Prazo para envio da Carta de Correção, é de 30 dias, Limite de 20 Correções por Nota Fiscal." & vbNewLine
        ws_msg = ws_msg & "É permitida a utilização de CC-e para regularização de erro ocorrido na emissão de documento fiscal, desde que o erro NÃO esteja relacionado com:" & vbNewLine
        ws_msg = ws_msg & "I – as variáveis que determinam o valor do imposto tais como: base de cálculo, alíquota, diferença de preço, quantidade, valor da operação ou da prestação;" & vbNewLine
        ws_msg = ws_msg & "II – a correção de dados cadastrais que implique mudança do remetente ou do destinatário;" & vbNewLine
        ws_msg = ws_msg & "III – a data de emissão ou de saída da mercadoria." & vbNewLine
        MsgBox(ws_msg)

        ' The justification must have at least 15 characters after trimming. Accents are replaced,
        ' and line breaks, tabs and commas become spaces, afterwards, before it is sent and stored.
        If Len(Trim(Justificativas.Text)) < 15 Then
            MsgBox("Favor Prrencher Justificativa da Correção ( min. 15 caracteres).")
            Justificativas.Focus()
            Return
        End If
        ' For example, "Erro, no" followed by CR LF and "CFOP" becomes "Erro  no  CFOP". Commas
        ' and line breaks are turned into spaces so they cannot break the single-line command
        ' text.
        Justificativas.Text = SubstituiAcentos(Justificativas.Text.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ").Replace(",", " "))
        ws_nota = Trim(DataGridView1.SelectedRows(0).Cells("número").Value.ToString)
        ' The number is padded to eight digits to match the fatura.número lookup. For example,
        ' "123" becomes "00000123".
        NotaInicial.Text = Format(Integer.Parse(ws_nota), "00000000")
        Me.Cursor = Cursors.WaitCursor
        ConexaoGarmevio = New OleDb.OleDbConnection(connectionStringGarmevio)
        If ConexaoGarmevio.State = ConnectionState.Closed Then
            ConexaoGarmevio.Open()
        End If
        Try
            mysql = " select * from fatura  where número =?"
            cmd = New OleDb.OleDbCommand(mysql, ConexaoGarmevio)
            cmd.Parameters.AddWithValue("?", NotaInicial.Text)
            ' CloseConnection ties ConexaoGarmevio to this reader, so the connection closes when
            ' the reader is closed.
            MyDr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDr.Read = True Then
                ws_linha = ""
                ws_linha = ws_linha & "[CCE]" & vbNewLine
                ws_linha = ws_linha & "idLote =" & ws_nota & vbNewLine
                Dim xGravar As New Model.OcorrenciasNfe
                Dim objOcorrencias As New BLL.OcorrenciasNfe
                Dim Listaocorrencias As New List(Of Model.OcorrenciasNfe)
                ' Earlier CC-e records for this invoice decide both the new sequence number and
                ' the text that is repeated in the new correction.
                Listaocorrencias = objOcorrencias.ConsultarOcorrenciaPorNotaEvento(ws_nota, "CCE")
                If Listaocorrencias Is Nothing Then
                    PróximoEvento = "001"
                    ws_evento = 1
                    ws_ocorrencias = ""
                Else
                    ' Each earlier correction is added to ws_ocorrencias with " - " separators.
                    ' The new xCorrecao therefore carries all previous corrections followed by the
                    ' new justification.
                    For i = 0 To Listaocorrencias.Count - 1
                        ws_linha = ws_linha & "[EVENTO" & Listaocorrencias.Item(i).NúmeroEvento & "]" & vbNewLine
                        ws_linha = ws_linha & "chNFe=" & MyDr("chave") & vbNewLine
                        ws_linha = ws_linha & "cOrgao=" & Mid(Empresas.Ibge, 1, 2) & vbNewLine
                        ws_linha = ws_linha & "CNPJ=" & Empresas.cgc & vbNewLine
                        ws_linha = ws_linha & "dhEvento=" & Today() & vbNewLine
                        ws_linha = ws_linha & "nSeqEvento=" & Listaocorrencias.Item(i).SeqEvento & vbNewLine
                        ws_linha = ws_linha & "xCorrecao=" & Trim(Listaocorrencias.Item(i).Ocorrencia) & vbNewLine
                        ws_ocorrencias = ws_ocorrencias & " " & SubstituiAcentos(Trim(Listaocorrencias.Item(i).Ocorrencia)) & " - "
                    Next
                    ' With two earlier corrections, Count + 1 = 3, which is formatted as "003" and
                    ' stored in the Integer as 3.
                    ws_evento = Format(Integer.Parse(Listaocorrencias.Count + 1), "000")
                End If

                ' ws_linha is rebuilt from scratch. The command sent therefore contains a single
                ' EVENTO001 section, and only nSeqEvento reflects the real sequence.
                ws_linha = ""
                ws_linha = ws_linha & "[CCE]" & vbNewLine
                ws_linha = ws_linha & "idLote =" & ws_nota & vbNewLine
                ws_linha = ws_linha & "[EVENTO001]" & vbNewLine
                ws_linha = ws_linha & "chNFe=" & MyDr("chave") & vbNewLine
                ws_linha = ws_linha & "cOrgao=" & Mid(Empresas.Ibge, 1, 2) & vbNewLine
                ws_linha = ws_linha & "CNPJ=" & Empresas.cgc & vbNewLine
                ws_linha = ws_linha & "dhEvento=" & Now() & vbNewLine
                ' Continuing the example, 3 becomes "03". With no earlier records, ws_evento is 1,
                ' which gives "01".
                ws_linha = ws_linha & "nSeqEvento=" & Format(Integer.Parse(ws_evento), "00") & vbNewLine
                ws_linha = ws_linha & "xCorrecao=" & ws_ocorrencias & " " & Trim(Justificativas.Text) & vbNewLine
                ' These shared values are reset so that the response parsed next is not mixed with
                ' an earlier operation's state.
                Consulta = False
                mensagem = ""
                ws_erro = 0
                Obs.Text = Obs.Text & "Enviando..."
                ws_função = "Correção"
                LimparLog.logEvento(PathSaiNfe)
                MeuLog.log("NFE.CartadeCorrecao(" & ws_linha & ")", PathEntNfe)
                Do Until Dir(PathSaiNfe) <> ""
                    System.Threading.Thread.Sleep(1000)
                    espera += 1
                    If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                        Me.Cursor = Cursors.Default
                        Return
                    End If
                Loop
                System.Threading.Thread.Sleep(1000)
                PróximoEvento = "001"
                ' LerLinha.LerLinhaCorreção reads the monitor's answer. The code then treats
                ' ws_erro = 1 as a rejection described by Xmotivo, and ws_ok as acceptance.
                LerLinha.LerLinhaCorreção(PathSaiNfe)
                If ws_erro = 1 Then
                    Obs.Text = Obs.Text & vbNewLine & Xmotivo
                    MsgBox("Ocorreram Erros: " & Xmotivo)
                    Me.Cursor = Cursors.Default
                    Return
                Else
                    Obs.Text = ""
                    Me.Cursor = Cursors.Default
                    If ws_ok = True Then
                        ConexaoNfe = New OleDb.OleDbConnection(ConnectionStringNfe)
                        If ConexaoNfe.State = ConnectionState.Closed Then
                            ConexaoNfe.Open()
                        End If
                        Try
                            ' The row is stored under event code 110110. númeroevento uses three
                            ' digits and seqevento two; for example, 3 is stored as "003" and
                            ' "03". Protocolo and Status are joined with "" so that a Nothing
                            ' value is stored as an empty string.
                            mysql = " insert into ocorrencias(númerodanota,tipoevento,númeroevento,seqevento,DataOcorrencia,Ocorrencia,DataRegistro,CodigoEvento,Protocolo,Status,DescricaoEvento) values "
                            mysql = mysql & "(?,'CCE',?,?,"
                            mysql = mysql & "?,?,?,'110110',?,?,?)"
                            cmd = New OleDb.OleDbCommand(mysql, ConexaoNfe)
                            cmd.Parameters.AddWithValue("?", ws_nota)
                            cmd.Parameters.AddWithValue("?", Format(Integer.Parse(ws_evento), "000"))
                            cmd.Parameters.AddWithValue("?", Format(Integer.Parse(ws_evento), "00"))
                            cmd.Parameters.AddWithValue("?", CStr(Today()))
                            cmd.Parameters.AddWithValue("?", Trim(Justificativas.Text))
                            cmd.Parameters.AddWithValue("?", CStr(Today()))
                            cmd.Parameters.AddWithValue("?", Protocolo & "")
                            cmd.Parameters.AddWithValue("?", Status & "")
                            cmd.Parameters.AddWithValue("?", Trim(Justificativas.Text))
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox("Erro Durante Gravação da Última Ocorrência: " & Err.Description)
                        Finally
                            ' This message sits in the Finally, so it appears even when the insert
                            ' failed and the error message was shown.
                            MsgBox("Operação Concluída, Enviar e-mail para o Cliente, com as Alterações Efetuadas.")
                        End Try
                        ConexaoNfe.Close()
                    Else
                        MsgBox("Falha na Operação, Verificar.")
                    End If
                End If

            Else
                MsgBox("Nota Fiscal Não Encontrada.")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("erro: " & Err.Description)
        Finally
            ' This cleanup runs on every path, including the early returns. Closing MyDr also
            ' closes ConexaoGarmevio because of CloseConnection.
            Justificativas.Text = ""
            NotaInicial.Text = ""
            NotaInicial.Focus()
            If MyDr IsNot Nothing Then MyDr.Close()
        End Try
        ' Printing is reached after the send is processed, or after an exception shown by the
        ' Catch. The early returns for a rejection, for giving up the wait and for an invoice not
        ' found all skip it.
        mensagem = ""
        Obs.Text = Obs.Text & "Imprimindo Evento..."
        ' The response file is cleared before the print command, so the polling below waits for
        ' this command's answer. Here there is no extra pause before polling starts.
        LimparLog.logEvento(PathSaiNfe)
        Me.Cursor = Cursors.Default
        ' The event file name joins 110110, the key and the two-digit sequence. For example,
        ' sequence 3 gives 110110<key>03-procEventoNFe.xml in PathEvento.
        If Dir(PathEvento & "\" & "110110" & Trim(DataGridView1.SelectedRows(0).Cells("chave").Value) & Format(Integer.Parse(ws_evento), "00") & "-procEventoNFe.xml") = "" Then
            MsgBox("Evento Não Localizado na Pasta: " & PathCCe)
        Else
            MeuLog.log("NFE.ImprimirEventoPDF(" & PathEvento & "\" & "110110" & Trim(DataGridView1.SelectedRows(0).Cells("chave").Value) & Format(Integer.Parse(ws_evento), "00") & "-procEventoNFe.xml" & ")", PathEntNfe)
            espera = 0
            Do Until Dir(PathSaiNfe) <> ""
                System.Threading.Thread.Sleep(1000)
                espera += 1
                If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                    Exit Sub
                End If
            Loop
            System.Threading.Thread.Sleep(1000)
            ' The PDF is expected in PathPDF with the same base name as the event XML, and it is
            ' opened with the shell's default handler.
            System.Diagnostics.Process.Start(PathPDF & "\" & "110110" & Trim(DataGridView1.SelectedRows(0).Cells("chave").Value) & Format(Integer.Parse(ws_evento), "00") & "-procEventoNFe.pdf")
            Obs.Text = ""
            Me.Cursor = Cursors.Default

        End If
    End Sub
End Class
