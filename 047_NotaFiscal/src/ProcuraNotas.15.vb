' Sends a correction letter (event code 110110) for every selected invoice in the grid that is
' authorized and not cancelled, after an optional password check, a company lookup and a
' minimum-length check on the justification. For each selected row it reads earlier CCE
' occurrences of that invoice from the database to derive the event sequence number and to prepend
' their texts to the new correction. It then either sends the event directly through the
' event-reception classes with a certificate, or writes an INI-style command to a log file and
' polls for a response file from an external service. When the send succeeds, it records an
' occurrence row in the ocorrencias table through OleDb.
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Threading
Imports System.Xml
Imports System.Xml.Serialization
Imports BllNFe.Util
Imports BllNFe


Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form

#Region "Carta de Correção"

    ' Evento click do botão que aciona o envio da carta
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCorrigir.Click
        ' A password is demanded only when the SenhaParaCancelar ini key is non-blank; the dialog
        ' is expected to set the shared ws_ValidaSenha flag to True on success.
        If Fu_le_Meuini("NotaFiscal", "SenhaParaCancelar", 100).Trim <> "" Then
            ws_ValidaSenha = False
            My.Forms.FrmSenhaNFe.ShowDialog()
            If ws_ValidaSenha = False Then
                MsgBox("Usuário não autorizado.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If

        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

#Region " empresa"
        Dim OEmpresa As New BLL.Empresa
        Dim Empresa As New Model.Empresa


        ' Procura empresa pelo codigo da empresa
        Empresa = OEmpresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        ' The company supplies the CNPJ and the IBGE code used in every event, so a failed lookup
        ' stops before any invoice is touched.
        If Empresa Is Nothing Then
            MsgBox("Erro na Leitura da Empresa.")
            Exit Sub
        End If

#End Region

        ' Length is checked on the trimmed text before normalization, so a justification padded
        ' with spaces cannot pass.
        If Len(Trim(Justificativas.Text)) < 15 Then
            MsgBox("Favor Prrencher Justificativa da Correção ( min. 15 caracteres).")
            Justificativas.Focus()
            Exit Sub
        End If

        ' vbCrLf is replaced before lone vbCr and vbLf, so each Windows line break becomes one
        ' space instead of two.
        Justificativas.Text = Justificativas.Text.Replace(vbCrLf, " ")
        Justificativas.Text = Justificativas.Text.Replace(vbCr, " ")
        Justificativas.Text = Justificativas.Text.Replace(vbLf, " ")
        Justificativas.Text = Justificativas.Text.Replace(vbTab, " ")
        Justificativas.Text = Justificativas.Text.Replace(",", " ")
        Justificativas.Text = SubstituiAcentos(Justificativas.Text)
        Dim SeqEvento As Integer
        Dim CorrecoesAnteriores As String
        ' The cleaned text is kept apart because the text box is cleared after each successful
        ' record, and every row starts again from this copy.
        Dim TextoJustificativa As String = Justificativas.Text

        For Each row In DataGridViewProcuraProduto.Rows
            If row.selected = True Then
                Justificativas.Text = TextoJustificativa
                ws_nota = Trim(DataGridViewProcuraProduto.Rows(row.index).Cells("número").Value.ToString)
                ' A blank key or one shorter than 44 characters aborts the whole loop; rows
                ' processed before it have already been sent and recorded.
                If Trim(DataGridViewProcuraProduto.Rows(row.index).Cells("chave").Value.ToString) = "" Or
                    Len(Trim(DataGridViewProcuraProduto.Rows(row.index).Cells("chave").Value.ToString)) < 44 Then
                    MsgBox("Chave Não Encontrada.")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                ws_chave = Trim(DataGridViewProcuraProduto.Rows(row.index).Cells("chave").Value.ToString)

                Obs.Text = Obs.Text & Chr(13) & Chr(10)
                fatura = OFatura.ConsultarFaturaPorNúmero(ws_nota)

                If fatura Is Nothing Then
                    MsgBox("Nota Fiscal " & ws_nota & ",Não Encontrada.", MsgBoxStyle.Critical)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                ' Only an invoice with status "100" can receive a correction.
                If fatura.Status <> "100" Then
                    MsgBox("Nota Fiscal " & fatura.Número & ", Não Autorizada.", MsgBoxStyle.Critical)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                If fatura.flag = "C" Then
                    If MsgBox("Atenção!, Esta Nota Fiscal " & fatura.Número & ", Esta Cancelada.", MsgBoxStyle.Critical) Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
                ws_linha = ""
                ws_linha = ws_linha & "[CCE]" & Chr(13) & Chr(10)
                ws_linha = ws_linha & "idLote =" & ws_nota & Chr(13) & Chr(10)
                Dim DadosOcorrencia As New Model.OcorrenciasNfe
                Dim OOcorrenciasNfe As New BLL.OcorrenciasNfe
                Dim ocorrencias As New List(Of Model.OcorrenciasNfe)
                ' If no earlier CCE occurrence exists, this is event 1 with no prior text;
                ' otherwise the sequence is the count plus one, e.g. two earlier events give
                ' Format(3, "000") = "003", stored in the Integer as 3.
                ocorrencias = OOcorrenciasNfe.ConsultarOcorrenciaPorNotaEvento(ws_nota, "CCE")
                If ocorrencias Is Nothing Then
                    PróximoEvento = "001"
                    SeqEvento = 1
                    CorrecoesAnteriores = ""
                Else
                    CorrecoesAnteriores = ""
                    ' Each earlier text is joined as " text - ", so with earlier corrections A and
                    ' B the new xCorrecao starts " A -  B - " followed by the new justification,
                    ' making each letter repeat all previous corrections.
                    For t As Integer = 0 To ocorrencias.Count - 1
                        CorrecoesAnteriores = CorrecoesAnteriores & " " & SubstituiAcentos(Trim(ocorrencias(t).Ocorrencia)) & " - "
                    Next
                    SeqEvento = Format(Integer.Parse(ocorrencias.Count + 1), "000")
                End If
                ws_linha = ""
                ws_linha = ws_linha & "[CCE]" & Chr(13) & Chr(10)
                ws_linha = ws_linha & "idLote =" & ws_nota & Chr(13) & Chr(10)
                ' INI-style command for the external service; cOrgao is the first two digits of
                ' the company's IBGE code, i.e. the state code.
                ws_linha = ws_linha & "[EVENTO001]" & Chr(13) & Chr(10)
                ws_linha = ws_linha & "chNFe=" & fatura.Chave & Chr(13) & Chr(10)
                ws_linha = ws_linha & "cOrgao=" & Mid(Empresa.Ibge, 1, 2) & Chr(13) & Chr(10)
                ws_linha = ws_linha & "CNPJ=" & Empresa.cgc & Chr(13) & Chr(10)
                ws_linha = ws_linha & "dhEvento=" & Today & " " & TimeOfDay & Chr(13) & Chr(10)
                ' The sequence is written with two digits, e.g. 3 becomes "03".
                ws_linha = ws_linha & "nSeqEvento=" & Format(Integer.Parse(SeqEvento), "00") & Chr(13) & Chr(10)
                ws_linha = ws_linha & "xCorrecao=" & CorrecoesAnteriores & " " & Trim(Justificativas.Text)
                ' NFeDireto = "S" selects the direct web-service path; any other value uses the
                ' file-based service below.
                If Fu_le_Meuini("notafiscal", "NFeDireto", 3).Trim.ToUpper = "S" Then
                    ' The signing certificate is located by the serial number stored in the ini
                    ' file.
                    Dim certif As Security.Cryptography.X509Certificates.X509Certificate2 = New ValvoDor.BuscaNota.Certificado.Certificado().buscaPorSerial(BllNFe.Util.Fu_le_Meuini(ArquivoIni, "NotaFiscal", "SerialCert", 100))
                    Dim sef As New ValvoDor.BuscaNota.RecepcaoEvento.RecepcaoEvento

                    Dim cce As New ValvoDor.BuscaNota.RecepcaoEvento.CartaCorrecao
                    cce.certificado = certif
                    cce.chave = fatura.Chave
                    cce.jutificativa = (CorrecoesAnteriores & " " & Justificativas.Text).Trim
                    cce.cnpj = Empresa.cgc
                    cce.lote = fatura.Número
                    ' The saved file is named "110110" + access key + two-digit sequence +
                    ' "-procEventoNFe.xml", e.g. sequence 3 ends in "03-procEventoNFe.xml".
                    cce.caminhoSalvarXml = App_Path() & "\nfe\xml\Correção\" & "110110" & fatura.Chave & Format(Integer.Parse(SeqEvento), "00") & "-procEventoNFe.xml"
                    cce.caminhoSchema = App_Path() & "NFeSchemas\3.1.0\" & "envCCe_v1.00.xsd"
                    cce.tipoEvento = ValvoDor.BuscaNota.RecepcaoEvento.TipoEvento.CartaCorrecao
                    cce.uf = Mid(Empresa.Ibge, 1, 2)
                    cce.versao = "1.00"
                    cce.sequenciaEvento = Format(Integer.Parse(SeqEvento), "00")

                    ' Homologacao = "S" sends to the test environment (2); anything else goes to
                    ' production (1).
                    If Fu_le_Meuini("NotaFiscal", "Homologacao", 3).Trim = "S" Then
                        cce.tipoAmbiente = 2
                    Else
                        cce.tipoAmbiente = 1
                    End If
                    Try
                        ' Any exception from the send lands in the outer Catch, which aborts the
                        ' whole loop for the remaining selected rows.
                        Dim ret As ValvoDor.BuscaNota.RecepcaoEvento.RetRecepcaoEvento = sef.enviarEvento(cce)
                        MsgBox(ret.motivo)

                        Dim PathCartadeCorrecao As String
                        PathCartadeCorrecao = App_Path() & "\nfe\xml\Correção\"
                        ' OleDb binds "?" placeholders by position, so the AddWithValue calls must
                        ' keep the same order as the column list; their names are not used for
                        ' matching.
                        ConexaoNfe = New OleDb.OleDbConnection(ConnectionStringNfe)
                        If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()
                        Try
                            MySql = " insert into ocorrencias(númerodanota,tipoevento,númeroevento,seqevento,DataOcorrencia,Ocorrencia,DataRegistro,CodigoEvento,Protocolo,Status,DescricaoEvento) values "
                            MySql = MySql & "(?,?,?,?,?,?,?,?,?,?,?)"
                            cmd = New OleDbCommand(MySql, ConexaoNfe)
                            cmd.Parameters.AddWithValue("@nota", ws_nota)
                            cmd.Parameters.AddWithValue("@tipoevento", "CCE")
                            ' The same sequence is stored twice, three-digit as númeroevento
                            ' ("003") and two-digit as seqevento ("03").
                            cmd.Parameters.AddWithValue("@numeroevento", Format(Integer.Parse(SeqEvento), "000"))
                            cmd.Parameters.AddWithValue("@seqevento", Format(Integer.Parse(SeqEvento), "00"))
                            cmd.Parameters.AddWithValue("@dataocorrencia", CStr(Today))
                            cmd.Parameters.AddWithValue("@ocorrencia", Trim(Justificativas.Text))
                            cmd.Parameters.AddWithValue("@dataregistro", CStr(Today))
                            cmd.Parameters.AddWithValue("@codigoevento", "110110")
                            ' Concatenating "" turns a Nothing return value into an empty string
                            ' before binding.
                            cmd.Parameters.AddWithValue("@protocolo", ret.nProt & "")
                            cmd.Parameters.AddWithValue("@status", ret.status & "")
                            cmd.Parameters.AddWithValue("@descricao", ret.motivo & "")
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox("Erro Durante Gravação da Última Ocorrência: " & Err.Description)
                        End Try
                        ConexaoNfe.Close()
                        Justificativas.Text = ""
                        MsgBox("Operação Concluída. Enviar e-mail para o Cliente, com as Alterações Efetuadas.")
                    Catch ex As Exception
                        MsgBox("Erro ao enviar carta de correção. " & Err.Description)
                        Exit Sub
                    End Try
                Else
                    ' File-based path: the command is handed to an external service through the
                    ' entry log and its answer is read from PathSaiNfe.
                    consulta = False

                    ws_erro = 0
                    Obs.Text = Obs.Text & "Enviando..."
                    ws_função = "Correção"


                    NumSeqEvento = SeqEvento
                    ' The output path is handled before the command is written; the wait loop
                    ' below ends as soon as any file exists at PathSaiNfe.
                    LimparLog.logEvento(PathSaiNfe)
                    MeuLog.log("NFE.CartadeCorrecao(" & ws_linha & ")", PathEntNfe)

                    Dim espera As Integer = 0
                    ' Polls once per second; every 30 seconds the user may stop waiting, which
                    ' exits the whole method without recording anything.
                    While Dir(PathSaiNfe) = ""
                        Thread.Sleep(1000)
                        espera += 1
                        If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End While
                    ' One more second after the file appears before it is read.
                    Thread.Sleep(1000)

                    ' The checks below depend on Xmotivo, ws_ok, Protocolo and Status as left
                    ' after this read.
                    LerLog.log(ws_nota, PathSaiNfe)
                    ' A motive containing "Rejeição" aborts the whole loop, leaving remaining
                    ' selected rows unsent.
                    If Xmotivo.Contains("Rejeição") Then
                        Obs.Text = Obs.Text & Chr(13) & Chr(10) & Xmotivo
                        MsgBox("Ocorreram Erros: " & Xmotivo)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If


                    PróximoEvento = "001"
                    Obs.Text = ""
                    Me.Cursor = Cursors.Default
                    ' Only a successful response is recorded; in this path the description column
                    ' receives the justification text rather than the service's motive.
                    If ws_ok Then
                        ConexaoNfe = New OleDb.OleDbConnection(ConnectionStringNfe)
                        If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()
                        Try
                            MySql = " insert into ocorrencias(númerodanota,tipoevento,númeroevento,seqevento,DataOcorrencia,Ocorrencia,DataRegistro,CodigoEvento,Protocolo,Status,DescricaoEvento) values "
                            MySql = MySql & "(?,?,?,?,?,?,?,?,?,?,?)"
                            cmd = New OleDbCommand(MySql, ConexaoNfe)
                            cmd.Parameters.AddWithValue("@nota", ws_nota)
                            cmd.Parameters.AddWithValue("@tipoevento", "CCE")
                            cmd.Parameters.AddWithValue("@numeroevento", Format(Integer.Parse(SeqEvento), "000"))
                            cmd.Parameters.AddWithValue("@seqevento", Format(Integer.Parse(SeqEvento), "00"))
                            cmd.Parameters.AddWithValue("@dataocorrencia", CStr(Today))
                            cmd.Parameters.AddWithValue("@ocorrencia", Trim(Justificativas.Text))
                            cmd.Parameters.AddWithValue("@dataregistro", CStr(Today))
                            cmd.Parameters.AddWithValue("@codigoevento", "110110")
                            cmd.Parameters.AddWithValue("@protocolo", Protocolo & "")
                            cmd.Parameters.AddWithValue("@status", Status & "")
                            cmd.Parameters.AddWithValue("@descricao", Trim(Justificativas.Text))
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox("Erro Durante Gravação da Última Ocorrência: " & Err.Description)
                        End Try
                        ConexaoNfe.Close()
                        Justificativas.Text = ""
                    Else
                        MsgBox("Falha na Operação, Verificar.")
                    End If

                    Dim ArquivoSaida As String
                    ArquivoSaida = PathEvento & "\" & "110110" & ws_chave & Format(Integer.Parse(SeqEvento), "00") & "-procEventoNFe.xml"
                    ' The name passed follows the same 110110 + key + sequence pattern as the
                    ' direct path, with a .pdf extension.
                    CopiarXMLEvento("110110" & ws_chave & Format(Integer.Parse(SeqEvento), "00") & "-procEventoNFe.pdf")
                End If
            End If

        Next
        ' Reached only when every selected row passed all checks; any early exit above skips this
        ' reset of the search fields.
        Me.Cursor = Cursors.Default
        MsgBox("Operação Concluída.", MsgBoxStyle.Information)
        Obs.Text = ""
        NotaInicial.Text = ""
        NotaInicial.Focus()
    End Sub

#End Region

End Class
