' Cancels the authorized invoices selected in the grid by exchanging command and reply files with
' an external NF-e service. For each selected row the handler checks the access key, the invoice
' status and the customer, writes a cancel command to PathEntNfe, then waits for a reply file at
' PathSaiNfe and reads it. On success it records a numbered CAN occurrence, asks the service for
' the event PDF and opens it, optionally reverses stock and flags the invoice as cancelled.
' LimparLog.logEvento is called on PathSaiNfe before each command, and the handler then waits for
' a file to appear there.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Xml
Imports System.Math
Partial Public Class NfeDireto
    Inherits System.Windows.Forms.Form

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        Dim I As Object

        ' The checks on rows and reason run once, before any invoice is touched; the reason needs
        ' at least 15 characters after trimming and is tested before it is cleaned.
        If DataGridView1.RowCount = 0 Then
            MsgBox("Favor Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Len(Trim(Justificativas.Text)) < 15 Then
            MsgBox("Favor Prrencher Justificativa do Cancelamento. ( min. 15 caracteres).")
            Justificativas.Focus()
            Exit Sub
        End If

        ' The company with code 1 is only checked for existence here.
        Empresa = OEmpresa.ConsultarEmpresaPorCódigo(1)

        If Empresa Is Nothing Then
            MsgBox("Dados da Empresa Não Encontrados.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Accents are replaced, and line breaks, tabs and commas become spaces, before the reason
        ' is placed in the bridge command, whose arguments are separated by commas.
        Justificativas.Text = SubstituiAcentos(Justificativas.Text.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ").Replace(",", " "))
        Cursor = Cursors.WaitCursor
        ' Rows that are not selected are skipped. Any failed check below exits the whole handler,
        ' so rows already handled keep their result and later selected rows are not processed.
        For Each I In DataGridView1.Rows
            If I.selected = True Then
                ws_nota = Trim(DataGridView1.Rows(I.index).Cells("número").Value.ToString)
                ' A key shorter than 44 characters after trimming, including an empty one, stops
                ' the handler.
                If Trim(DataGridView1.Rows(I.index).Cells("chave").Value.ToString) = "" Or Len(Trim(DataGridView1.Rows(I.index).Cells("chave").Value.ToString)) < 44 Then
                    MsgBox("Chave Não Encontrada.")
                    Cursor = Cursors.Default
                    Exit Sub
                End If
                ws_chave = Trim(DataGridView1.Rows(I.index).Cells("chave").Value.ToString)

                Obs.Text = Obs.Text & Chr(13) & Chr(10)
                Fatura = OFatura.ConsultarFaturaPorNúmero(ws_nota)
                If Fatura Is Nothing Then
                    MsgBox("Nota Fiscal " & ws_nota & ",Não Encontrada.")
                    Cursor = Cursors.Default
                    Exit Sub
                End If


                ' Only status "100" may go on to cancellation.
                If Fatura.Status <> "100" Then
                    MsgBox("Nota Fiscal " & Fatura.Número & ", Não Autorizada, Não Pode Ser Cancelada.", MsgBoxStyle.Critical)
                    Cursor = Cursors.Default
                    Exit Sub
                End If
                If Fatura.Flag = "C" Then
                    ' MsgBox returns a non-zero result, so an invoice already flagged C always
                    ' ends the handler once the message is closed.
                    If MsgBox("Atenção!, Esta Nota Fiscal " & Fatura.Número & ", Já Esta Cancelada.") Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If

                End If

                Cliente = OCliente.ConsultarClientePorCódigo(Fatura.Cliente)
                If Cliente Is Nothing Then
                    MsgBox("Cliente Não Localizado. " & Fatura.Cliente, MsgBoxStyle.Critical)
                    Cursor = Cursors.Default
                    Exit Sub
                End If
                ' These values are reset for each row so that results from the previous invoice do
                ' not decide this one; ws_ok and ws_erro drive the branches after the reply is
                ' read.
                Consulta = False
                ws_erro = 0
                ws_ok = False
                ws_função = "Cancelar"
                LimparLog.logEvento(PathSaiNfe)
                ' The command arguments are separated by commas, which is why commas were removed
                ' from the reason above.
                MeuLog.log("NFE.CancelarNfe(" & Fatura.Chave & "," & Trim(Justificativas.Text) & ")", PathEntNfe)
                System.Threading.Thread.Sleep(1000)
                ' This loop returns once a file exists at PathSaiNfe; the UI thread sleeps in
                ' one-second steps until then, asking every 30 seconds whether to keep waiting.
                Dim espera As Integer = 0
                While Dir(PathSaiNfe) = ""
                    System.Threading.Thread.Sleep(1000)
                    espera += 1
                    If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                        Cursor = Cursors.Default
                        ' Continue For leaves the wait and moves to the next selected row, so this
                        ' invoice gets no reply read, no occurrence and no flag.
                        Continue For
                    End If
                End While
                System.Threading.Thread.Sleep(1000)
                ' The branches below depend on ws_ok as it stands after this read of the reply.
                LerLog.log(ws_nota, PathSaiNfe)
                If ws_ok = True Then
                Else
                    MsgBox("Erro: " & Xmotivo)
                End If
                Cursor = Cursors.Default
                If ws_ok Then

                    If ws_ok Then
                        'Próximo Evento
                        Dim ocorrencia As New Model.OcorrenciasNfe
                        Dim oocorrenacia As New BLL.OcorrenciasNfe
                        Dim listaocorrencia As New List(Of Model.OcorrenciasNfe)
                        ' The sequence is the count of existing CAN occurrences plus one, e.g. two
                        ' earlier entries give "003"; Nothing from the query gives "001".
                        listaocorrencia = oocorrenacia.ConsultarOcorrenciaPorNotaEvento(ws_nota, "CAN")
                        If listaocorrencia Is Nothing Then
                            PróximoEvento = "001"
                        Else
                            PróximoEvento = Format(Int32.Parse(listaocorrencia.Count + 1), "000")
                        End If
                        ConexaoNfe = New OleDbConnection(ConnectionStringNfe)
                        If ConexaoNfe.State = ConnectionState.Closed Then
                            ConexaoNfe.Open()
                        End If
                        Try
                            mysql = " insert into ocorrencias(númerodanota,tipoevento,númeroevento,seqevento,DataOcorrencia,Ocorrencia,DataRegistro,CodigoEvento,Protocolo,Status,DescricaoEvento) values "
                            ' The same number is stored three-digit in númeroevento and two-digit
                            ' in seqevento, e.g. "003" and "03"; both dates are today's date
                            ' written into the SQL text.
                            mysql = mysql & "(?,'CAN','" & Format(Int32.Parse(PróximoEvento), "000") & "','" & Format(Int32.Parse(PróximoEvento), "00") & "','"
                            mysql = mysql & Today & "',' ','" & Today & "','CAN',?,?,?)"
                            cmd = New OleDbCommand(mysql, ConexaoNfe)
                            ' OleDb parameters bind by position, so these must stay in the order
                            ' of the ? marks: note, protocol, status, description. Null values are
                            ' stored as empty strings.
                            cmd.Parameters.AddWithValue("@nota", If(ws_nota, ""))
                            cmd.Parameters.AddWithValue("@protocolo", If(Protocolo, ""))
                            cmd.Parameters.AddWithValue("@status", If(Status, ""))
                            cmd.Parameters.AddWithValue("@motivo", If(Xmotivo, ""))
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox("Erro Durante Gravação da Última Ocorrência: " & Err.Description)
                        Finally
                        End Try
                        ConexaoNfe.Close()
                    End If
                    'Imprimir Evento
                    mensagem = ""
                    Obs.Text = Obs.Text & "Imprimindo Evento..."
                    ws_função = "Imprimir"
                    LimparLog.logEvento(PathSaiNfe)


                    ' The event file name joins the fixed prefix, the access key and the two-digit
                    ' sequence, e.g. sequence "003" gives ...0300-style endings with "03" placed
                    ' before "-procEventoNFe.xml".
                    MeuLog.log("NFE.ImprimirEventoPDF(" & PathCan & "\110111" & Fatura.Chave & Format(Int32.Parse(PróximoEvento), "00") & "-procEventoNFe.xml)", PathEntNfe)
                    ' Unlike the cancel wait, this loop has no prompt and keeps waiting until a
                    ' file appears.
                    While Dir(PathSaiNfe) = ""
                        System.Threading.Thread.Sleep(1000)
                    End While
                    System.Threading.Thread.Sleep(1000)
                    LerLog.log(ws_nota, PathSaiNfe)
                    If ws_ok = True Then
                    Else
                        MsgBox("Erro: " & Xmotivo)
                    End If

                    ' The PDF has the same name as the event XML but lives in PathPDF; it is
                    ' opened whichever way the print reply went.
                    Process.Start(PathPDF & "\110111" & Fatura.Chave & Format(Int32.Parse(PróximoEvento), "00") & "-procEventoNFe.pdf")


                    LerLinha.LerLinhaCorreção(PathSaiNfe)
                    ' The setting is compared in upper case, so "s" also turns on the stock
                    ' reversal.
                    If UCase(Fu_le_Meuini("Sistema", "BaixarEstoqueNF", 3)) = "S" Then CancelarEstoqueNfe(ws_nota)

                    ' The invoice is flagged only while ws_erro is still 0.
                    If ws_erro = 0 Then
                        Try
                            ConexaoGarmevio = New OleDbConnection(connectionStringGarmevio)
                            If ConexaoGarmevio.State = ConnectionState.Closed Then
                                ConexaoGarmevio.Open()
                            End If
                            ' Parameters again follow the ? order: reason, protocol, status, then
                            ' the invoice number in the where clause.
                            mysql = " update fatura set flag='C',Motivo=?,Protocolo=?,Status=? where número =?"
                            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
                            cmd.Parameters.AddWithValue("@motivo", If(Xmotivo, ""))
                            cmd.Parameters.AddWithValue("@protocolo", If(Protocolo, ""))
                            cmd.Parameters.AddWithValue("@status", If(Status, ""))
                            cmd.Parameters.AddWithValue("@numero", If(ws_nota, ""))
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox("erro: " & Err.Description)
                        End Try
                        ConexaoGarmevio.Close()
                    End If
                    Cursor = Cursors.Default

                End If
                Cursor = Cursors.Default

            End If
        Next
        ' This message appears after the loop even when every selected row was skipped.
        MsgBox("Operação Concluída.")
        Justificativas.Text = ""
        NotaInicial.Text = ""
        NotaInicial.Focus()
        Cursor = Cursors.Default
    End Sub
End Class
