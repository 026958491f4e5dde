' Cancels the NF-e invoices selected in the search grid, after an optional password check, a
' justification of at least 15 characters, and checks that each invoice exists, has status 100, is
' not already flagged C and has a known client. The NFeDireto setting picks one of two paths for
' each selected row. The direct path sends the event through the ValvoDor library and writes its
' reply to the ocorrencias and fatura tables. The file path writes a command line to PathEntNfe
' and polls PathSaiNfe for a reply, which it passes to LerLog.log. On success both paths flag the
' fatura row C, refresh the grid and, when BaixarEstoqueNF is S, reverse stock, with state passed
' through shared fields such as ws_nota, ws_chave, ws_ok, Xmotivo, Protocolo and Status.
Imports System.Data.OleDb
Imports System.Threading

Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        ' The password dialog is shown only when SenhaParaCancelar holds a non-blank value.
        ' ws_ValidaSenha is cleared first, so only a True set while the dialog is open lets the
        ' cancellation go on.
        If Fu_le_Meuini("NotaFiscal", "SenhaParaCancelar", 100).Trim <> "" Then
            ws_ValidaSenha = False
            FrmSenhaNFe.ShowDialog()
            If ws_ValidaSenha = False Then
                MsgBox("Usuário não autorizado.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Len(Trim(Justificativas.Text)) < 15 Then
            MsgBox("Favor Prrencher Justificativa do Cancelamento. ( min. 15 caracteres).")
            Justificativas.Focus()
            Exit Sub
        End If
        Dim bllFatura As New BLL.Fatura
        Dim faturaColeta As New Model.Fatura
        Dim BllEmpresa As New BLL.Empresa
        Dim ModelEmpresa As New Model.Empresa
        Dim bllCliente As New BLL.Clientes
        Dim modelCliente As New Model.Clientes
        ' Company data always comes from company code 1, and its cgc and Ibge feed the direct
        ' event.
        ModelEmpresa = BllEmpresa.ConsultarEmpresaPorCódigo(1)
        If ModelEmpresa Is Nothing Then
            MsgBox("Dados da Empresa Não Encontrados.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Line breaks, tabs and commas become spaces. In the file path the justification is the
        ' second comma-separated argument of the NFE.CancelarNfe line at 194, so a comma inside it
        ' would split the text.
        Justificativas.Text = SubstituiAcentos(Justificativas.Text.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ").Replace(",", " "))
        Me.Cursor = Cursors.WaitCursor
        ' The loop walks every grid row in grid order and acts only on selected ones, so several
        ' invoices can be cancelled in one click. Any Exit Sub below ends the whole run, and rows
        ' already done stay cancelled.
        For Each r In DataGridViewProcuraProduto.Rows
            If r.selected = True Then
                ws_nota = Trim(DataGridViewProcuraProduto.Rows(r.index).Cells("número").Value.ToString())
                ' An empty key or one shorter than 44 characters stops the whole run. A valid key
                ' is kept in ws_chave, which the direct path later writes back to fatura.
                If Trim(DataGridViewProcuraProduto.Rows(r.index).Cells("chave").Value.ToString()) = "" Or Len(Trim(DataGridViewProcuraProduto.Rows(r.index).Cells("chave").Value.ToString())) < 44 Then
                    MsgBox("Chave Não Encontrada.")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                Else
                    ws_chave = Trim(DataGridViewProcuraProduto.Rows(r.index).Cells("chave").Value.ToString())
                End If
                Obs.Text = Obs.Text & vbCrLf
                ' ws_nota is a shared field, and its value here is the one used by every later
                ' query, log and stock call for this row.
                faturaColeta = bllFatura.ConsultarFaturaPorNúmero(ws_nota)
                If faturaColeta Is Nothing Then
                    MsgBox("Nota Fiscal " & ws_nota & ",Não Encontrada.")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                Else
                    ' Only status "100" lets the row go on. Any other status stops the whole run,
                    ' not just this row.
                    If faturaColeta.Status <> "100" Then
                        MsgBox("Nota Fiscal " & faturaColeta.Número & ", Não Autorizada, Não Pode Ser Cancelada.", MsgBoxStyle.Critical)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    Else
                        If faturaColeta.flag = "C" Then
                            ' MsgBox with only an OK button returns OK, which converts to True, so
                            ' an invoice already flagged C always ends the run here.
                            If MsgBox("Atenção!, Esta Nota Fiscal " & faturaColeta.Número & ", Já Esta Cancelada.") Then
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                        End If
                        ' A client that cannot be found stops the run. The client record is not
                        ' used later in the code shown here.
                        modelCliente = bllCliente.ConsultarClientePorCódigo(faturaColeta.Cliente)
                        If modelCliente Is Nothing Then
                            MsgBox("Cliente Não Localizado. " & faturaColeta.Cliente, MsgBoxStyle.Critical)
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If
                End If
                ' This pads the user name to 20 columns; a longer name is written whole.
                MeuLog.log(String.Format(Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Cancelando Nota: " & faturaColeta.Número), App_Path() & "LogNFeXML.dat")
                ' When NFeDireto is "S", the event is sent directly through ValvoDor; any other
                ' value uses the file-based exchange.
                If Fu_le_Meuini("notafiscal", "NFeDireto", 3).Trim.ToUpper = "S" Then
                    Dim nota As New ValvoDor.Nota(App_Path() & "\NFE\XML\Autorizadas\" & faturaColeta.Chave & "-nfe.xml")
                    nota.NotaId = faturaColeta.Chave

                    Dim certificadoRepositorio As New ValvoDor.BuscaNota.Certificado.Certificado
                    ' The certificate is looked up by the SerialCert serial read from ArquivoIni
                    ' through the BllNFe.Util reader, not through the form's own Fu_le_Meuini.
                    Dim certificado As Security.Cryptography.X509Certificates.X509Certificate2 = certificadoRepositorio.buscaPorSerial(BllNFe.Util.Fu_le_Meuini(ArquivoIni, "NotaFiscal", "SerialCert", 100))

                    Dim eventoRepositorio As New ValvoDor.BuscaNota.RecepcaoEvento.RecepcaoEvento
                    Dim eventoCancelamento As New ValvoDor.BuscaNota.RecepcaoEvento.Cancelamento
                    eventoCancelamento.certificado = certificado
                    eventoCancelamento.chave = faturaColeta.Chave
                    eventoCancelamento.protocolo = faturaColeta.Protocolo
                    eventoCancelamento.jutificativa = Justificativas.Text.Trim
                    eventoCancelamento.cnpj = ModelEmpresa.cgc
                    ' The UF is taken from the first two characters of the company's IBGE code.
                    ' For example, a code starting with 35 gives "35".
                    eventoCancelamento.uf = Mid(ModelEmpresa.Ibge, 1, 2)
                    eventoCancelamento.lote = faturaColeta.Número
                    eventoCancelamento.caminhoSalvarXml = App_Path() & "\nfe\xml\Canceladas\110111" & faturaColeta.Chave & "-procEventoNFe.xml"
                    eventoCancelamento.caminhoSchema = App_Path() & "\NFeSchemas\3.1.0\envEventoCancNFe_v1.00.xsd"
                    eventoCancelamento.tipoEvento = ValvoDor.BuscaNota.RecepcaoEvento.TipoEvento.Cancelamento
                    eventoCancelamento.versao = "1.00"
                    eventoCancelamento.sequenciaEvento = "01"
                    ' The test is case-sensitive. Only an upper-case "S" selects test environment
                    ' 2, while "s", blank or any other value sends to environment 1.
                    If Fu_le_Meuini("NotaFiscal", "Homologacao", 3).Trim = "S" Then
                        eventoCancelamento.tipoAmbiente = 2
                    Else
                        eventoCancelamento.tipoAmbiente = 1
                    End If
                    Dim resultado As ValvoDor.BuscaNota.RecepcaoEvento.RetRecepcaoEvento
                    ' The event is sent before anything is written locally. enviarEvento returns
                    ' only an event the authority registered (cStat 135 or 155) and throws on any
                    ' other answer, so a refused or failed send is shown and neither ocorrencias nor
                    ' fatura is written.
                    Try
                        resultado = eventoRepositorio.enviarEvento(eventoCancelamento)
                    Catch ex As Exception
                        MsgBox("Erro ao enviar cancelamento. " & Err.Description)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End Try
                    MsgBox(resultado.motivo)
                    ConexaoNfe = New OleDbConnection(ConnectionStringNfe) 'Conexao com banco
                    If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()
                    Try
                        ' The dates are joined into the SQL text as quoted strings in the current
                        ' culture's short date format, while the other values travel as positional
                        ' parameters. OleDb matches "?" parameters by order, so the AddWithValue
                        ' calls must stay in column order.
                        MySql = " insert into ocorrencias(númerodanota,tipoevento,númeroevento,seqevento,DataOcorrencia,Ocorrencia,DataRegistro,CodigoEvento,Protocolo,Status,DescricaoEvento) values "
                        MySql = MySql & "(?,'CAN','01','01','"
                        MySql = MySql & Today & "',?,'" & Today & "','110111',?,?,?)"
                        cmd = New OleDbCommand(MySql, ConexaoNfe)
                        cmd.Parameters.AddWithValue("@nota", ws_nota & "")
                        cmd.Parameters.AddWithValue("@ocorrencia", Trim(Justificativas.Text))
                        cmd.Parameters.AddWithValue("@protocolo", resultado.nProt & "")
                        cmd.Parameters.AddWithValue("@status", resultado.status & "")
                        cmd.Parameters.AddWithValue("@descricao", resultado.motivo & "")
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Erro Durante Gravação da Última Ocorrência: " & Err.Description)
                    End Try
                    ConexaoNfe.Close()
                    Obs.Text = Obs.Text & " - Atualizando Informações em Fatura...." & vbCrLf
                    MeuLogObs.log(Now & " - Atualizando Informações em Fatura....", App_Path() & "LogNfe.dat")
                    Refresh()
                    ConexaoWalleg = New OleDbConnection(ConnectionString) 'Conexao com banco
                    If ConexaoWalleg.State = ConnectionState.Closed Then ConexaoWalleg.Open()
                    Try
                        ' This first update stores the key and uses nProt as both Recibo and
                        ' Protocolo. If it fails, the error goes to Obs and LogNfe.dat, and the
                        ' flag update at 166 still runs.
                        MySql = " update fatura set chave =?,Recibo=?,Motivo=?,Protocolo=?,Status=? where número =? and natureza <> 'NFC-e' "
                        cmd = New OleDbCommand(MySql, ConexaoWalleg)
                        cmd.Parameters.AddWithValue("@chave", ws_chave & "")
                        cmd.Parameters.AddWithValue("@recibo", resultado.nProt & "")
                        cmd.Parameters.AddWithValue("@motivo", resultado.motivo & "")
                        cmd.Parameters.AddWithValue("@protocolo", resultado.nProt & "")
                        cmd.Parameters.AddWithValue("@status", resultado.status & "")
                        cmd.Parameters.AddWithValue("@numero", ws_nota & "")
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Obs.Text = Obs.Text & " - Erro Atualizando Informações em Fatura: " & Err.Description & vbCrLf
                        MeuLogObs.log(Now & " - Erro Atualizando Informações em Fatura: " & Err.Description, App_Path() & "LogNfe.dat")
                    End Try
                    ConexaoWalleg.Close()
                    ' The grid takes its values from the event reply, not from the database, so it
                    ' shows the new status even when an update above failed.
                    faturaColeta.Recibo = resultado.nProt
                    faturaColeta.Motivo = resultado.motivo
                    faturaColeta.Protocolo = resultado.nProt
                    faturaColeta.Status = resultado.status
                    DataGridViewProcuraProduto.Rows(r.index).Cells("Recibo").Value = faturaColeta.Recibo
                    DataGridViewProcuraProduto.Rows(r.index).Cells("Status").Value = faturaColeta.Status
                    DataGridViewProcuraProduto.Rows(r.index).Cells("Motivo").Value = faturaColeta.Motivo
                    DataGridViewProcuraProduto.Rows(r.index).Cells("Protocolo").Value = faturaColeta.Protocolo
                    Try
                        ConexaoWalleg = New OleDbConnection(ConnectionString) 'Conexao com banco
                        If ConexaoWalleg.State = ConnectionState.Closed Then ConexaoWalleg.Open()
                        MySql = " update fatura set flag='C',Motivo=?,Protocolo=?,Status=? where número =? and natureza <> 'NFC-e' "
                        cmd = New OleDbCommand(MySql, ConexaoWalleg)
                        cmd.Parameters.AddWithValue("@motivo", resultado.motivo & "")
                        cmd.Parameters.AddWithValue("@protocolo", resultado.nProt & "")
                        cmd.Parameters.AddWithValue("@status", resultado.status & "")
                        cmd.Parameters.AddWithValue("@numero", ws_nota & "")
                        cmd.ExecuteNonQuery()
                        MeuLog.log(String.Format(Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Cancelando em Fatura: " & faturaColeta.Número & " - " & MySql), App_Path() & "LogNFeXML.dat")
                    Catch ex As Exception
                        MsgBox("erro: " & Err.Description)
                    End Try

                    ConexaoWalleg.Close()

                    Me.Cursor = Cursors.Default
                    ' UCase makes this setting case-insensitive, unlike Homologacao. Stock is
                    ' reversed only after both fatura updates have been attempted.
                    If UCase(Fu_le_Meuini("Sistema", "BaixarEstoqueNF", 3)) = "S" Then
                        MeuLog.log(String.Format(Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Cancelando nota verificando estorno estoque " & ws_nota), App_Path() & "LogNFeXML.dat")
                        CancelarEstoqueNfe(ws_nota)
                    End If
                    MsgBox("Operação Concluída. Enviar e-mail para o Cliente, com as Alterações Efetuadas.")
                    ' The direct path goes on to the next selected row.
                    Continue For
                Else
                    ' These shared fields are reset for each row. ws_ok is tested after
                    ' LerLog.log, so clearing it keeps an earlier row's success from counting for
                    ' this one.
                    consulta = False
                    ws_erro = 0
                    ws_ok = False
                    ws_função = "Cancelar"
                    LimparLog.logEvento(PathSaiNfe)
                    MeuLog.log("NFE.CancelarNfe(" & faturaColeta.Chave & "," & Trim(Justificativas.Text) & ")", PathEntNfe)
                    Thread.Sleep(1000)
                    ' This waits on the UI thread; the form stays frozen until a reply file
                    ' appears, and every 30 seconds the user is asked whether to keep waiting.
                    Dim espera As Integer = 0
                    While Dir(PathSaiNfe) = ""
                        Thread.Sleep(1000)
                        espera += 1
                        ' The user is asked after 30, 60, 90 seconds and so on. Answering No ends
                        ' the whole run, with the request already written.
                        If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End While
                    ' Another second passes between the reply file appearing and LerLog.log
                    ' reading it.
                    Thread.Sleep(1000)
                    LerLog.log(ws_nota, PathSaiNfe)
                    ' A refused cancellation shows Xmotivo and moves on to the next selected row
                    ' instead of ending the run, unlike the direct path.
                    If ws_ok = False Then
                        MsgBox("Erro: " & Xmotivo)
                    End If
                    Me.Cursor = Cursors.Default
                    If ws_ok = True Then
                        Dim ocorrência As List(Of Model.OcorrenciasNfe)
                        Try
                            ConexaoWalleg = New OleDbConnection(ConnectionString) 'Conexao com banco
                            If ConexaoWalleg.State = ConnectionState.Closed Then ConexaoWalleg.Open()
                            ' The values come from the shared fields Xmotivo, Protocolo and
                            ' Status, not from a local result.
                            MySql = " update fatura set flag='C',Motivo=?,Protocolo=?,Status=? where número =? and natureza <> 'NFC-e' "
                            cmd = New OleDbCommand(MySql, ConexaoWalleg)
                            cmd.Parameters.AddWithValue("@motivo", Xmotivo & "")
                            cmd.Parameters.AddWithValue("@protocolo", Protocolo & "")
                            cmd.Parameters.AddWithValue("@status", Status & "")
                            cmd.Parameters.AddWithValue("@numero", ws_nota & "")
                            cmd.ExecuteNonQuery()
                            MeuLog.log(String.Format(Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Cancelando em Fatura: " & faturaColeta.Número & " - " & MySql), App_Path() & "LogNFeXML.dat")
                        Catch ex As Exception
                            MsgBox("erro: " & Err.Description)
                        End Try

                        ConexaoWalleg.Close()
                        DataGridViewProcuraProduto.Rows(r.index).Cells("Recibo").Value = Recibo
                        DataGridViewProcuraProduto.Rows(r.index).Cells("Status").Value = Status
                        DataGridViewProcuraProduto.Rows(r.index).Cells("Motivo").Value = Xmotivo
                        DataGridViewProcuraProduto.Rows(r.index).Cells("Protocolo").Value = Protocolo
                        Dim modelOcorrenciasNfe As New Model.OcorrenciasNfe
                        Dim bllOcorrenciaNfe As New BLL.OcorrenciasNfe
                        ocorrência = New List(Of Model.OcorrenciasNfe)
                        ' PróximoEvento is the number of earlier CAN occurrences plus one,
                        ' formatted as three digits. No list or an empty list gives "001", and two
                        ' earlier occurrences give "003".
                        ocorrência = bllOcorrenciaNfe.ConsultarOcorrenciaPorNotaEvento(ws_nota, "CAN")
                        If ocorrência Is Nothing Then
                            PróximoEvento = "001"
                        Else
                            PróximoEvento = Format(Int32.Parse(ocorrência.Count + 1), "000")
                        End If
                        ConexaoNfe = New OleDbConnection(ConnectionStringNfe) 'Conexao com banco
                        If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()
                        Try
                            MySql = " insert into ocorrencias(númerodanota,tipoevento,númeroevento,seqevento,DataOcorrencia,Ocorrencia,DataRegistro,CodigoEvento,Protocolo,Status,DescricaoEvento) values "
                            MySql = MySql & "(?,'CAN',?,?,'"
                            MySql = MySql & Today & "',?,'" & Today & "','CAN',?,?,?)"
                            cmd = New OleDbCommand(MySql, ConexaoNfe)
                            cmd.Parameters.AddWithValue("@nota", ws_nota & "")
                            ' The same sequence is stored as "003" in númeroevento and as "03" in
                            ' seqevento. This path records CodigoEvento as 'CAN', while the direct
                            ' path records '110111'.
                            cmd.Parameters.AddWithValue("@numeroevento", Format(Int32.Parse(PróximoEvento), "000"))
                            cmd.Parameters.AddWithValue("@seqevento", Format(Int32.Parse(PróximoEvento), "00"))
                            cmd.Parameters.AddWithValue("@ocorrencia", Trim(Justificativas.Text))
                            cmd.Parameters.AddWithValue("@protocolo", Protocolo & "")
                            cmd.Parameters.AddWithValue("@status", Status & "")
                            cmd.Parameters.AddWithValue("@descricao", Xmotivo & "")
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox("Erro Durante Gravação da Última Ocorrência: " & Err.Description)
                        End Try

                        ConexaoNfe.Close()

                        Obs.Text = Obs.Text & "Imprimindo Evento..."
                        ws_função = "Imprimir"
                        LimparLog.logEvento(PathSaiNfe)
                        ' The print request names the event XML by the two-digit sequence. For
                        ' example, sequence 1 gives "110111" + key + "01-procEventoNFe.xml" under
                        ' PathEvento.
                        MeuLog.log("NFE.ImprimirEventoPDF(" & PathEvento & "\110111" & faturaColeta.Chave & Format(Int32.Parse(PróximoEvento), "00") & "-procEventoNFe.xml)", PathEntNfe)
                        ' This wait has no prompt or limit, so the form stays blocked until a
                        ' reply file appears.
                        While Dir(PathSaiNfe) = ""
                            Thread.Sleep(1000)
                        End While
                        Thread.Sleep(1000)
                        LerLog.log(ws_nota, PathSaiNfe)
                        ' A failed print only shows Xmotivo. The copy, the stock reversal and the
                        ' PDF check below still run.
                        If ws_ok = False Then
                            MsgBox("Erro: " & Xmotivo)
                        End If

                        CopiarXMLEvento("110111" & faturaColeta.Chave & Format(Int32.Parse(PróximoEvento), "00") & "-procEventoNFe.pdf")
                        ' Stock is reversed only when BaixarEstoqueNF is "S" in any case.
                        If UCase(Fu_le_Meuini("Sistema", "BaixarEstoqueNF", 3)) = "S" Then
                            MeuLog.log(String.Format(Now & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Cancelando nota verificando estorno estoque " & ws_nota), App_Path() & "LogNFeXML.dat")
                            CancelarEstoqueNfe(ws_nota)
                        End If
                        Me.Cursor = Cursors.Default
                        ' The PDF is opened with its default program only when Dir finds it under
                        ' PathPDF, so a missing PDF is skipped silently.
                        If Dir(PathPDF & "\110111" & faturaColeta.Chave & Format(Int32.Parse(PróximoEvento), "00") & "-procEventoNFe.pdf") <> "" Then
                            System.Diagnostics.Process.Start(PathPDF & "\110111" & faturaColeta.Chave & Format(Int32.Parse(PróximoEvento), "00") & "-procEventoNFe.pdf")
                        End If
                    End If
                    Me.Cursor = Cursors.Default
                End If
            End If
        Next
        ' This is reached only when every selected row is processed; the fields
        ' are cleared for the next search.
        Justificativas.Text = ""
        ' The search field is cleared and focused, ready for the next search.
        NotaInicial.Text = ""
        NotaInicial.Focus()
        Me.Cursor = Cursors.Default
    End Sub

End Class
