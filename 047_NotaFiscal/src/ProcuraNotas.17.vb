' Handles reprinting of NF-e and GNRE documents, opening boleto and XML files, and keeping the
' events stored in the ocorrencias table for the ProcuraNotas form. Each print follows the same
' exchange with an outside service. LimparLog.logEvento is called on PathSaiNfe, MeuLog.log writes
' a command line to PathEntNfe, and the UI thread polls until a file exists at PathSaiNfe.
' LerLog.log then reads that file, and the shared ws_ok and Xmotivo decide what is shown. To edit
' an event, values are handed to FrmEventos and the shared TipoEvento is set. Each deletion runs a
' parameterized OleDb delete and then refreshes the grid with ExibirEventos.
Imports System.IO
Imports System.Threading
Imports System.Drawing.Printing
Imports System.Data.OleDb
Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form

#Region "Variaveis"
#End Region

#Region "Rotinas GNRE"
    ''' <summary>
    ''' Reprints the GNRE named in fatura.GNRE. The file check uses the bare name in PathLogs, while
    ''' the command sends that same name with "-pro-rec-soap.xml" appended.
    ''' </summary>
    Private Sub ReimprimirGNRE()
        If File.Exists(PathLogs & "\" & fatura.GNRE) = False Then
            MsgBox("Guia GNRE: " & fatura.GNRE & ", não encontrado em " & PathLogs, MsgBoxStyle.Information)
            Exit Sub
        End If
        LimparLog.logEvento(PathSaiNfe)
        ' Recibo is a shared field. It keeps this fixed value after the call returns.
        Recibo = "1882467350"
        ' The command text is the service call written out as a string, with the full path inside
        ' the parentheses.
        MeuLog.log("GNRE.ImprimirGNRE(" & PathLogs & "\" & fatura.GNRE & "-pro-rec-soap.xml)", PathEntNfe)
        ' Polls once a second until the response file exists, so the form waits on the UI thread
        ' the whole time; every 30 seconds the user is asked whether to keep waiting.
        Dim espera As Integer = 0
        Do Until Dir(PathSaiNfe) <> ""
            Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Sub
            End If
        Loop
        Thread.Sleep(1000)
        LerLog.log(ws_nota, PathSaiNfe)
        ' Only a failure gives feedback here: Xmotivo is shown and also appended to Obs. A success
        ' ends with no message.
        If ws_ok = False Then
            Me.Cursor = Cursors.Default
            MsgBox(Xmotivo)
            Obs.Text = Obs.Text & Xmotivo & vbNewLine
        End If
    End Sub
    ''' <summary>
    ''' Has no As clause, so it returns Object holding a string code for the UF passed in. For
    ''' example, "GO" gives "121" and "RS" gives "74". Any value not listed returns "" and also adds
    ''' a line to ListaProcesso.
    ''' </summary>
    Private Function GNRE_Verificar_Regras(ByVal UF As String)
        Select Case UF
            Case "AC"
                GNRE_Verificar_Regras = "76"
            Case "BA"
                GNRE_Verificar_Regras = "86"
            Case "AL"
                GNRE_Verificar_Regras = "90"
            Case "AM"
                GNRE_Verificar_Regras = "12"
            Case "AP"
                GNRE_Verificar_Regras = "47"
            Case "CE"
                GNRE_Verificar_Regras = "50"
            Case "DF"
                ' DF returns "", the same as an unlisted state, but adds nothing to ListaProcesso.
                ' A caller can tell the two apart only by checking that list.
                GNRE_Verificar_Regras = ""
            Case "GO"
                GNRE_Verificar_Regras = "121"
            Case "MA"
                GNRE_Verificar_Regras = "94"
            Case "MG"
                GNRE_Verificar_Regras = "45"
            Case "MS"
                GNRE_Verificar_Regras = "27"
            Case "MT"
                GNRE_Verificar_Regras = "17"
            Case "PA"
                GNRE_Verificar_Regras = "101"
            Case "PB"
                GNRE_Verificar_Regras = "30"
            Case "PE"
                GNRE_Verificar_Regras = "9"
            Case "PI"
                GNRE_Verificar_Regras = "11"
            Case "PR"
                GNRE_Verificar_Regras = "56"
            Case "RJ"
                GNRE_Verificar_Regras = "131"
            Case "RN"
                GNRE_Verificar_Regras = "97"
            Case "RO"
                GNRE_Verificar_Regras = "83"
            Case "RR"
                GNRE_Verificar_Regras = "36"
            Case "RS"
                GNRE_Verificar_Regras = "74"
            Case "SC"
                GNRE_Verificar_Regras = "84"
            Case "SE"
                GNRE_Verificar_Regras = "77"
            Case "TO"
                GNRE_Verificar_Regras = "80"
            Case Else
                ListaProcesso = ListaProcesso & "Estado não catalogado para emissão de GNRE" & vbNewLine
                GNRE_Verificar_Regras = ""
        End Select
    End Function
#End Region

#Region "pesquisar Notas"


    ''' <summary>
    ''' Prints the DANFE of each selected row in turn, sending one command and waiting for one
    ''' response per note. Any Exit Sub inside the loop also drops the selected rows that have not
    ''' yet been processed.
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        'Código p Imprimir DANFE na tela de DANFE Manual

        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If


        For Each r In DataGridViewProcuraProduto.Rows
            If r.selected = True Then
                ws_nota = Trim(DataGridViewProcuraProduto.Rows(r.index).Cells("número").Value.ToString)
                Me.Cursor = Cursors.WaitCursor

                ' A key that is shorter than 44 characters after trimming is refused. For example,
                ' a 43-character key stops the whole run at this row.
                If Trim(DataGridViewProcuraProduto.Rows(r.index).Cells("chave").Value.ToString) = "" Or Len(Trim(DataGridViewProcuraProduto.Rows(r.index).Cells("chave").Value.ToString)) < 44 Then
                    MsgBox("Chave Não Encontrada.")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                ws_chave = Trim(DataGridViewProcuraProduto.Rows(r.index).Cells("chave").Value.ToString)

                NomeArquivo = PathResposta & "\" & ws_chave & "-nfe.xml"
                If File.Exists(NomeArquivo) = False Then
                    MsgBox("Arquivo XML não encontrado em: " & NomeArquivo)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                ' An unauthorized XML still goes on to be printed. The check only warns the user
                ' and records the request in Obs and LogNfe.dat.
                If VerificarXMLAutorizado(NomeArquivo) = False Then
                    MsgBox("Atenção! XML não esta autorizado.", MsgBoxStyle.Information)
                    Obs.Text = Obs.Text & Now & " - XML não autorizado, impressão manual solicitada : " & PathResposta & "\" & ws_chave & "-nfe.xml" & vbNewLine
                    MeuLogObs.log(Now & " - xml não autorizado, impressão manual solicitada : " & PathResposta & "\" & ws_chave & "-nfe.xml", App_Path() & "LogNfe.dat")
                End If


                ws_função = "Imprimir"
                LimparLog.logEvento(PathSaiNfe)

                ' The setting is compared after Trim and ToUpper, so "s" and " S " also choose the
                ' simplified print to the receipt printer.
                If Fu_le_Meuini("NotaFiscal", "ImprimirDanfeSimplificado", 3).Trim.ToUpper = "S" Then
                    Dim Impressora As String = Fu_le_Meuini("NotaFiscal", "ImpressoraCupom", 300).Trim
                    Dim cupomvias As Integer = 1
                    ' Val of an empty, zero or non-numeric setting is 0, so cupomvias stays at 1.
                    ' A setting of "2" gives two copies.
                    If Val(Fu_le_Meuini("NotaFiscal", "CupomVias", 10).Trim) > 0 Then
                        cupomvias = Val(Fu_le_Meuini("NotaFiscal", "cupomvias", 10).Trim)
                    End If
                    ' Sends the file, the printer and the copy count, followed by the fixed
                    ' trailing arguments exactly as written.
                    MeuLog.log("NFE.ImprimirDanfe(" & NomeArquivo & "," & Impressora & "," & cupomvias & ",,,,,1)", PathEntNfe)
                Else
                    MeuLog.log("NFE.ImprimirDanfe(" & NomeArquivo & ")", PathEntNfe)
                End If

                ' This wait works like the one in ReimprimirGNRE. Answering No puts the cursor
                ' back and abandons the remaining rows.
                Dim espera As Integer = 0
                Do Until Dir(PathSaiNfe) <> ""
                    Thread.Sleep(1000)
                    espera += 1
                    If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Loop
                Thread.Sleep(1000)
                ' ws_nota was set from this row, so the response is read against the note
                ' currently being printed.
                LerLog.log(ws_nota, PathSaiNfe)
                If ws_ok = False Then
                    MsgBox("Erro: " & Xmotivo)
                Else
                    ' This line is written only when the response reported no error.
                    Obs.Text = Obs.Text & Now & " - XML impresso manualmente : " & PathResposta & "\" & ws_chave & "-nfe.xml" & vbNewLine
                    MeuLogObs.log(Now & " - xml impresso manualmente : " & PathResposta & "\" & ws_chave & "-nfe.xml", App_Path() & "LogNfe.dat")
                End If

                Me.Cursor = Cursors.Default

            End If


        Next
        ' Puts the cursor back after the loop, including when no row passed the selected check.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' On Enter, checks the final-number box, normalizes it, and moves focus on to BtnInutilizar.
    ''' An empty box stops here before parsing.
    ''' </summary>
    Private Sub TxtNumNota2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtNumNota2.KeyDown
        If e.KeyCode = Keys.Enter Then
            If TxtNumNota2.Text.Trim = "" Then
                MsgBox("Informar número de nota final.", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Pads to eight digits, for example "123" becomes "00000123". Text that is not a
            ' whole number is refused with a message.
            Dim valorNota As Integer
            If Not Int32.TryParse(TxtNumNota2.Text, valorNota) Then
                MsgBox("Número de nota inválido.", MsgBoxStyle.Information)
                Exit Sub
            End If
            TxtNumNota2.Text = Format(valorNota, "00000000")
            BtnInutilizar.Focus()
        End If
    End Sub

    Private Sub TxtNumNota2_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtNumNota2.TextChanged

    End Sub

    ''' <summary>
    ''' Uses only the first selected row. It looks for a PDF named after the note number under
    ''' nfe\boletos in the application folder and opens it with Process.Start.
    ''' </summary>
    Private Sub AbrirBoletoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AbrirBoletoToolStripMenuItem.Click
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota(s) Fiscal(is).", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ws_nota = Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("número").Value.ToString)
        If File.Exists(App_Path() & "\nfe\boletos\" & ws_nota & ".pdf") = True Then
            Process.Start(App_Path() & "\nfe\boletos\" & ws_nota & ".pdf")
        Else
            MsgBox("Boleto Não localizado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Changing the model repeats the current search right away through btProcurar.
    ''' </summary>
    Private Sub ComboModeloNFe_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboModeloNFe.SelectedIndexChanged
        btProcurar.PerformClick()
    End Sub

    Private Sub Label8_Click(sender As System.Object, e As System.EventArgs) Handles Label8.Click

    End Sub

#End Region


    Private Sub Validar_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Validar.ItemClicked

    End Sub
    Private Sub ConferirXML_Click(sender As System.Object, e As System.EventArgs) Handles ConferirXML.Click

        ' Opens the GerenciarXML form.
        GerenciarXML.Show()

    End Sub

    ''' <summary>
    ''' Copies the start number into NotaFinal, so a single-note search needs only one more Enter.
    ''' NotaFinal_KeyDown then clicks btProcurar.
    ''' </summary>
    Private Sub NotaInicial_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles NotaInicial.KeyDown
        If e.KeyCode = Keys.Enter Then
            NotaFinal.Text = NotaInicial.Text
            NotaFinal.Focus()
        End If
    End Sub

    Private Sub NotaFinal_Click(sender As System.Object, e As System.EventArgs) Handles NotaFinal.Click

    End Sub

    Private Sub NotaFinal_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles NotaFinal.KeyDown
        If e.KeyCode = Keys.Enter Then
            btProcurar.PerformClick()
        End If
    End Sub

    Private Sub DataGridViewProcuraProduto_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DataGridViewProcuraProduto.KeyDown

    End Sub

    ''' <summary>
    ''' Deletes the selected event on the Delete key, after the user confirms.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        ' 46 is Keys.Delete. Unlike the context menu item, this path deletes events of any type,
        ' not only CCE. Nothing is deleted when no row is selected.
        If e.KeyCode = 46 Then
            If DataGridView1.SelectedRows.Count = 0 Then
                MsgBox("Selecionar Evento.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If MsgBox("Confirma Excluir evento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
            ws_nota = Trim(DataGridView1.SelectedRows(0).Cells("nota").Value.ToString)

            Obs.Text = Obs.Text & "- Excluindo evento...." & vbNewLine

            ' A new connection is built on every delete. It starts closed, so Open runs each time.
            ConexaoNfe = New OleDbConnection(ConnectionStringNfe)
            If ConexaoNfe.State = ConnectionState.Closed Then
                ConexaoNfe.Open()
            End If

            Try
                'excluirno servidor
                MySql = " delete * from ocorrencias  where númerodanota =? and TipoEvento=? and seqevento=?"
                cmd = New OleDbCommand(MySql, ConexaoNfe)
                cmd.Parameters.AddWithValue("?", DataGridView1.SelectedRows(0).Cells("nota").Value.ToString.Trim)
                cmd.Parameters.AddWithValue("?", DataGridView1.SelectedRows(0).Cells("tipo").Value.ToString.Trim)
                cmd.Parameters.AddWithValue("?", DataGridView1.SelectedRows(0).Cells("seq").Value.ToString.Trim)
                cmd.ExecuteNonQuery()
                ' The log records the SQL text with its placeholders, not the values that were
                ' deleted.
                MeuLogObs.log(Now & " - Evento excluído: " & MySql, App_Path() & "LogNfe.dat")
                MsgBox("Evento excluído", MsgBoxStyle.Information)
            Catch ex As Exception
                ' On failure the error goes only to Obs. Finally still closes the connection, and
                ' the grid is refreshed below either way.
                Obs.Text = Obs.Text & "Erro ao excluir evento: " & Err.Description & vbNewLine
            Finally
                ConexaoNfe.Close()
            End Try
            ExibirEventos()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Uses the chave of the first selected row. It puts the key on the clipboard and also passes
    ''' it in the query of the public NF-e consultation page, so it can be pasted there if needed.
    ''' </summary>
    Private Sub BaixarXMLSiteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BaixarXMLSiteToolStripMenuItem.Click
        My.Computer.Clipboard.SetText(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value)
        Process.Start("https://www.nfe.fazenda.gov.br/portal/consultaRecaptcha.aspx?tipoConsulta=resumo&nfe=" & DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value)
    End Sub

    ''' <summary>
    ''' For each selected row, looks in the current user's Downloads folder for a file named after
    ''' its key with ".xml". It puts that file in PathResposta as the key followed by "-nfe.xml",
    ''' then runs Consultar.
    ''' </summary>
    Private Sub CopiarXMLDownloadsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopiarXMLDownloadsToolStripMenuItem.Click

        For Each r In DataGridViewProcuraProduto.Rows
            If r.selected = True Then
                ws_chave = Trim(DataGridViewProcuraProduto.Rows(r.index).Cells("chave").Value.ToString)
                Dim MeusDownloads As String
                MeusDownloads = "c:\users\" & Environment.UserName & "\downloads\"

                If File.Exists(MeusDownloads & "\" & ws_chave & ".xml") = True Then
                    If File.Exists(PathResposta & "\" & ws_chave & "-nfe.xml") = True Then
                        ' The old copy is deleted first because File.Copy without an overwrite
                        ' flag throws when the target already exists.
                        File.Delete(PathResposta & "\" & ws_chave & "-nfe.xml")
                    End If
                    File.Copy(MeusDownloads & "\" & ws_chave & ".xml", PathResposta & "\" & ws_chave & "-nfe.xml")
                    ' Consultar is clicked once for each copied file, and each row shows its own
                    ' message.
                    Consultar.PerformClick()
                    MsgBox("Operação Concluída.", MsgBoxStyle.Information)
                Else
                    MsgBox("Atenção! Arquivo XML não encontrado na pasta Downloads, verificar.", MsgBoxStyle.Critical)
                End If

            End If
        Next


    End Sub

    ''' <summary>
    ''' A right click anywhere on the events grid opens the AbrirEventos menu.
    ''' </summary>
    Private Sub DataGridView1_CellMouseClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseClick
        If e.Button = MouseButtons.Right Then
            AbrirEventos.Show()
        End If
    End Sub

    ''' <summary>
    ''' Only CCE and CAN events can be edited. The row's Seq, Data, Evento and Ocorrencia are copied
    ''' into FrmEventos, and TipoEvento is set to "Alterar" before the form is shown.
    ''' </summary>
    Private Sub EditarEvento_Click(sender As System.Object, e As System.EventArgs) Handles EditarEvento.Click
        Dim test As Object
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Evento.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        test = DataGridView1.CurrentRow.Cells("tipo").Value
        ' The tipo value is not trimmed here, so a value such as "CCE " is refused as not
        ' editable.
        Select Case test
            Case "CCE"
                FrmEventos.ComboTipoEvento.Text = "CCE"
            Case "CAN"
                FrmEventos.ComboTipoEvento.Text = "CAN"
            Case Else
                MsgBox("Evento não permite alteração.", MsgBoxStyle.Information)
                Exit Sub
        End Select
        ' These values come from CurrentRow, while the check above uses SelectedRows.
        FrmEventos.txtSeq.Text = DataGridView1.CurrentRow.Cells("Seq").Value
        FrmEventos.DataEvento.Value = DataGridView1.CurrentRow.Cells("Data").Value
        FrmEventos.txtNumEvento.Text = DataGridView1.CurrentRow.Cells("Evento").Value
        FrmEventos.txtDescrição.Text = DataGridView1.CurrentRow.Cells("Ocorrencia").Value
        TipoEvento = "Alterar"
        FrmEventos.Show()

    End Sub

    ''' <summary>
    ''' Sets TipoEvento to "Incluir" before FrmEventos is shown, the same way EditarEvento sets
    ''' "Alterar". Unlike editing, no fields are filled in first.
    ''' </summary>
    Private Sub IncluirEvento_Click(sender As System.Object, e As System.EventArgs) Handles IncluirEvento.Click
        TipoEvento = "Incluir"

        FrmEventos.Show()

    End Sub

    Private Sub ExcluirEventoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExcluirEventoToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Evento.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The menu deletes only CCE events, compared after trimming. The Delete-key path in
        ' DataGridView1_KeyDown has no such limit.
        If DataGridView1.CurrentRow.Cells("tipo").Value.trim <> "CCE" Then
            MsgBox("Evento não permite exclusão.", MsgBoxStyle.Information)
            Exit Sub
        End If
        'excluirno servidor
        Dim numNota As String = DataGridView1.SelectedRows(0).Cells("nota").Value.ToString.Trim
        Dim tipoOcorrencia As String = DataGridView1.SelectedRows(0).Cells("tipo").Value.ToString.Trim
        Dim seqOcorrencia As String = DataGridView1.SelectedRows(0).Cells("seq").Value.ToString.Trim
        ' Uses the same three positional parameters as the keyboard path, and they are bound in
        ' the order nota, tipo, seq.
        MySql = "delete * from ocorrencias  where númerodanota =? and TipoEvento=? and seqevento=?"


        ConexaoNfe = New OleDbConnection(ConnectionStringNfe)
        If ConexaoNfe.State = ConnectionState.Closed Then
            ConexaoNfe.Open()
        End If

        Try
            cmd = New OleDbCommand(MySql, ConexaoNfe)
            cmd.Parameters.AddWithValue("?", numNota)
            cmd.Parameters.AddWithValue("?", tipoOcorrencia)
            cmd.Parameters.AddWithValue("?", seqOcorrencia)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("Erro ao excluir Evento em NFe01.mdb. " & Err.Description)
        Finally
            ' Finally runs after the Catch as well, so a failed delete shows the error and then
            ' "Operação Concluída".
            MsgBox("Operação Concluída.", MsgBoxStyle.Information)
            ConexaoNfe.Close()
        End Try
        ' The grid is refreshed whether or not the delete succeeded.
        ExibirEventos()

    End Sub

    Private Sub AbrirEventos_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles AbrirEventos.Opening

    End Sub
End Class
