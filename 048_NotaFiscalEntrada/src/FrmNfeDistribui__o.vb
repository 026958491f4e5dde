' Lists received NF-e distribution records from the DistribuiçãoDfe table and exchanges requests
' with an external monitor process through two files. The query, manifestation and download
' handlers each delete the response file at PathSaiNfe, append a command line to PathEntNfe and
' poll until the response file appears again. LerLog.log then parses that file, and the outcome is
' read back from shared variables such as ws_ok and Xmotivo. Manifestation and download results
' are written back to the table by NSU, and the grid is refreshed through Button3. Nested helper
' classes parse response files and append, overwrite or delete log files.
Imports System.Data.OleDb
Imports System.IO
Imports NotaFiscalEntrada.BLL.Status
Imports NotaFiscalEntrada.Model

''' <summary>
''' Form state lives partly in the public fields below and partly in shared variables (ws_erro,
''' Contador, ws_função, ws_ok, Xmotivo, Conexao, da, ds, cmd) that every handler reads and
''' overwrites. Two operations must therefore never overlap.
''' </summary>
Public Class FrmNfeDistribuição

    ''' <summary>
    ''' NSU of the grid row being manifested or downloaded, set just before the request and used as
    ''' the key of the UPDATE that records the result.
    ''' </summary>
    Public NSU As String
    ''' <summary>
    ''' Full path of the XML file built by Button6 and Button7 from the row's name and key.
    ''' </summary>
    Public ws_nome As String
    ''' <summary>
    ''' Business object whose Consultarstatus and AtualizarStatusNSU calls produce the StatusEmpresa
    ''' values shown in the NSU text boxes.
    ''' </summary>
    Public oStatus As New Global.NotaFiscalEntrada.BLL.Status
    ''' <summary>
    ''' Holds the last status read on load, replaced after each successful last-NSU query in
    ''' Verificar.
    ''' </summary>
    Public StatusEmpresa As New Global.NotaFiscalEntrada.Model.Status

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click


        ' ws_erro starts at "1" and drops to "0" only if at least one process with that name
        ' exists. The later comparison with the number 0 relies on VB's implicit string-to-number
        ' conversion.
        ws_erro = "1"  'erro
        'Verificar se o ACBrMonitor esta em executação...
        Dim myProcess() As Process
        myProcess = System.Diagnostics.Process.GetProcessesByName("ACBrMonitor")
        For Each p As Process In myProcess
            ws_erro = "0"
        Next

        ' When the process is running, every instance found by a fresh lookup is killed. The form
        ' closes either way.
        If ws_erro = 0 Then
            myProcess = System.Diagnostics.Process.GetProcessesByName("ACBrMonitor")
            For Each p As Process In myProcess
                p.Kill()
            Next
        End If
        Me.Close()

    End Sub

    Private Sub NfeDistribuição_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Verificar se o ACBrMonitor não esta aberto 
        Verificar_ACBR()

        ' If the status lookup returns Nothing, the handler stops here, so the NSU boxes, the date
        ' pickers and the first grid load are all skipped.
        StatusEmpresa = oStatus.Consultarstatus

        If StatusEmpresa Is Nothing Then
            MsgBox("Erro na leitura Status.", MsgBoxStyle.Information)
            Exit Sub
        End If

        TxtÚltimoNSU.Text = StatusEmpresa.UltNSU
        TxtNSUMáximo.Text = StatusEmpresa.MaxNSU

        ' Both date pickers start at today, so the initial grid shows only responses dated today.
        ' Clicking Button3 runs ExibirGrid through the same handler the user presses.
        Date1.Value = Today
        Date2.Value = Today
        Button3.PerformClick()

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        ' Verificar sends the last-NSU query and waits for the answer. Afterwards the last NSU is
        ' read again through Fu_le_Meuini (section NotaFiscal, key ultnsu), so the box shows the
        ' value after the query rather than the one typed before it.
        Verificar()
        TxtÚltimoNSU.Text = Fu_le_Meuini("NotaFiscal", "ultnsu", 50)
        ExibirGrid()

    End Sub

    ''' <summary>
    ''' Reloads the grid from DistribuiçãoDfe for the date range in Date1 and Date2, keeping only
    ''' rows whose evento is 'NF-e', then styles the grid and sizes its columns by name.
    ''' </summary>
    Private Sub ExibirGrid()

        Cursor = Cursors.WaitCursor

        ' The SQL Server branch takes the first 10 characters of each date's culture-formatted
        ' text and passes them through ConverteDataSQL. It also renames columns (orgão becomes
        ' Número) and formats values. The Access branch selects every column and writes the dates
        ' as #yyyy-MM-dd# literals.
        If TipoBcoDados = "SQL" Then ' SQL Server
            MySql = "select  convert(varchar,dataresposta,103) as Data  ,Evento,orgão as Número,Nome,CNPJ,Chave,convert(decimal(15,2),valor)  As valor ,convert(varchar,data,103) as Emissão,Motivo,NSU,XML from DistribuiçãoDfe where dataresposta >='" & ConverteDataSQL(Mid(Date1.Value, 1, 10)) & "' and dataresposta <='" & ConverteDataSQL(Mid(Date2.Value, 1, 10)) & "' and evento ='NF-e' "
        Else ' Access
            MySql = "select * from DistribuiçãoDfe where dataresposta >=#" & Format(Date1.Value, "yyyy-MM-dd") & "# and dataresposta <=#" & Format(Date2.Value, "yyyy-MM-dd") & "# and evento ='NF-e'"

        End If

        Conexao = New OleDbConnection(ConnectionString)

        ' OleDbDataAdapter.Fill opens the connection itself when it is closed and closes it again
        ' afterwards, so no explicit Open or Close is needed here.
        da = New OleDbDataAdapter(MySql, Conexao)

        ds = New DataSet
        da.Fill(ds, "DistribuiçãoDfe")
        DataGridView1.DataSource = ds.Tables("DistribuiçãoDfe")

        Dim ws = DataGridView1.RowTemplate
        ws.Height = 30
        ws.MinimumHeight = 30
        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow

        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False

        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Every column name set below must exist in the result set. For a missing name the lookup
        ' returns Nothing and setting Width throws.
        DataGridView1.Columns("Data").Width = 80
        DataGridView1.Columns("Evento").Width = 80
        DataGridView1.Columns("número").Width = 100
        DataGridView1.Columns("nome").Width = 250
        DataGridView1.Columns("CNPJ").Width = 100
        DataGridView1.Columns("Chave").Width = 300
        DataGridView1.Columns("valor").Width = 100
        DataGridView1.Columns("valor").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns("Emissão").Width = 80
        DataGridView1.Columns("Motivo").Width = 100
        DataGridView1.Columns("NSU").Width = 100
        DataGridView1.Columns("XML").Width = 80

        ' Dropping the reference is enough, because Fill has already closed the connection it
        ' opened.
        Conexao = Nothing
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Sends the distribution query by last NSU and waits for the response file. On success it
    ''' stores the new last and maximum NSU through AtualizarStatusNSU. On failure it shows the
    ''' rejection reason.
    ''' </summary>
    Private Sub Verificar()

        Cursor = Cursors.WaitCursor

        ' Contador counts 3-second polls of the response file and is reset for this request.
        Contador = 0

        ' The old response file is deleted first, so the wait loop below only stops on a file
        ' written for this request.
        LimparLog.logEvento(PathSaiNfe)
        Threading.Thread.Sleep(1000)

        ws_função = ("DistribuicaoDFe")

        ' The command carries the first two characters of Empresas.Ibge, the company CNPJ and the
        ' NSU currently in the text box.
        MeuLog.log("NFe.DistribuicaoDFePorUltNSU(" & Mid(Empresas.Ibge, 1, 2) & "," & Empresas.cgc & "," & TxtÚltimoNSU.Text & ")", PathEntNfe)

        '----------------- arquivo de resposta
        Do While Dir(PathSaiNfe) = ""
            ' Each poll waits 3 seconds. Contador exceeds 30 on the 31st poll, about 93 seconds
            ' in, and the user is then asked whether to keep waiting. Answering yes resets the
            ' count for another round of about 93 seconds.
            Threading.Thread.Sleep(3000)

            Contador = Contador + 1

            If Contador > 30 Then

                Cursor = Cursors.Default

                If MsgBox("Monitor não esta respondendo, deseja continuar ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                    Cursor = Cursors.Default
                    Exit Sub
                Else
                    Contador = 0
                End If
            End If
        Loop

        Threading.Thread.Sleep(1000)
        ' LerLog.log parses the response file. The outcome is read from ws_ok and Xmotivo right
        ' below.
        Call LerLog.log(ws_nota, PathSaiNfe)

        If ws_ok = False Then
            MsgBox(Xmotivo, MsgBoxStyle.Critical)
            ' The reason text is upper-cased before the search, so any casing of "consumo
            ' indevido" matches. Button2 is then disabled for the life of this form, blocking
            ' further last-NSU queries from it.
            If UCase(Xmotivo).Contains("CONSUMO INDEVIDO") Then
                MsgBox("*** ATENÇÃO! SISTEMA PODE BLOQUEADO NO SEFAZ, NÃO CONSULTAR NOTAS DENTRO DE UMA HORA. ***", MsgBoxStyle.Critical)
                Button2.Enabled = False
            End If
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' The NSU values stored through the business layer are the ones read back by Fu_le_Meuini,
        ' not the text box value sent in the request.
        StatusEmpresa = oStatus.AtualizarStatusNSU(Fu_le_Meuini("NotaFiscal", "ultNSU", 50), Fu_le_Meuini("NotaFiscal", "MaxNsu", 50))

        ' Removing the response file afterwards keeps a stale answer from satisfying the next
        ' request's wait loop.
        LimparLog.logEvento(PathSaiNfe)

        Cursor = Cursors.Default

        ' The message shows whatever value Contador holds after the parse.
        If Contador > 0 Then
            MsgBox("Operação concluída, foram encontradas " & Contador & " notas.", MsgBoxStyle.Information)
        Else
            MsgBox("Operação concluída, não foram encontradas notas.", MsgBoxStyle.Information)
        End If

    End Sub


    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        ExibirGrid()
    End Sub


    ''' <summary>
    ''' Sends one manifestation event for the single selected row. It refuses rows whose Motivo is
    ''' already filled, and on success stores the returned reason in Motivo.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        '------------------------------------------------------
        '  Manifestação
        '   210210 = Confirmação da operação
        '   210200 = Ciencia da operação
        '   210220 = Desconhecimento da operação
        '   210240 = Operação não realizada
        '------------------------------------------------------
        If ComboManifestar.Text.Trim = "" Then
            MsgBox("Selecionar tipo de manifestação.", MsgBoxStyle.Information)
            ComboManifestar.Focus()
            Exit Sub
        End If

        ' Exactly one selected row is required. The loop below still walks every row and acts only
        ' on the selected one.
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If DataGridView1.SelectedRows.Count > 1 Then
            MsgBox("Selecionar apenas uma Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        Contador = 0
        For Each row In DataGridView1.Rows

            If row.selected = True Then
                ' DBNull.ToString returns an empty string, so a NULL Motivo counts as not yet
                ' manifested, just like a blank one.
                If DataGridView1.Rows(row.index).Cells("Motivo").Value.ToString.Trim <> "" Then
                    Cursor = Cursors.Default
                    MsgBox("Nota Fiscal já foi confirmada.", MsgBoxStyle.Information)
                    Exit Sub
                End If


                NSU = Trim(DataGridView1.Rows(row.index).Cells("NSU").Value.ToString)


                ' The sequence number is always 1, and the batch id below is always 1 as well.
                SeqEvento = 1

                ws_texto = ""
                ' The event request is built as INI-style text with CRLF line ends: an [EVENTO]
                ' header with idLote, then an [EVENTO001] section with the key, cOrgao=91, the
                ' company CNPJ, the current time in the machine's culture format and the sequence
                ' number.
                ws_texto = ws_texto & "[EVENTO]" & Chr(13) + Chr(10)
                ws_texto = ws_texto & "idLote =" & 1 & Chr(13) + Chr(10)
                ws_texto = ws_texto & "[EVENTO001]" & Chr(13) + Chr(10)
                ws_texto = ws_texto & "chNFe=" & Trim(DataGridView1.Rows(row.index).Cells("chave").Value.ToString) & Chr(13) + Chr(10)
                ws_texto = ws_texto & "cOrgao=91 " & Chr(13) + Chr(10)
                ws_texto = ws_texto & "CNPJ=" & Empresas.cgc & Chr(13) + Chr(10)
                ws_texto = ws_texto & "dhEvento=" & Now() & Chr(13) + Chr(10)
                ws_texto = ws_texto & "nSeqEvento=" & SeqEvento & Chr(13) + Chr(10)

                ' The combo text must match one of these four strings exactly. Any other text adds
                ' no tpEvento line, and the request is sent without it.
                Select Case ComboManifestar.Text
                    Case "Ciencia da Operacao"
                        ws_texto = ws_texto & "tpEvento =210200" & Chr(13) + Chr(10)

                    Case "Confirmação da Operacao"
                        ws_texto = ws_texto & "tpEvento =210210" & Chr(13) + Chr(10)

                    Case "Desconhecimento da Operacao"
                        ws_texto = ws_texto & "tpEvento =210220" & Chr(13) + Chr(10)

                    Case "Operacao Nao Realizada"
                        ws_texto = ws_texto & "tpEvento =210240" & Chr(13) + Chr(10)

                End Select

                ws_texto = ws_texto & "versaoEvento = 1.00" & Chr(13) + Chr(10)

                ' The stale response file is cleared before the request is written, so the wait
                ' loop can only end on a fresh response.
                LimparLog.logEvento(PathSaiNfe)
                Threading.Thread.Sleep(1000)

                ws_função = ("Evento")

                ' The whole multi-line event text goes inside the EnviarEvento(...) command line
                ' appended to the request file.
                MeuLog.log("NFe.EnviarEvento(" & ws_texto & ")", PathEntNfe)

                '----------------- arquivo de resposta
                Dim espera As Integer = 0
                ' Polls once per second. At espera 30, 60, 90 and so on the user is asked, and
                ' AndAlso keeps the dialog from appearing on other seconds.
                Do While Dir(PathSaiNfe) = ""
                    Threading.Thread.Sleep(1000)
                    espera += 1
                    If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                        Cursor = Cursors.Default
                        ' Continue For leaves the wait loop and skips the parse and UPDATE for
                        ' this row. With one selected row, the For loop then ends and reports the
                        ' count so far.
                        Continue For
                    End If
                Loop

                Threading.Thread.Sleep(1000)

                Call LerLog.log(ws_nota, PathSaiNfe)

                ' On failure Motivo stays empty, so the same row can be manifested again later.
                If ws_ok = False Then
                    MsgBox(Xmotivo, MsgBoxStyle.Critical)
                    Cursor = Cursors.Default
                Else

                    ' Contador here counts successful events, and it is incremented before the
                    ' UPDATE runs.
                    Contador = Contador + 1

                    Conexao = New OleDbConnection(ConnectionString)

                    If Conexao.State = ConnectionState.Closed Then
                        Conexao.Open()
                    End If

                    ' OleDb binds ? placeholders by position, not by name, so the parameters must
                    ' be added in the order Motivo, then NSU. Mid keeps at most the first 50
                    ' characters of the reason.
                    cmd = New OleDbCommand("update distribuiçãodfe set Motivo=? where NSU=?", Conexao)
                    cmd.Parameters.AddWithValue("@Motivo", Mid(Xmotivo, 1, 50))
                    cmd.Parameters.AddWithValue("@NSU", NSU)

                    ' A database error is only reported. The event has already been accepted and
                    ' counted.
                    Try
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Erro Durante atualização do evento." & Err.Description, MsgBoxStyle.Critical)
                    End Try

                End If

            End If
        Next

        Cursor = Cursors.Default
        MsgBox("Operação concluída, foram processados " & Contador & " registro(s)", MsgBoxStyle.Information)

        ' The grid reloads so the newly filled Motivo shows up.
        Button3.PerformClick()

    End Sub

    ''' <summary>
    ''' Requests the XML of the single selected, already manifested row by its access key. On
    ''' success it marks the row's xml column as 'OK'.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click

        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If DataGridView1.SelectedRows.Count > 1 Then
            MsgBox("Selecionar apenas uma Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        '---------------------------------------------------------------
        '  Baixa XML pela chave
        '  Somente pode ser baixada o XML de notas já manifestadas
        '---------------------------------------------------------------

        Cursor = Cursors.WaitCursor

        Contador = 0
        For Each row In DataGridView1.Rows

            If row.selected = True Then

                ' This is the reverse of Button4's check: a blank or NULL Motivo means the row has
                ' not been manifested, and the download is refused.
                If DataGridView1.Rows(row.index).Cells("Motivo").Value.ToString.Trim = "" Then
                    Cursor = Cursors.Default
                    MsgBox("Nota Fiscal não foi confirmada.", MsgBoxStyle.Information)
                    Exit Sub
                End If

                'NSU
                NSU = DataGridView1.Rows(row.index).Cells("NSU").Value.ToString.Trim

                '---------------------------------------------------------------------------

                LimparLog.logEvento(PathSaiNfe)

                ' Unlike Button4 and Verificar, there is no one-second pause between deleting the
                ' old response and writing the request.
                ws_função = ("DistribuicaoDFePorChaveNFe")

                ' This command uses the first two characters of Empresas.CodMunicipio, while
                ' Verificar uses Empresas.Ibge.
                MeuLog.log("NFe.DistribuicaoDFePorChaveNFe(" & Mid(Empresas.CodMunicipio, 1, 2) & "," & Empresas.cgc & "," & DataGridView1.Rows(row.index).Cells("chave").Value.ToString.Trim & ")", PathEntNfe)

                '----------------- arquivo de resposta
                Dim espera As Integer = 0
                ' Same once-per-second wait with a prompt every 30 seconds. Here, answering No
                ' leaves the whole handler, so no completion message appears and no grid refresh
                ' happens.
                Do While Dir(PathSaiNfe) = ""
                    Threading.Thread.Sleep(1000)
                    espera += 1
                    If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                Loop

                Threading.Thread.Sleep(1000)
                Call LerLog.log(ws_nota, PathSaiNfe)

                ' A failed download leaves the xml column untouched and exits at once, without the
                ' completion message.
                If ws_ok = False Then
                    MsgBox(Xmotivo, MsgBoxStyle.Critical)
                    Cursor = Cursors.Default
                    Exit Sub
                End If


                Contador = Contador + 1

                Conexao = New OleDbConnection(ConnectionString)

                If Conexao.State = ConnectionState.Closed Then
                    Conexao.Open()
                End If

                ' Only the marker 'OK' is stored in the xml column. The file itself is not read
                ' here.
                cmd = New OleDbCommand("update distribuiçãodfe set xml='OK' where NSU=?", Conexao)
                cmd.Parameters.AddWithValue("@NSU", NSU)

                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Durante atualização do evento XML." & Err.Description, MsgBoxStyle.Critical)
                End Try

            End If

        Next

        Cursor = Cursors.Default
        MsgBox("Operação concluída, foram processados " & Contador & " registro(s)", MsgBoxStyle.Information)

        Button3.PerformClick()

    End Sub

    'Elimina Espaços do Nome
    Private Function EliminaEspaços(ByVal nome As String)

        'EliminaEspaços
        If nome.Trim <> "" Then
            ' Keeps only the characters found in the uppercase A–Z list and drops every other
            ' character. For example, "ACME S.A." becomes "ACMESA". A blank name reaches no
            ' Return, so the untyped function returns Nothing.
            Dim ret = ""
            For F = 1 To Len(nome)
                ' InStr returns the character's 1-based position in the alphabet string, and any
                ' nonzero position counts as True.
                If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ", Mid(nome, F, 1)) Then
                    ret = ret & Mid(nome, F, 1)
                End If
            Next
            Return ret
        End If

    End Function

    'Rotina de Somente Letras
    Function SoLETRAS(ByVal KeyAscii As Integer) As Integer

        ' Upper-cases the key code first and then keeps it only if it is a letter A–Z. For
        ' example, 97 ("a") returns 65, and 49 ("1") returns 0.
        KeyAscii = Asc(UCase(Chr(KeyAscii)))

        If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ", Chr(KeyAscii)) = 0 Then
            SoLETRAS = 0
        Else
            SoLETRAS = KeyAscii
        End If

    End Function

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click

        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If DataGridView1.SelectedRows.Count > 1 Then
            MsgBox("Selecionar apenas uma Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        For Each row In DataGridView1.Rows

            If row.selected = True Then

                ' The file path is PathAcBrNfeMonitor\DFE\<letters of the row's
                ' name>\<key>-nfe.xml, which is the same layout Button7 reads.
                ws_nome = EliminaEspaços(DataGridView1.Rows(row.index).Cells("nome").Value)
                ws_nome = PathAcBrNfeMonitor & "\DFE\" & ws_nome & "\" & DataGridView1.Rows(row.index).Cells("chave").Value & "-nfe.xml"

                If System.IO.File.Exists(ws_nome) Then
                    ' Process.Start on a document path opens it with the program Windows has
                    ' associated with .xml files.
                    Process.Start(ws_nome)
                Else
                    MsgBox("Nota Fiscal não encontrada.", MsgBoxStyle.Information)
                End If
            End If
        Next row


    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click

        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If DataGridView1.SelectedRows.Count > 1 Then
            MsgBox("Selecionar apenas uma Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        For Each row In DataGridView1.Rows

            If row.selected = True Then

                ' Builds the same path as Button6. There is no existence check here before the
                ' file is loaded.
                ws_nome = EliminaEspaços(DataGridView1.Rows(row.index).Cells("nome").Value)
                ws_nome = PathAcBrNfeMonitor & "\DFE\" & ws_nome & "\" & DataGridView1.Rows(row.index).Cells("chave").Value & "-nfe.xml"

                Cursor = Cursors.WaitCursor

                Dim nota As New NFe()

                nota.LoadXml(ws_nome)

                ' Setting Condição to "XML" before Show is how this form passes the mode to the
                ' default NotaFiscalEntrada form instance.
                My.Forms.NotaFiscalEntrada.Condição.Text = "XML"

                My.Forms.NotaFiscalEntrada.Show()

                Cursor = Cursors.Default

                ' This form closes as soon as the entry form opens, and Exit For stops the row
                ' loop at the selected row.
                Me.Close()
                Exit For

            End If

        Next row


    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click

        If txtChave.Text.Trim = "" Then
            MsgBox("Informar o campo chave.", MsgBoxStyle.Information)
            txtChave.Focus()
            Exit Sub
        End If

        ' Only the length is checked, so any text of 44 or more characters passes.
        If txtChave.Text.Length < 44 Then
            MsgBox("A Chave informada é inválida, precisa ter 44 números.", MsgBoxStyle.Information)
            txtChave.Focus()
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        ' Contador counts 3-second polls, as in Verificar.
        Contador = 0

        LimparLog.logEvento(PathSaiNfe)
        Threading.Thread.Sleep(1000)

        ws_função = ("DistribuicaoDFePorChaveNFe")

        ' The command carries only the key typed in txtChave, while Button5 also sends a region
        ' prefix and the CNPJ.
        MeuLog.log("NFe.DistribuicaoDFePorChaveNFe(" & txtChave.Text & ")", PathEntNfe)

        '----------------- arquivo de resposta
        Do While Dir(PathSaiNfe) = ""
            Threading.Thread.Sleep(3000)

            Contador = Contador + 1

            If Contador > 30 Then

                Cursor = Cursors.Default

                If MsgBox("Monitor não esta respondendo, deseja continuar ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                    Cursor = Cursors.Default
                    Exit Sub
                Else
                    Contador = 0
                End If
            End If
        Loop

        Threading.Thread.Sleep(1000)
        Call LerLog.log(ws_nota, PathSaiNfe)

        If ws_ok = False Then
            MsgBox(Xmotivo, MsgBoxStyle.Critical)
            If UCase(Xmotivo).Contains("CONSUMO INDEVIDO") Then
                MsgBox("*** ATENÇÃO! SISTEMA PODE BLOQUEADO NO SEFAZ, NÃO CONSULTAR NOTAS DENTRO DE UMA HORA. ***", MsgBoxStyle.Critical)
                ' The consumption warning disables Button2, the last-NSU query, and Button8 stays
                ' enabled.
                Button2.Enabled = False
            End If
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' Unlike Verificar, no NSU status is stored and the grid is not refreshed after this
        ' query.
        LimparLog.logEvento(PathSaiNfe)

        Cursor = Cursors.Default

        If Contador > 0 Then
            MsgBox("Operação concluída, foram encontradas " & Contador & " notas.", MsgBoxStyle.Information)
        Else
            MsgBox("Operação concluída, não foram encontradas notas.", MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Response file parsers that fill shared variables (recibo, status, Xmotivo, protocolo, Chave,
    ''' ws_ok, ws_erro and the event fields) from "key=value" lines grouped under bracketed section
    ''' headers.
    ''' </summary>
    Public Class LerLinha

        ''' <summary>
        ''' Reads the file line by line until the first recognised section, parses that section,
        ''' then closes the file. Values are cut at fixed offsets just past each "Key=" prefix:
        ''' "CStat=100" gives status "100" through Mid(…,7,3), and "XMotivo=Autorizado" gives
        ''' "Autorizado" from position 9. ws_ok is only ever set to True here.
        ''' </summary>
        Public Shared Sub LerLinhalog(ByVal NomeArquivo As String)
            'Ler linha específica em um arquivo Texto

            Dim Entrada As IO.StreamReader
            Dim LinhaTexto As String

            If IO.File.Exists(NomeArquivo) Then
                Contador = 0
                Entrada = New IO.StreamReader(NomeArquivo)
                LinhaTexto = Entrada.ReadLine
                Do
                    ' For a batch response, NRec lines are collected until the "[NFE<n>]" header,
                    ' where n is Val(ws_nota): ws_nota "000123" looks for "[NFE123]". The header
                    ' line is skipped, then status and protocol lines are read until a DigVal line
                    ' ends the parse.
                    If InStr(LinhaTexto, "[RETORNO]") <> 0 Then
                        '----------------------------------------------------------

                        Do
                            LinhaTexto = Entrada.ReadLine
                            If InStr(LinhaTexto, "NRec") <> 0 Then
                                recibo = Mid(LinhaTexto, 6, 15)
                            End If
                        Loop Until InStr(LinhaTexto, "[NFE" & Val(ws_nota) & "]") <> 0

                        LinhaTexto = Entrada.ReadLine
                        Do
                            ws_erro = 0
                            LinhaTexto = Entrada.ReadLine
                            If InStr(LinhaTexto, "XMotivo") <> 0 Then
                                Xmotivo = Mid(LinhaTexto, 9, Len(LinhaTexto))

                            End If
                            If InStr(LinhaTexto, "CStat") <> 0 Then
                                status = Mid(LinhaTexto, 7, 3)
                                ' Any CStat other than 100 sets ws_erro to 1, and 100 sets
                                ' autorizado. ws_erro is reset to 0 at the top of each line's
                                ' pass, so only the value from the last line processed counts.
                                If status <> "100" Then
                                    ws_erro = 1
                                Else
                                    autorizado = True
                                End If
                            End If
                            If InStr(LinhaTexto, "NProt") <> 0 Then
                                protocolo = Mid(LinhaTexto, 7, 15)
                            End If
                            If InStr(LinhaTexto, "DigVal") <> 0 Then
                                Entrada.Close()
                                ws_erro = 0
                                Exit Sub
                            End If
                        Loop Until Entrada.EndOfStream = True
                        Entrada.Close()
                        Exit Sub

                    Else
                        ' An error line is stored in Xmotivo together with the line after it, both
                        ' ending in CRLF, and ws_erro is set to 1.
                        If InStr(LinhaTexto, "ERRO") <> 0 Then
                            Xmotivo = LinhaTexto & Chr(13) + Chr(10)
                            LinhaTexto = Entrada.ReadLine
                            Xmotivo = Xmotivo & LinhaTexto & Chr(13) + Chr(10)
                            ws_erro = 1
                            Entrada.Close()
                            Exit Sub
                        Else

                            ' A query response is read to the end of the file. ChNFe and NProt
                            ' keep everything after their six-character prefix instead of a fixed
                            ' 15 characters.
                            If InStr(LinhaTexto, "[CONSULTA]") <> 0 Then
                                '----------------------------------------------------------

                                Do
                                    LinhaTexto = Entrada.ReadLine
                                    If InStr(LinhaTexto, "CStat") <> 0 Then
                                        status = Mid(LinhaTexto, 7, 3)
                                    End If
                                    If InStr(LinhaTexto, "XMotivo") <> 0 Then
                                        Xmotivo = Mid(LinhaTexto, 9, Len(LinhaTexto))
                                    End If
                                    If InStr(LinhaTexto, "NProt") <> 0 Then
                                        protocolo = Mid(LinhaTexto, 7, Len(LinhaTexto))
                                    End If
                                    If InStr(LinhaTexto, "ChNFe") <> 0 Then
                                        Chave = Mid(LinhaTexto, 7, Len(LinhaTexto))
                                    End If

                                Loop Until Entrada.EndOfStream = True
                                Entrada.Close()
                                Exit Sub
                            Else
                                ' For a cancellation, ws_ok becomes True on any line containing
                                ' "OK" or on CStat 135. The tpEvento and xEvento lines are
                                ' appended to Xmotivo, and xEvento ends the parse.
                                If InStr(LinhaTexto, "[CANCELAMENTO]") <> 0 Then
                                    '----------------------------------------------------------

                                    Do
                                        LinhaTexto = Entrada.ReadLine
                                        If InStr(LinhaTexto, "OK") <> 0 Then
                                            ws_ok = True
                                        End If
                                        If InStr(LinhaTexto, "CStat") <> 0 Then
                                            status = Mid(LinhaTexto, 7, 3)
                                            If status = "135" Then
                                                ws_ok = True
                                            End If
                                        End If
                                        If InStr(LinhaTexto, "XMotivo") <> 0 Then
                                            Xmotivo = Mid(LinhaTexto, 9, Len(LinhaTexto))
                                        End If
                                        If InStr(LinhaTexto, "NProt") <> 0 Then
                                            protocolo = Mid(LinhaTexto, 7, 15)
                                        End If
                                        If InStr(LinhaTexto, "tpEvento") <> 0 Then
                                            Xmotivo = Xmotivo & " " & LinhaTexto
                                        End If
                                        If InStr(LinhaTexto, "xEvento") <> 0 Then
                                            Xmotivo = Xmotivo & " " & LinhaTexto
                                            Entrada.Close()
                                            Exit Sub
                                        End If


                                    Loop Until Entrada.EndOfStream = True
                                    Entrada.Close()
                                    Exit Sub
                                Else

                                    If InStr(LinhaTexto, "OK") <> 0 Then
                                        ' Only this exact OK line followed directly by an
                                        ' [INUTILIZACAO] header gets the section parse, which uses
                                        ' the same rules as cancellation. Otherwise the line falls
                                        ' through to the checks below.
                                        If LinhaTexto = "OK: Inutilizacao de numero homologado" Then
                                            LinhaTexto = Entrada.ReadLine
                                            If InStr(LinhaTexto, "[INUTILIZACAO]") <> 0 Then
                                                '----------------------------------------------------------

                                                Do
                                                    LinhaTexto = Entrada.ReadLine
                                                    If InStr(LinhaTexto, "OK") <> 0 Then
                                                        ws_ok = True
                                                    End If
                                                    If InStr(LinhaTexto, "CStat") <> 0 Then
                                                        status = Mid(LinhaTexto, 7, 3)
                                                        If status = "135" Then
                                                            ws_ok = True
                                                        End If
                                                    End If
                                                    If InStr(LinhaTexto, "XMotivo") <> 0 Then
                                                        Xmotivo = Mid(LinhaTexto, 9, Len(LinhaTexto))
                                                    End If
                                                    If InStr(LinhaTexto, "NProt") <> 0 Then
                                                        protocolo = Mid(LinhaTexto, 7, 15)
                                                    End If
                                                    If InStr(LinhaTexto, "tpEvento") <> 0 Then
                                                        Xmotivo = Xmotivo & " " & LinhaTexto
                                                    End If
                                                    If InStr(LinhaTexto, "xEvento") <> 0 Then
                                                        Xmotivo = Xmotivo & " " & LinhaTexto
                                                        Entrada.Close()
                                                        Exit Sub
                                                    End If
                                                Loop Until Entrada.EndOfStream = True
                                                Entrada.Close()
                                                Exit Sub
                                            End If
                                        End If
                                    End If

                                    ' The event section appends each XMotivo to the existing
                                    ' Xmotivo instead of replacing it, so text left from an
                                    ' earlier parse stays at the front.
                                    If InStr(LinhaTexto, "[EVENTO001]") <> 0 Then
                                        '----------------------------------------------------------
                                        Do
                                            LinhaTexto = Entrada.ReadLine
                                            If InStr(LinhaTexto, "OK") <> 0 Then
                                                ws_ok = True
                                            End If
                                            If InStr(LinhaTexto, "CStat") <> 0 Then
                                                status = Mid(LinhaTexto, 7, 3)
                                                If status = "135" Then
                                                    ws_ok = True
                                                End If
                                            End If
                                            If InStr(LinhaTexto, "XMotivo") <> 0 Then
                                                Xmotivo = Xmotivo & " " & Mid(LinhaTexto, 9, Len(LinhaTexto))
                                            End If
                                            If InStr(LinhaTexto, "NProt") <> 0 Then
                                                protocolo = Mid(LinhaTexto, 7, 15)
                                            End If
                                            If InStr(LinhaTexto, "tpEvento") <> 0 Then
                                                Xmotivo = Xmotivo & " " & LinhaTexto
                                            End If
                                            If InStr(LinhaTexto, "xEvento") <> 0 Then
                                                Xmotivo = Xmotivo & " " & LinhaTexto
                                                Entrada.Close()
                                                Exit Sub
                                            End If
                                        Loop Until Entrada.EndOfStream = True
                                        Entrada.Close()
                                        Exit Sub
                                        '------------------------------------------------------------------------------

                                    Else
                                        ' The DPEC section is parsed only when ws_função is
                                        ' "EnviarDpec". Here CStat 124 counts as success, ID gives
                                        ' the protocol, nRegDPEC gives the receipt and the
                                        ' registration time is appended to Xmotivo after " Em: ".
                                        If ws_função = "EnviarDpec" Then
                                            If InStr(LinhaTexto, "[DPEC]") <> 0 Then
                                                '----------------------------------------------------------
                                                Do
                                                    LinhaTexto = Entrada.ReadLine
                                                    If InStr(LinhaTexto, "OK") <> 0 Then
                                                        ws_ok = True
                                                    End If
                                                    If InStr(LinhaTexto, "CStat") <> 0 Then
                                                        status = Mid(LinhaTexto, 7, 3)
                                                        If status = "124" Then
                                                            ws_ok = True
                                                        End If
                                                    End If
                                                    If InStr(LinhaTexto, "ID") <> 0 Then
                                                        protocolo = Mid(LinhaTexto, 4, Len(LinhaTexto)) & " "
                                                    End If
                                                    If InStr(LinhaTexto, "XMotivo") <> 0 Then
                                                        Xmotivo = Xmotivo & " " & Mid(LinhaTexto, 9, Len(LinhaTexto)) & " Em: "
                                                    End If
                                                    If InStr(LinhaTexto, "nRegDPEC") <> 0 Then
                                                        recibo = Mid(LinhaTexto, 10, Len(LinhaTexto))
                                                    End If
                                                    If InStr(LinhaTexto, "DhRegDPEC") <> 0 Then
                                                        Xmotivo = Xmotivo & " " & Mid(LinhaTexto, 11, Len(LinhaTexto))
                                                    End If


                                                Loop Until Entrada.EndOfStream = True
                                                Entrada.Close()
                                                Exit Sub
                                                '------------------------------------------------------------------------------
                                            End If
                                        End If
                                        ' Any other line containing "OK" marks success and becomes
                                        ' the whole Xmotivo, and the scan continues with the next
                                        ' line.
                                        If InStr(LinhaTexto, "OK") <> 0 Then
                                            ws_ok = True
                                            Xmotivo = LinhaTexto
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If Entrada.EndOfStream = True Then
                        Entrada.Close()
                        Exit Sub
                    End If
                    LinhaTexto = Entrada.ReadLine
                Loop

            Else
                MsgBox("Arquivo Não Encontrado.")
                If Entrada IsNot Nothing Then
                    Entrada.Close()
                End If
            End If

        End Sub

        ''' <summary>
        ''' Parses a correction-event response. An error on the first line or any later line sets
        ''' ws_erro to 1. Otherwise the file is scanned for the section numbered by PróximoEvento,
        ''' and that section is read to the end of the file.
        ''' </summary>
        Public Shared Sub LerLinhaCorreção(ByVal NomeArquivo As String)
            'Ler linha específica em um arquivo Texto

            Dim Entrada As IO.StreamReader
            Dim LinhaTexto As String

            If IO.File.Exists(NomeArquivo) Then
                Contador = 0
                Entrada = New IO.StreamReader(NomeArquivo)
                LinhaTexto = Entrada.ReadLine
                If InStr(LinhaTexto, "ERRO") <> 0 Then
                    Xmotivo = LinhaTexto & Chr(13) + Chr(10)
                    ws_erro = 1
                    Entrada.Close()
                    Exit Sub
                Else
                    Do

                        If Entrada.EndOfStream = True Then
                            ' The end-of-file check runs before the current line is examined, so
                            ' reaching the end without finding the target section sets ws_erro to
                            ' 1.
                            ws_erro = 1
                            Entrada.Close()
                            Exit Sub
                        Else
                            If InStr(LinhaTexto, "ERRO") <> 0 Then
                                Xmotivo = LinhaTexto & Chr(13) + Chr(10)
                                LinhaTexto = Entrada.ReadLine
                                Xmotivo = Xmotivo & LinhaTexto & Chr(13) + Chr(10)
                                ws_erro = 1
                                Entrada.Close()
                                Exit Sub
                            Else

                                ' PróximoEvento is parsed as an integer and padded to three
                                ' digits, so "2" looks for "[EVENTO002]". Non-numeric text makes
                                ' Integer.Parse throw.
                                If InStr(LinhaTexto, "[EVENTO" & Format(Integer.Parse(PróximoEvento), "000") & "]") <> 0 Then


                                    '----------------------------------------------------------
                                    Do
                                        LinhaTexto = Entrada.ReadLine
                                        ' These keys are matched with lowercase first letters
                                        ' (cStat, xMotivo, nProt), while LerLinhalog uses CStat,
                                        ' XMotivo and NProt.
                                        If InStr(LinhaTexto, "cStat") <> 0 Then
                                            status = Mid(LinhaTexto, 7, 3)
                                            If status = "135" Then
                                                ws_ok = True
                                            End If
                                        End If
                                        If InStr(LinhaTexto, "xMotivo") <> 0 Then
                                            ' A reason containing "Rejeição" replaces Xmotivo with
                                            ' the whole line and clears ws_ok, even if a 135
                                            ' status was seen earlier in the section.
                                            If InStr(LinhaTexto, "Rejeição") <> 0 Then
                                                Xmotivo = LinhaTexto
                                                ws_ok = False
                                            End If
                                            DescricaoEvento = Mid(LinhaTexto, 9, Len(LinhaTexto)) & " "

                                        End If
                                        If InStr(LinhaTexto, "nProt") <> 0 Then
                                            protocolo = Mid(LinhaTexto, 7, 15)
                                        End If
                                        If InStr(LinhaTexto, "tpEvento") <> 0 Then
                                            CodigoEvento = Mid(LinhaTexto, 10, Len(LinhaTexto))
                                        End If
                                        If InStr(LinhaTexto, "xEvento") <> 0 Then
                                            ' DescricaoEvento is the reason text, a space, " - "
                                            ' and the event name, so "xMotivo=Evento registrado"
                                            ' followed by "xEvento=Carta" gives "Evento registrado
                                            ' - Carta". If xEvento comes before xMotivo, the later
                                            ' xMotivo line overwrites it.
                                            DescricaoEvento = DescricaoEvento & " - " & Mid(LinhaTexto, 9, Len(LinhaTexto))
                                        End If
                                        If InStr(LinhaTexto, "dhRegEvento") <> 0 Then
                                            DataRegistro = Mid(LinhaTexto, 13, Len(LinhaTexto))
                                        End If

                                    Loop Until Entrada.EndOfStream = True
                                    Entrada.Close()
                                    Exit Sub
                                    '------------------------------------------------------------------------------

                                Else
                                    If Entrada.EndOfStream = True Then
                                        Entrada.Close()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If

                        LinhaTexto = Entrada.ReadLine
                    Loop

                End If

            Else
                MsgBox("Arquivo Não Encontrado.")
                If Entrada IsNot Nothing Then
                    Entrada.Close()
                End If
            End If

        End Sub

    End Class

    Public Class MeuLogObs

        Const Defaultlogfile As String = ""

        ''' <summary>
        ''' Appends to the file if it exists, creates it if only its folder exists, and otherwise
        ''' appends to Pedidositelog.dat under App_Path().
        ''' </summary>
        Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
            Dim logfile As StreamWriter

            Try
                If IO.File.Exists(nomearquivo) Then 'achou o arquivo?
                    logfile = File.AppendText(nomearquivo)
                ElseIf IO.Directory.Exists(IO.Path.GetDirectoryName(nomearquivo)) Then
                    logfile = File.CreateText(nomearquivo)
                Else
                    logfile = File.AppendText(App_Path() & "Pedidositelog.dat") 'grava no arquivo padrão
                End If

                Try
                    logfile.WriteLine(msg)
                    logfile.Flush()
                Finally
                    ' The writer is closed in Finally, so a failed WriteLine still releases the
                    ' file before the outer handler logs the error.
                    logfile.Close()
                End Try
            Catch ex As Exception                                                        'ou, não achou nem o arquivo nem o caminho?
                ' MeuLog here is the nested class below, so the failure note goes to the same
                ' Pedidositelog.dat fallback.
                MeuLog.log(Now & " - Erro Abrindo Arquivo Log. ", App_Path() & "Pedidositelog.dat") 'grava no arquivo padrão
            End Try
        End Sub

    End Class


    Public Class LogSefaz

        Const Defaultlogfile As String = ""
        Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
            Dim logfile As StreamWriter

            Try
                ' CreateText replaces any existing file, so after each call the file holds only
                ' this message.
                logfile = File.CreateText(nomearquivo)
                logfile.WriteLine(msg)
                logfile.Flush()
                logfile.Close()
            Catch ex As Exception 'ou, não achou nem o arquivo nem o caminho?
                ' Errors are written through MeuLog to Sefaz.dat under App_Path().
                MeuLog.log(Now & " - Erro Abrindo Arquivo Texto Sefaz. ", App_Path() & "Sefaz.dat") 'grava no arquivo padrão
            End Try
        End Sub
    End Class
    'Limpar Log
    Public Class LimparLog

        ''' <summary>
        ''' Deletes the file if it exists and ignores any error. This method and logEvento behave
        ''' the same.
        ''' </summary>
        Public Shared Sub log(ByVal NomeArquivo As String)

            Try
                If IO.File.Exists(NomeArquivo) Then 'achou o arquivo?
                    IO.File.Delete(NomeArquivo)
                End If

            Catch ex As Exception 'ou, não achou nem o arquivo nem o caminho?
            End Try
        End Sub

        ''' <summary>
        ''' The form calls this before each request and after successful queries, so the polling
        ''' loops only ever see a response written for the current request.
        ''' </summary>
        Public Shared Sub logEvento(ByVal NomeArquivo As String)

            Try
                If IO.File.Exists(NomeArquivo) Then 'achou o arquivo?
                    IO.File.Delete(NomeArquivo)
                End If

            Catch ex As Exception 'ou, não achou nem o arquivo nem o caminho?
            End Try
        End Sub
    End Class


    Public Class MeuLog

        ''' <summary>
        ''' Fallback file used when neither the target file nor its folder exists.
        ''' </summary>
        Const Defaultlogfile As String = "c:\log\log.dat"

        ''' <summary>
        ''' Same file choice as MeuLogObs, but nothing here catches I/O errors, so a failure to open
        ''' or write propagates to the caller.
        ''' </summary>
        Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
            Dim logfile As StreamWriter
            If IO.File.Exists(nomearquivo) Then 'achou o arquivo?
                logfile = File.AppendText(nomearquivo)
            ElseIf IO.Directory.Exists(IO.Path.GetDirectoryName(nomearquivo)) Then
                logfile = File.CreateText(nomearquivo)
            Else
                logfile = File.AppendText(Defaultlogfile) 'grava no arquivo padrão
            End If

            logfile.WriteLine(msg)
            logfile.Flush()
            logfile.Close()

        End Sub


    End Class

End Class
