''' <summary>
''' Sends cancellation and correction-letter events for the notes selected in the ProcuraNotas grid
''' to an external NF-e tool by exchanging text files, then records the results. Button1 chooses
''' Cancelar or Correção from the form's title. Both methods ask for a password when the INI key
''' SenhaParaCancelar is set, require a reason of at least 15 characters, and walk the selected
''' rows, stopping at the first row that fails a check. For each row a command is written to
''' PathEntNfe, the UI thread waits for a reply file at PathSaiNfe, and LerLog.log is called before
''' the shared globals ws_ok, Xmotivo, Protocolo and Status are read. Successes are stored in the
''' ocorrencias table, numbered from the count of earlier events of the same type.
''' </summary>
Public Class FrmCancelar

    ''' <summary>
    ''' Only Correção uses these two fields; Cancelar declares locals with the same names that hide
    ''' them.
    ''' </summary>
    Private oFatura As New BLL.Fatura
    Private Fatura As New Model.Fatura


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Button1 runs the cancellation under the title "Cancelar" and the correction letter under
        ' "Correção" (the context menu's two items).
        If Me.Text = "Cancelar" Then
            Cancelar()
        ElseIf Me.Text = "Correção" Then
            Correção()
        End If
    End Sub

    Private Sub FrmCancelar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Sub Cancelar()
        ' The password dialog appears only when the INI value is non-blank. ws_ValidaSenha is
        ' reset first so that an earlier successful check cannot carry over.
        If Fu_le_Meuini("NotaFiscal", "SenhaParaCancelar", 100).Trim <> "" Then
            ws_ValidaSenha = False
            FrmSenhaNFe.ShowDialog()
            If ws_ValidaSenha = False Then
                MsgBox("Usuário não autorizado.", MsgBoxStyle.Critical)
                Return
            End If
        End If

        ' The length is checked on the trimmed text before any characters are replaced, so a
        ' reason of 14 visible characters plus padding is still refused.
        If Len(Trim(txtMotivo.Text)) < 15 Then
            MsgBox("Favor Prrencher o motivo do cancelamento ( min. 15 caracteres).")
            txtMotivo.Focus()
            Return
        End If

        ' These locals hide the class fields of the same names, so this method never changes the
        ' form-level Fatura.
        Dim oFatura As New BLL.Fatura
        Dim Fatura As New Model.Fatura

        Dim Empresa As New BLL.Empresa
        Dim ModelEmpresa As New Model.Empresa

        Dim BllCliente As New BLL.Clientes
        Dim ModelCliente As New Model.Clientes

        ' The company is always looked up with code 1 here, whereas Correção uses CódigoDaEmpresa.
        ModelEmpresa = Empresa.ConsultarEmpresaPorCódigo(1)
        If ModelEmpresa Is Nothing Then
            MsgBox("Dados da Empresa Não Encontrados.", MsgBoxStyle.Critical)
            Return
        End If

        ' Line breaks, tabs and commas become spaces because the reason is placed inside the
        ' one-line, comma-separated command NFE.CancelarNfe(chave,motivo) written below.
        txtMotivo.Text = SubstituiAcentos(txtMotivo.Text.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ").Replace(",", " "))
        Me.Cursor = Cursors.WaitCursor

        ' Rows are handled one after another. A Return inside the loop leaves notes that were
        ' already cancelled as they are and skips the later ones, and it also skips the final
        ' "Operação Concluída" message.
        For Each row In ProcuraNotas.DataGridViewProcuraProduto.Rows
            If row.selected = True Then
                ws_nota = Trim(ProcuraNotas.DataGridViewProcuraProduto.Rows(row.index).Cells("número").Value.ToString)
                ' The key must be non-blank and at least 44 characters after trimming. For
                ' example, a 43-character key stops the whole run.
                If Trim(ProcuraNotas.DataGridViewProcuraProduto.Rows(row.index).Cells("chave").Value.ToString) = "" Or
            Len(Trim(ProcuraNotas.DataGridViewProcuraProduto.Rows(row.index).Cells("chave").Value.ToString)) < 44 Then
                    MsgBox("Chave Não Encontrada.")
                    Me.Cursor = Cursors.Default
                    Return
                End If
                ws_chave = Trim(ProcuraNotas.DataGridViewProcuraProduto.Rows(row.index).Cells("chave").Value.ToString)
                txtOcorrencias.Text = txtOcorrencias.Text & vbCrLf

                Fatura = oFatura.ConsultarFaturaPorNúmero(ws_nota)
                If Fatura Is Nothing Then
                    MsgBox("Nota Fiscal " & ws_nota & ",Não Encontrada.")
                    Me.Cursor = Cursors.Default
                    Return
                End If
                ' Only notes whose Status is "100" may go on; the message treats any other status
                ' as not authorized.
                If Fatura.Status <> "100" Then
                    MsgBox("Nota Fiscal " & Fatura.Número & ", Não Autorizada, Não Pode Ser Cancelada.", MsgBoxStyle.Critical)
                    Me.Cursor = Cursors.Default
                    Return
                End If

                ' MsgBox returns OK, which is non-zero, so CBool is True and any note already
                ' flagged "C" ends the run after the warning.
                If Fatura.flag = "C" AndAlso CBool(MsgBox("Atenção!, Esta Nota Fiscal " & Fatura.Número & ", Já Esta Cancelada.")) Then
                    Me.Cursor = Cursors.Default
                    Return
                End If

                ModelCliente = BllCliente.ConsultarClientePorCódigo(Fatura.Cliente)
                If ModelCliente Is Nothing Then
                    MsgBox("Cliente Não Localizado. " & Fatura.Cliente, MsgBoxStyle.Critical)
                    Me.Cursor = Cursors.Default
                    Return
                End If

                ' The user name is padded with spaces to 20 columns so the log lines align. For
                ' example, "Ana" gets 17 spaces.
                MeuLog.log(String.Format(Now() & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - Cancelando Nota: " & Fatura.Número), App_Path() & "LogNFeXML.dat")

                ' The shared reply flags are reset before the command so that a result left from
                ' an earlier note is not mistaken for this one.
                consulta = False
                ws_erro = 0
                ws_ok = False
                ws_função = "Cancelar"
                LimparLog.logEvento(PathSaiNfe)

                ' The command file is written only after the reply file at PathSaiNfe has been
                ' handled by LimparLog. For example, key K and reason "erro de digitacao no valor"
                ' produce NFE.CancelarNfe(K,erro de digitacao no valor).
                MeuLog.log("NFE.CancelarNfe(" & Fatura.Chave & "," & Trim(txtMotivo.Text) & ")", PathEntNfe)
                System.Threading.Thread.Sleep(1000)
                ' Polls once a second for the tool's reply file. The extra second after it appears
                ' gives the tool time to finish writing before LerLog reads it. The UI thread is
                ' blocked while it waits; every 30 seconds the user is asked whether to keep waiting.
                Dim espera As Integer = 0
                While Dir(PathSaiNfe, FileAttribute.Normal) = ""
                    System.Threading.Thread.Sleep(1000)
                    espera += 1
                    If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                        Me.Cursor = Cursors.Default
                        Return
                    End If
                End While
                System.Threading.Thread.Sleep(1000)
                LerLog.log(ws_nota, PathSaiNfe)
                ' A failed reply only shows the message. The row is skipped by the ws_ok test
                ' below, and the loop moves on to the next selected note.
                If ws_ok = False Then
                    MsgBox("Erro: " & Xmotivo)
                End If
                Me.Cursor = Cursors.Default

                If ws_ok = True Then

                    Try
                        ConexaoGarmevio = New OleDb.OleDbConnection(ConnectionString)
                        If ConexaoGarmevio.State = ConnectionState.Closed Then ConexaoGarmevio.Open()

                        ' OleDb binds ? placeholders by position, not by name, so the four
                        ' AddWithValue calls must stay in the order Motivo, Protocolo, Status,
                        ' número.
                        MySql = " update fatura set flag='C',Motivo=?,Protocolo=?,Status=? where número =?"

                        cmd = New OleDb.OleDbCommand(MySql, ConexaoGarmevio)
                        cmd.Parameters.AddWithValue("@Motivo", Xmotivo & "")
                        cmd.Parameters.AddWithValue("@Protocolo", Protocolo & "")
                        cmd.Parameters.AddWithValue("@Status", Status & "")
                        cmd.Parameters.AddWithValue("@Numero", ws_nota & "")
                        cmd.ExecuteNonQuery()

                        MeuLog.log(String.Format(Now() & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - Cancelando em Fatura: " & Fatura.Número & " - " & MySql), App_Path() & "LogNFeXML.dat")

                    Catch ex As Exception
                        MsgBox("erro: " & Err.Description)
                    End Try
                    ' Close runs after the Try, whether or not the update failed.
                    ConexaoGarmevio.Close()

                    ' The reply values are copied back into the selected grid row, so the search
                    ' screen shows the new status without reloading.
                    ProcuraNotas.DataGridViewProcuraProduto.Rows(row.index).Cells("Recibo").Value = Recibo
                    ProcuraNotas.DataGridViewProcuraProduto.Rows(row.index).Cells("Status").Value = Status
                    ProcuraNotas.DataGridViewProcuraProduto.Rows(row.index).Cells("Motivo").Value = Xmotivo
                    ProcuraNotas.DataGridViewProcuraProduto.Rows(row.index).Cells("Protocolo").Value = Protocolo

                    Dim ModelOcorrencias As New Model.OcorrenciasNfe
                    Dim BllOcorrencias As New BLL.OcorrenciasNfe

                    Dim Ocorrencias As New List(Of Model.OcorrenciasNfe)

                    ' The next cancellation event number is the count of earlier CAN occurrences
                    ' plus one. No list gives "001", and one earlier occurrence gives "002".
                    Ocorrencias = (BllOcorrencias.ConsultarOcorrenciaPorNotaEvento(ws_nota, "CAN"))
                    If Ocorrencias Is Nothing Then
                        PróximoEvento = "001"
                    Else
                        PróximoEvento = Format(Int32.Parse((Ocorrencias.Count + 1)), "000")
                    End If

                    ConexaoNfe = New OleDb.OleDbConnection(ConnectionStringNfe)
                    If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()
                    Try
                        MySql = " insert into ocorrencias(númerodanota,tipoevento,númeroevento,seqevento,DataOcorrencia,Ocorrencia,DataRegistro,CodigoEvento,Protocolo,Status,DescricaoEvento) values "
                        ' The same number is stored twice: in three digits as númeroevento and in
                        ' two digits as seqevento. For example, "002" becomes '002' and '02'.
                        ' Dates are concatenated as text from Today.
                        MySql = MySql & "(?,'CAN','" & Format(Int32.Parse(PróximoEvento), "000") & "','" & Format(Int32.Parse(PróximoEvento), "00") & "','"
                        MySql = MySql & Today & "',' ','" & Today & "','CAN',?,?,?)"
                        cmd = New OleDb.OleDbCommand(MySql, ConexaoNfe)
                        cmd.Parameters.AddWithValue("@Nota", ws_nota & "")
                        cmd.Parameters.AddWithValue("@Protocolo", Protocolo & "")
                        cmd.Parameters.AddWithValue("@Status", Status & "")
                        cmd.Parameters.AddWithValue("@Descricao", Xmotivo & "")
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Erro Durante Gravação da Última Ocorrência: " & Err.Description)
                    End Try
                    ConexaoNfe.Close()

                    txtOcorrencias.Text = txtOcorrencias.Text & "Imprimindo Evento..."

                    ' ws_função is switched to "Imprimir" before the print request. Unlike the
                    ' first wait, the loop below has no prompt and waits until the reply file
                    ' appears.
                    ws_função = "Imprimir"
                    LimparLog.logEvento(PathSaiNfe)
                    MeuLog.log("NFE.ImprimirEventoPDF(" & PathEvento & "\110111" & Fatura.Chave & Format(Int32.Parse(PróximoEvento), "00") & "-procEventoNFe.xml)", PathEntNfe)
                    While Dir(PathSaiNfe, FileAttribute.Normal) = ""
                        System.Threading.Thread.Sleep(1000)
                    End While
                    System.Threading.Thread.Sleep(1000)
                    LerLog.log(ws_nota, PathSaiNfe)
                    If ws_ok = False Then
                        MsgBox("Erro: " & Xmotivo)
                    End If
                    CopiarXMLEvento("110111" & Fatura.Chave & Format(Int32.Parse(PróximoEvento), "00") & "-procEventoNFe.pdf")

                    'verificar se vai baixar estoque
                    If UCase(Fu_le_Meuini("Sistema", "BaixarEstoqueNF", 3)) = "S" Then
                        'estorna estoque
                        MeuLog.log(String.Format(Now() & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - Cancelando nota verificando estorno estoque " & ws_nota), App_Path() & "LogNFeXML.dat")
                        ProcuraNotas.CancelarEstoqueNfe(ws_nota)
                    End If

                    Me.Cursor = Cursors.Default
                    ' Process.Start opens the PDF with whatever program the system associates with
                    ' that file type.
                    System.Diagnostics.Process.Start(PathPDF & "\110111" & Fatura.Chave & Format(Int32.Parse(PróximoEvento), "00") & "-procEventoNFe.pdf")

                End If
                Me.Cursor = Cursors.Default
            End If
        Next
        ' This also runs when no row is selected; in that case it just shows the message and
        ' clears the reason.
        MsgBox("Operação Concluída.")
        txtMotivo.Text = ""
        Me.Cursor = Cursors.Default

    End Sub

    Public Sub Correção()
        If Fu_le_Meuini("NotaFiscal", "SenhaParaCancelar", 100).Trim <> "" Then
            ws_ValidaSenha = False
            FrmSenhaNFe.ShowDialog()
            If ws_ValidaSenha = False Then
                MsgBox("Usuário não autorizado.", MsgBoxStyle.Critical)
                Return
            End If
        End If

        Dim BLLEmpresa As New BLL.Empresa
        Dim ModelEmpresa As New Model.Empresa

        ' The company record supplies the first two characters of Ibge for cOrgao and the cgc for
        ' CNPJ in the command below.
        ModelEmpresa = BLLEmpresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If ModelEmpresa Is Nothing Then
            MsgBox("Erro na Leitura da Empresa.")
            Return
        End If

        If Len(Trim(txtMotivo.Text)) < 15 Then
            MsgBox("Favor Prrencher o motivo da correção ( min. 15 caracteres).")
            txtMotivo.Focus()
            Return
        End If

        ' CR+LF pairs are replaced first, each by a single space, and then any CR left on its own.
        txtMotivo.Text = txtMotivo.Text.Replace(vbNewLine, " ")
        txtMotivo.Text = txtMotivo.Text.Replace(vbCr, " ")
        txtMotivo.Text = txtMotivo.Text.Replace(vbTab, " ")
        txtMotivo.Text = txtMotivo.Text.Replace(",", " ")

        txtMotivo.Text = SubstituiAcentos(txtMotivo.Text)

        Dim VariosEventos As String
        Dim Motivo As String = txtMotivo.Text
        Dim Sequencial As Integer

        For Each row In ProcuraNotas.DataGridViewProcuraProduto.Rows
            If row.selected = True Then
                ws_nota = Trim(ProcuraNotas.DataGridViewProcuraProduto.Rows(row.index).Cells("número").Value.ToString)
                If Trim(ProcuraNotas.DataGridViewProcuraProduto.Rows(row.index).Cells("chave").Value.ToString) = "" Or
            Len(Trim(ProcuraNotas.DataGridViewProcuraProduto.Rows(row.index).Cells("chave").Value.ToString)) < 44 Then
                    MsgBox("Chave Não Encontrada.")
                    Me.Cursor = Cursors.Default
                    Return
                End If
                ws_chave = Trim(ProcuraNotas.DataGridViewProcuraProduto.Rows(row.index).Cells("chave").Value.ToString)
                txtOcorrencias.Text = txtOcorrencias.Text & vbCrLf

                Fatura = oFatura.ConsultarFaturaPorNúmero(ws_nota)
                If Fatura Is Nothing Then
                    MsgBox("Nota Fiscal " & ws_nota & ",Não Encontrada.", MsgBoxStyle.Critical)
                    Me.Cursor = Cursors.Default
                    Return
                End If
                If Fatura.Status <> "100" Then
                    MsgBox("Nota Fiscal " & Fatura.Número & ", Não Autorizada.", MsgBoxStyle.Critical)
                    Me.Cursor = Cursors.Default
                    Return
                End If

                ' As in Cancelar, CBool of the MsgBox result is True, so a note flagged "C" always
                ' ends the run.
                If Fatura.flag = "C" AndAlso CBool(MsgBox("Atenção!, Esta Nota Fiscal " & Fatura.Número & ", Esta Cancelada.", MsgBoxStyle.Critical)) Then
                    Me.Cursor = Cursors.Default
                    Return
                End If

                ws_linha = ""
                ws_linha = ws_linha & "[CCE]" & vbCrLf
                ws_linha = ws_linha & "idLote =" & ws_nota & vbCrLf

                Dim ModelOcorrencias As New Model.OcorrenciasNfe
                Dim BllOcorrencias As New BLL.OcorrenciasNfe

                Dim Ocorrencias As New List(Of Model.OcorrenciasNfe)

                ' Earlier correction texts for this note are joined, each preceded by a space and
                ' followed by " - ", and placed before the new reason. For example, two earlier
                ' letters "A" and "B" give " A -  B - " plus a space and the new text. The
                ' sequence becomes the count plus one, so two earlier letters give 3.
                Ocorrencias = (BllOcorrencias.ConsultarOcorrenciaPorNotaEvento(ws_nota, "CCE"))
                If Ocorrencias Is Nothing Then
                    PróximoEvento = "001"
                    Sequencial = 1
                    VariosEventos = ""
                Else
                    VariosEventos = ""
                    For i As Integer = 0 To Ocorrencias.Count - 1
                        VariosEventos = VariosEventos & " " & SubstituiAcentos(Trim(Ocorrencias(i).Ocorrencia)) & " - "
                    Next
                    Sequencial = Format(Int32.Parse((Ocorrencias.Count + 1)), "000")
                End If

                ' The command is an INI-style block: a [CCE] section with the batch id and an
                ' [EVENTO001] section carrying the key, organ code, CNPJ, timestamp, sequence and
                ' correction text.
                ws_linha = ""
                ws_linha = ws_linha & "[CCE]" & vbCrLf
                ws_linha = ws_linha & "idLote =" & ws_nota & vbCrLf

                ws_linha = ws_linha & "[EVENTO001]" & vbCrLf
                ws_linha = ws_linha & "chNFe=" & Fatura.Chave & vbCrLf
                ws_linha = ws_linha & "cOrgao=" & Mid(ModelEmpresa.Ibge, 1, 2) & vbCrLf
                ws_linha = ws_linha & "CNPJ=" & ModelEmpresa.cgc & vbCrLf
                ws_linha = ws_linha & "dhEvento=" & Today & " " & TimeOfDay & vbCrLf
                ' nSeqEvento takes two digits, so a sequence of 3 is sent as "03".
                ws_linha = ws_linha & "nSeqEvento=" & Format(Int32.Parse(Sequencial), "00") & vbCrLf
                txtMotivo.Text = Motivo
                ws_linha = ws_linha & "xCorrecao=" & VariosEventos & " " & Trim(txtMotivo.Text)

                consulta = False
                ws_erro = 0
                txtOcorrencias.Text = txtOcorrencias.Text & "Enviando..."

                ws_função = "Correção"

                ' The sequence is published in the global NumSeqEvento before the command is sent.
                NumSeqEvento = Sequencial
                LimparLog.logEvento(PathSaiNfe)
                MeuLog.log("NFE.CartadeCorrecao(" & ws_linha & ")", PathEntNfe)
                Dim espera As Integer = 0
                While Dir(PathSaiNfe, FileAttribute.Normal) = ""
                    System.Threading.Thread.Sleep(1000)
                    espera += 1
                    If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                        Me.Cursor = Cursors.Default
                        Return
                    End If
                End While
                System.Threading.Thread.Sleep(1000)
                LerLog.log(ws_nota, PathSaiNfe)
                ' A rejection is detected only by the word "Rejeição" in Xmotivo. When it appears,
                ' the reply is shown and the whole run stops.
                If Xmotivo.Contains("Rejeição") = True Then
                    txtOcorrencias.Text = txtOcorrencias.Text & vbNewLine & Xmotivo
                    MsgBox("Ocorreram Erros: " & Xmotivo)
                    Me.Cursor = Cursors.Default
                    Return
                End If
                PróximoEvento = "001"
                txtOcorrencias.Text = ""

                Me.Cursor = Cursors.Default
                ' The occurrence row is inserted only when the reply set ws_ok. The ? placeholders
                ' bind in the order Nota, Ocorrencia, Protocolo, Status, Descricao, with the
                ' trimmed reason used for both text columns and CodigoEvento fixed at '110110'.
                If ws_ok = True Then
                    ConexaoNfe = New OleDb.OleDbConnection(ConnectionStringNfe)
                    If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()
                    Try
                        MySql = " insert into ocorrencias(númerodanota,tipoevento,númeroevento,seqevento,DataOcorrencia,Ocorrencia,DataRegistro,CodigoEvento,Protocolo,Status,DescricaoEvento) values "
                        MySql = MySql & "(?,'CCE','" & Format(Int32.Parse(Sequencial), "000") & "','" & Format(Int32.Parse(Sequencial), "00") & "','"
                        MySql = MySql & Today & "',?,'" & Today & "','110110',?,?,?)"
                        cmd = New OleDb.OleDbCommand(MySql, ConexaoNfe)
                        cmd.Parameters.AddWithValue("@Nota", ws_nota & "")
                        cmd.Parameters.AddWithValue("@Ocorrencia", Trim(txtMotivo.Text))
                        cmd.Parameters.AddWithValue("@Protocolo", Protocolo & "")
                        cmd.Parameters.AddWithValue("@Status", Status & "")
                        cmd.Parameters.AddWithValue("@Descricao", Trim(txtMotivo.Text))
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Erro Durante Gravação da Última Ocorrência: " & Err.Description)
                    End Try
                    ConexaoNfe.Close()
                    txtMotivo.Text = ""
                Else
                    MsgBox("Falha na Operação, Verificar.")
                End If

                ' This call runs whether or not ws_ok was set. It takes the key from the grid cell
                ' rather than from Fatura, followed by the two-digit sequence.
                CopiarXMLEvento("110110" & Trim(ProcuraNotas.DataGridViewProcuraProduto.Rows(row.index).Cells("chave").Value) & Format(Int32.Parse(Sequencial), "00") & "-procEventoNFe.pdf")

            End If
        Next

        Me.Cursor = Cursors.Default
        MsgBox("Operação Concluída.", MsgBoxStyle.Information)
        txtOcorrencias.Text = ""

    End Sub


    ''' <summary>
    ''' Closes the form without sending anything.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
