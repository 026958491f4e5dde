' Handlers of the note search form that act on the rows selected in DataGridViewProcuraProduto:
' mailing each note's authorized XML, copying its XML and PDF to the desktop, copying its access
' key, and routing context-menu items to existing buttons. Each row path reads the grid's número,
' chave and cliente cells and keeps the note and key in the shared ws_nota and ws_chave, which
' later steps and other routines read. Mailing goes one of two ways chosen by an ini setting: a
' command written for an external monitor whose answer file the form waits for, or a message built
' here and passed to EnviaEmail. In the mail handler a missing key, a missing or unauthorized XML,
' a read error or a declined wait ends the whole batch with Exit Sub, so later selected rows are
' skipped and no summary is shown.
Imports System.IO
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Net.Mail
Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends the note of every selected row by e-mail and reports how many were and were not sent.
    ''' Rows are visited in grid order, not in the order they were selected.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button7.Click
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If


        ' The company is looked up once for the batch; its name and phone are used in the message
        ' bodies built further down.
        Empresas = oEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)

        If Empresas Is Nothing Then
            MsgBox("Empresa não localizada: " & CódigoDaEmpresa)
            Exit Sub
        End If

        ' Only rows that reach a send attempt are counted, so a customer without an address adds
        ' to neither total.
        Dim enviados As Integer = 0
        Dim naoenviados As Integer = 0
        For Each linha As DataGridViewRow In DataGridViewProcuraProduto.Rows
            If linha.selected = True Then
                ws_nota = Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("número").Value.ToString)

                Me.Cursor = Cursors.WaitCursor

                ' A key shorter than 44 characters after trimming stops the batch: 43 characters
                ' is rejected, 44 is accepted.
                If Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("chave").Value.ToString) = "" Or Len(Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("chave").Value.ToString)) < 44 Then
                    MsgBox("Chave Não Encontrada.")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                Else
                    ws_chave = Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("chave").Value.ToString)
                End If

                ' email is reset for each row so an address found for an earlier row is never
                ' reused when this customer has none.
                email = ""
                Obs.Text = Obs.Text & "- Localizando e-mail do cliente..." & vbNewLine
                Me.Refresh()
                ' A new connection is opened for each row and closed in the Finally block below,
                ' even when the catch leaves the method.
                ConexaoGarmevio = New OleDbConnection(ConnectionString)
                If ConexaoGarmevio.State = ConnectionState.Closed Then ConexaoGarmevio.Open()

                MySql = "select * from clientes where codigocliente = ?"
                cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                ' OleDb binds parameters by position, so this value fills the single ?
                ' placeholder; the name given is not used for matching.
                cmd.Parameters.AddWithValue("@codigocliente", Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("cliente").Value.ToString))
                MyDrCliente = cmd.ExecuteReader()

                Try

                    If MyDrCliente.Read() = False Then
                        Obs.Text = Obs.Text & "- Não foi possível enviar e-mail, Cliente Não Localizado." & vbNewLine
                        email = ""
                    Else

                        ' AndAlso keeps Trim from running on a DBNull value. emailnfe wins when it
                        ' has text; for example emailnfe "  " with email "a@b" sends to a@b.
                        If IsDBNull(MyDrCliente.Item("emailnfe")) = False AndAlso Trim(MyDrCliente.Item("emailnfe")) <> "" Then
                            email = Trim(MyDrCliente.Item("emailnfe"))
                        ElseIf IsDBNull(MyDrCliente.Item("email")) = False AndAlso Trim(MyDrCliente.Item("email")) <> "" Then
                            email = Trim(MyDrCliente.Item("email"))
                        Else
                            Obs.Text = Obs.Text & "- Cliente Não Possui e-mail." & vbNewLine
                        End If
                    End If
                Catch ex As Exception
                    ' Exit Sub here still runs the Finally block, so the reader and connection are
                    ' closed before leaving.
                    MsgBox("Erro na Leitura do Cliente/email." & Err.Description)
                    Exit Sub
                Finally
                    MyDrCliente.Close()
                    ConexaoGarmevio.Close()
                End Try

                ' An empty address skips the row silently apart from the note already added to
                ' Obs.
                If Trim(email) <> "" Then
                    Obs.Text = Obs.Text & "- Localizando XML da Nota: " & Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("número").Value.ToString) & vbNewLine
                    Me.Refresh()
                    ' The file name is the access key followed by -nfe.xml.
                    If System.IO.File.Exists(Global.NotaFiscal.PathResposta & "\" & ws_chave & "-nfe.xml") = False Then
                        Me.Cursor = Cursors.Default
                        MsgBox("Atenção! Arquivo XML Não Encontrado em :  " & Global.NotaFiscal.PathResposta & "\" & ws_chave & "-nfe.xml")
                        Exit Sub
                    End If
                    Me.Refresh()

                    ' The setting is compared in upper case, so any letter case of the value
                    ' selects the monitor path; any other value, empty included, uses EnviaEmail.
                    If UCase(Fu_le_Meuini("NotaFiscal", "email", 10)) = "ACBR" Then
                        If VerificarXMLAutorizado(Global.NotaFiscal.PathResposta & "\" & ws_chave & "-nfe.xml") = False Then
                            MsgBox("XML não autorizado.", vbCritical)
                            Exit Sub
                        End If

                        ws_função = "e-mail"

                        Obs.Text = Obs.Text & "- Enviando e-mail: " & email & vbNewLine
                        ' Dir on PathSaiNfe returns an empty string while nothing matches that
                        ' path, so an answer file left from an earlier call would end the wait at
                        ' once; the path is passed to LimparLog.logEvento before the new command
                        ' is written.
                        LimparLog.logEvento(Global.NotaFiscal.PathSaiNfe)
                        ' The command text carries the recipient, the full XML path and a trailing
                        ' 1, and is written under PathEntNfe for the monitor to pick up.
                        MeuLog.log("NFE.EnviarEmail(" & email & "," & Global.NotaFiscal.PathResposta & "\" & ws_chave & "-nfe.xml,1", Global.NotaFiscal.PathEntNfe)
                        System.Threading.Thread.Sleep(1000)
                        ' This polls once a second until the monitor's answer file exists in
                        ' PathSaiNfe. The screen stays blocked meanwhile; every 30 seconds the
                        ' user is asked whether to keep waiting.
                        Dim espera As Integer = 0
                        ' espera counts one-second sleeps, so the question appears after 30, 60,
                        ' 90 seconds and so on, on top of the initial second.
                        Do While Dir(Global.NotaFiscal.PathSaiNfe) = ""
                            System.Threading.Thread.Sleep(1000)
                            espera += 1
                            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                        Loop
                        ' The answer file gets a further second before LerLog.log reads it.
                        System.Threading.Thread.Sleep(1000)
                        LerLog.log(ws_nota, Global.NotaFiscal.PathSaiNfe)

                        ' The outcome is taken from the shared ws_ok flag as it stands after
                        ' LerLog.log has read the answer for ws_nota.
                        If ws_ok = False Then
                            naoenviados = naoenviados + 1
                        Else
                            enviados = enviados + 1
                        End If
                        'cópia de email

                        If Trim(Fu_le_Meuini("email", "copia", 100)) <> "" Then
                            email = Trim(Fu_le_Meuini("email", "copia", 100))
                            ws_função = "e-mail"
                            Obs.Text = Obs.Text & "- Enviando cópia de e-mail: " & email & vbNewLine
                            Me.Refresh()
                            LimparLog.logEvento(Global.NotaFiscal.PathSaiNfe)
                            MeuLog.log("NFE.EnviarEmail(" & email & "," & Global.NotaFiscal.PathResposta & "\" & ws_chave & "-nfe.xml,1", Global.NotaFiscal.PathEntNfe)
                            System.Threading.Thread.Sleep(1000)
                            ' Restarting the counter makes the first prompt for the copy appear
                            ' after 30 more seconds, not at once.
                            espera = 0
                            Do While Dir(Global.NotaFiscal.PathSaiNfe) = ""
                                System.Threading.Thread.Sleep(1000)
                                espera += 1
                                If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                            Loop
                            System.Threading.Thread.Sleep(1000)
                            LerLog.log(ws_nota, Global.NotaFiscal.PathSaiNfe)
                            ' The cursor is set back here, but the next selected row sets the wait
                            ' cursor again.
                            Me.Cursor = Cursors.Default
                            If ws_ok = False Then
                                ' Xmotivo is the shared text read together with ws_ok; it is shown
                                ' only in the copy's failure line.
                                Obs.Text = Obs.Text & "erro no envio da cópia de e-mail: " & Xmotivo & " Chave Atual: " & ws_chave & vbNewLine
                            Else
                                Obs.Text = Obs.Text & "cópia de-mail enviado." & vbNewLine
                            End If
                        End If

                    Else
                        ' In this path an unauthorized XML also ends the batch, before any
                        ' customer or invoice lookup.
                        If VerificarXMLAutorizado(Global.NotaFiscal.PathResposta & "\" & ws_chave & "-nfe.xml") = False Then
                            MsgBox("XML não autorizado.", vbCritical)
                            Exit Sub
                        End If

                        ' Customer and invoice are read from the row's cliente and número cells
                        ' and supply the data used in both message bodies.
                        Cliente = Ocliente.ConsultarClientePorCódigo(Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("cliente").Value.ToString))
                        fatura = OFatura.ConsultarFaturaPorNúmero(Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("número").Value.ToString))
                        Dim Msg As String = ""


                        ' S in the EnvioEmailHtml setting, trimmed and in any case, gives the
                        ' short HTML body; anything else gives the long plain-text body.
                        If Fu_le_Meuini("NotaFiscal", "EnvioEmailHtml", 3).Trim.ToUpper = "S" Then
                            Msg = "<html>" & vbNewLine
                            Msg &= "<head>" & vbNewLine
                            Msg &= "</head>"
                            Msg &= "<body topmargin=4 leftmargin=4>"
                            Msg &= "<table border=0 cellpadding=4 cellspacing=0 width=700>"
                            Msg &= "Olá, " & Cliente.RazaoSocial & "! <br>"
                            Msg &= "Você esta recebendo o XML e DANFE referente a sua compra,<br>"
                            Msg &= "Qualquer dúvida, por favor entre em contato. <br>"
                            Msg &= "<br>"
                            Msg &= "</table>"
                            Msg &= "Atenciosamente<br>"
                            Msg &= Empresas.Razao & "<br>"
                            Msg &= Empresas.Fone & "<br>"
                            Msg &= "</body>"
                            Msg &= "</html>"
                        Else
                            Msg = "Atenção!  Não responder, e-mail automático.  " & vbNewLine
                            Msg &= "  " & vbNewLine
                            Msg &= "Obrigado pela sua compra.  " & vbNewLine
                            Msg &= " " & vbNewLine
                            ' The series is written as a fixed 1, not read from the invoice.
                            Msg &= "Você está recebendo a Nota Fiscal Eletrônica número " & fatura.Número & ", série 1 de " & Empresas.Razao & vbNewLine
                            ' The order number comes straight from the grid's pedido cell, not
                            ' from the invoice record.
                            Msg &= "Este e-mail comprova a emissão da NF-e para o pedido Nº " & Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("pedido").Value.ToString) & ", Conforme legislação em vigor. " & vbNewLine
                            Msg &= " " & vbNewLine
                            Msg &= "Dados da Nota Fiscal:   " & vbNewLine
                            Msg &= "CPF/CNPJ: " & Cliente.CgcCpf & vbNewLine
                            Msg &= "Número da Nota: " & fatura.Número & vbNewLine
                            Msg &= "Chave de acesso: " & fatura.Chave & vbNewLine
                            Msg &= "Data de Emissão: " & fatura.Emissão & vbNewLine
                            Msg &= "Além disso, junto com a mercadoria seguirá o DANFE (Documento Auxiliar da Nota Fiscal Eletrônica), impresso em papel que acompanha o transporte das mesmas." & vbNewLine
                            Msg &= "Anexo à este e-mail você está recebendo também o arquivo XML da Nota Fiscal Eletrônica. Este arquivo deve ser armazenado eletronicamente por sua empresa pelo prazo de 05 (cinco) anos," & vbNewLine
                            Msg &= "conforme previsto na legislação tributária (Art. 173 do Código Tributário Nacional e § 4º da Lei 5.172 de 25/10/1966)." & vbNewLine
                            Msg &= " " & vbNewLine
                            Msg &= "O DANFE em papel pode ser arquivado para apresentação ao fisco quando solicitado. Todavia, se sua empresa também for emitente de NF-e, " & vbNewLine
                            Msg &= "o arquivamento eletrônico do XML de seus fornecedores é obrigatório, sendo passível de fiscalização." & vbNewLine
                            Msg &= " " & vbNewLine
                            Msg &= "O que é a NF-e? " & vbNewLine
                            Msg &= "A Nota Fiscal Eletrônica é um documento digital, emitido e armazenado eletronicamente, com o intuito de documentar, para fins fiscais,  " & vbNewLine
                            Msg &= "uma operação de circulação de mercadorias ou uma prestação de serviços, ocorrida entre As partes. Sua validade jurídica é garantida pela assinatura digital " & vbNewLine
                            Msg &= "Do remetente (garantia de autoria e de integridade) e pela recepção, pelo Fisco, Do documento eletrônico, antes da ocorrência Do fato gerador. " & vbNewLine
                            Msg &= vbNewLine
                            Msg &= "A cada compra realizada na " & Empresas.Razao & ", será enviado para o e-mail cadastrado, um arquivo digital (XML) e o protocolo de autorização. " & vbNewLine
                            Msg &= "Para mais informações acesse www.nfe.fazenda.gov.br " & vbNewLine
                            Msg &= "Como verificar a concessão da Autorização de Uso da NF-e? " & vbNewLine
                            Msg &= "Acesse www.nfe.fazenda.gov.br e clique em 'Consultas > Resumo de uma Nota Fiscal Eletrônica'. " & vbNewLine
                            Msg &= "Digite a chave de acesso da Nota Fiscal Eletrônica, informada acima e que pode ser também encontrada no DANFE " & vbNewLine
                            Msg &= "(Documento Auxiliar da Nota Fiscal Eletrônica, impresso e entregue ao destinatário junto à mercadoria). O campo 'Situação Atual' deve estar preenchido como AUTORIZADO. " & vbNewLine
                        End If
                        Obs.Text = Obs.Text & "- Enviando e-mail..." & email & vbNewLine

                        ' The attached XML is taken from the DAnfe/CaminhoXML setting, not from
                        ' the PathResposta folder checked above. The PDF path joins the caminhopdf
                        ' setting directly to the key, so that setting is expected to end with its
                        ' own separator.
                        EnviaEmail(email, "NFe de " & Empresas.Razao & " - NFiscal: " & Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("número").Value.ToString), Msg, "smtp.ig.com.br", MailPriority.Normal, Fu_le_Meuini("DAnfe", "CaminhoXML", 300) & "\" & ws_chave & "-nfe.xml", "", Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("número").Value.ToString), Fu_le_Meuini("danfe", "caminhopdf", 300).Trim & ws_chave & "-nfe.pdf")
                        ' A ws_erro of zero after EnviaEmail counts as success; any other value
                        ' counts as a failure and the loop goes on.
                        If ws_erro = 0 Then
                            Obs.Text = Obs.Text & "- e-mail enviado..." & vbNewLine
                            enviados = enviados + 1
                        Else
                            Obs.Text = Obs.Text & "- erro no envio do e-mail..." & vbNewLine
                            naoenviados = naoenviados + 1
                        End If
                    End If
                End If
            End If
        Next
        ' 64 is the Information style. For example three selected rows, one without an address,
        ' one sent and one failed, show Enviados 1 and Não Enviados 1.
        MsgBox("Operação Concluída: " & vbNewLine & "Enviados: " & enviados & vbNewLine & "Não Enviados: " & naoenviados, 64, )
        Me.Cursor = Cursors.Default
        ConexaoGarmevio.Close()
    End Sub

    ''' <summary>
    ''' Copies the authorized XML and, when present, the PDF of every selected row to the user's
    ''' desktop. Unlike the mail handler, a failing row only shows a message and the loop moves on.
    ''' </summary>
    Private Sub SalvarPDFeXML()
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        For Each linha As DataGridViewRow In DataGridViewProcuraProduto.Rows
            If linha.selected = True Then
                ws_nota = Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("número").Value.ToString)

                Me.Cursor = Cursors.WaitCursor

                If Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("chave").Value.ToString) = "" Or Len(Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("chave").Value.ToString)) < 44 Then
                    MsgBox("Chave Não Encontrada.")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                Else
                    ws_chave = Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("chave").Value.ToString)
                End If

                ' An unauthorized XML only warns; the copy below still runs for that row.
                If VerificarXMLAutorizado(Global.NotaFiscal.PathResposta & "\" & ws_chave & "-nfe.xml") = False Then
                    MsgBox("Atenção! XML não autorizado: " & ws_nota, 16)
                End If

                If System.IO.File.Exists(Global.NotaFiscal.PathResposta & "\" & ws_chave & "-nfe.xml") = False Then
                    MsgBox("Atenção! Arquivo XML Não Encontrado em : " & Global.NotaFiscal.PathResposta & "\" & ws_chave & "-nfe.xml")
                Else
                    Try
                        ' File.Copy without an overwrite flag throws when the target exists, so
                        ' existing desktop copies of both files are deleted first.
                        If System.IO.File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\" & ws_chave & "-nfe.xml") = True Then
                            System.IO.File.Delete(System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\" & ws_chave & "-nfe.xml")
                        End If

                        If System.IO.File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\" & ws_chave & "-nfe.pdf") = True Then
                            System.IO.File.Delete(System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\" & ws_chave & "-nfe.pdf")
                        End If


                        System.IO.File.Copy(Global.NotaFiscal.PathResposta & "\" & ws_chave & "-nfe.xml", System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\" & ws_chave & "-nfe.xml")

                        ' The PDF is optional: when it is absent from PathPDF only the XML is
                        ' copied, and the same success message is shown.
                        If System.IO.File.Exists(Global.NotaFiscal.PathPDF & "\" & ws_chave & "-nfe.pdf") = True Then
                            System.IO.File.Copy(Global.NotaFiscal.PathPDF & "\" & ws_chave & "-nfe.pdf", System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & "\" & ws_chave & "-nfe.pdf")
                        End If
                        MsgBox("Arquivo copiado para o Desktop.", vbInformation)
                    Catch ex As Exception
                        MsgBox("erro ao copiar arquivo. " & ws_nota, 16)
                    End Try
                End If


                Me.Refresh()
            End If
        Next
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' A right click on any cell opens the Abrir context menu; other buttons do nothing here.
    ''' </summary>
    Private Sub DataGridViewProcuraProduto_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridViewProcuraProduto.CellMouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Abrir.Show()
        End If

    End Sub

    Private Sub Abrir_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)


    End Sub

    ''' <summary>
    ''' Each menu item below only triggers a form button, so the menu and the buttons run the same
    ''' code.
    ''' </summary>
    Private Sub PDF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PDF.Click

        Button6.PerformClick()

    End Sub

    Private Sub Abrir_Opening_1(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Abrir.Opening

    End Sub

    Private Sub XML_Click(ByVal sender As Object, ByVal e As EventArgs) Handles XML.Click
        Button5.PerformClick()
    End Sub

    Private Sub TXT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TXT.Click

        Button4.PerformClick()

    End Sub

    Private Sub email_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub EnviarNfe_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' The e-mail menu item runs Button7's handler above, acting on all selected rows.
    ''' </summary>
    Private Sub MenuEnviarEmail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuEnviarEmail.Click

        Button7.PerformClick()

    End Sub

    Private Sub Envia_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Envia.Click

        Enviar.PerformClick()

    End Sub

    ''' <summary>
    ''' Only the first selected row's key is copied, even when several rows are selected.
    ''' </summary>
    Private Sub CopiarChave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopiarChave.Click

        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' An empty or blank key copies nothing and shows no message.
        If Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value) <> "" Then
            My.Computer.Clipboard.SetText(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value)
            MsgBox("Chave Copiada para área de Transferência.", vbInformation)
        End If

    End Sub

End Class
