' Handles the function-key shortcuts of the invoice search form. Each key acts on the note
' selected in DataGridViewProcuraProduto or on the event rows in DataGridView1. Several keys talk
' to an external NF-e monitor through files: the output folder PathSaiNfe is cleared, a command is
' written into PathEntNfe with MeuLog.log, and then the code sleeps and polls PathSaiNfe until a
' reply file appears. Database work uses shared connection, command and reader fields, so each
' branch opens its own connection and closes it before leaving. Imprimir_Evento prints a CAN or
' CCE event either directly through GerarPdfNFe or through the monitor, depending on the NFeDireto
' setting.
Imports System.IO

Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dispatches on e.KeyCode from F2 to F12. Any other key falls through every branch and does
    ''' nothing.
    ''' </summary>
    Private Sub procuraprodutos_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.F2) Then 'consulta cnpj
            ' F2, F4 and F8 all read SelectedRows(0), so each first stops when no note row is
            ' selected.
            If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
                MsgBox("Favor Selecionar Nota Fiscal.", vbCritical)
                Exit Sub
            Else


                ' A new connection is stored in the shared ConexaoGarmevio on every call, so the
                ' State check only matters if the constructor left it open.
                ConexaoGarmevio = New OleDb.OleDbConnection(ConnectionString)
                If ConexaoGarmevio.State = ConnectionState.Closed Then ConexaoGarmevio.Open()

                MySql = "select * from Clientes where codigocliente = ?"

                cmd = New OleDb.OleDbCommand(MySql, ConexaoGarmevio)
                ' OleDb binds "?" placeholders by position, so the parameter name is not what
                ' links it to the query. Only the order of Add calls matters.
                cmd.Parameters.AddWithValue("@codigocliente", DataGridViewProcuraProduto.SelectedRows(0).Cells("cliente").Value)
                ' A CommandTimeout of 0 lets the query wait with no time limit.
                cmd.CommandTimeout = 0
                MyDrCliente = cmd.ExecuteReader()

                Try
                    ' Only the first client row returned is used. If none is found, the reader and
                    ' connection are closed before leaving.
                    If MyDrCliente.Read() Then
                    Else
                        MsgBox("Cliente Não Encontrado.")
                        MyDrCliente.Close()
                        ConexaoGarmevio.Close()
                        Exit Sub
                    End If
                Catch ex As Exception
                    MsgBox("Erro Durante Leitura de Clientes." & Err.Description)
                End Try


                ' Records in the shared ws_função which monitor request is now pending.
                ws_função = "ConsultaCNPJ"

                ' The output folder is cleared before the command is written, so a leftover reply
                ' cannot end the wait loop below at once.
                LimparLog.logEvento(PathSaiNfe) 'limpa pasta de saida do nfe monitor 
                ' cgccpf is read from the reader here, before the reader is closed on the next
                ' line. Swapping these two lines would lose the value.
                MeuLog.log("CNPJ.consultar(" & MyDrCliente!cgccpf & ")", PathEntNfe)
                MyDrCliente.Close()
                ConexaoGarmevio.Close()

                Threading.Thread.Sleep(1000)

                ' Polls once a second until Dir finds something at PathSaiNfe, asking every 30
                ' seconds whether to keep waiting.
                Dim espera As Integer = 0
                Do Until Dir(PathSaiNfe) <> ""
                    Threading.Thread.Sleep(1000)
                    espera += 1
                    ' Worked example: the prompt appears when espera reaches 30, 60, 90 and so on,
                    ' about every 30 seconds. Answering No leaves without reading the reply, and
                    ' the file stays in PathSaiNfe until the next clearing.
                    If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                Loop

                ' Gives the reply file one more second before LerLog.log reads it.
                Threading.Thread.Sleep(1000)

                LerLog.log(ws_nota, PathSaiNfe)

                ' Xmotivo is shown only when ws_ok is True after the reply has been read.
                If ws_ok = True Then
                    MsgBox(Xmotivo)
                End If
            End If
        ElseIf e.KeyCode = Keys.F3 Then
            FrmNfeDistribuição.Show()
        ElseIf (e.KeyCode = Keys.F4) Then 'Consulta Status
            If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
                MsgBox("Favor Selecionar Nota Fiscal.", vbCritical)
                Exit Sub
            Else
                ' IsDBNull is tested first so Trim never receives DBNull. A null status skips the
                ' block check and goes straight to the confirmation.
                If (IsDBNull(DataGridViewProcuraProduto.SelectedRows(0).Cells("status").Value)) <> True Then 'tratamento para quando nula
                    ' Both conditions must match. A status of 100 with any other motivo text is
                    ' not blocked.
                    If Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("status").Value) = "100" And Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("motivo").Value) = "Autorizado o uso da NF-e" Then
                        MsgBox("Nota Já Autorizada.", vbCritical)
                        Exit Sub
                    End If
                End If

                If MsgBox("Atenção! Somente Utilizar esta Opção para Notas Rejeitadas, Confirma?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then 'consulta de nfe
                    ConexaoGarmevio = New OleDb.OleDbConnection(ConnectionString)
                    If ConexaoGarmevio.State = ConnectionState.Closed Then ConexaoGarmevio.Open()

                    ' Clears the four NF-e return fields of the invoice with this número. Rows
                    ' whose natureza is NFC-e are left untouched.
                    MySql = "update fatura set recibo=null,chave=null,status=null ,motivo=null where número = ? and natureza <> 'NFC-e' "
                    Try
                        cmd = New OleDb.OleDbCommand(MySql, ConexaoGarmevio)
                        ' Convert.ToString turns a DBNull cell into an empty string, so the
                        ' parameter is never null.
                        cmd.Parameters.AddWithValue("@numero", Convert.ToString(DataGridViewProcuraProduto.SelectedRows(0).Cells("número").Value))
                        cmd.ExecuteNonQuery()
                        ' The grid cells are blanked by hand so the row matches the database
                        ' without a new query. Because they hold "" and not DBNull, a second F4
                        ' passes the null test and the "100" comparison fails, so the reset is
                        ' allowed again.
                        DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value = ""
                        DataGridViewProcuraProduto.SelectedRows(0).Cells("recibo").Value = ""
                        DataGridViewProcuraProduto.SelectedRows(0).Cells("status").Value = ""
                        DataGridViewProcuraProduto.SelectedRows(0).Cells("motivo").Value = ""
                        MsgBox("Registro Atualizado.")
                    Catch ex As Exception
                        MsgBox("Erro Durante Atualização da NFe: " & DataGridViewProcuraProduto.SelectedRows(0).Cells("número").Value & " = " & Err.Description)
                    Finally
                        ConexaoGarmevio.Close()
                    End Try
                End If
            End If
        ElseIf e.KeyCode = Keys.F5 Then
            ' F5 and F6 just open the response and PDF folders in Explorer.
            Shell("explorer " & PathResposta, vbNormalFocus) 'abre diretório 

        ElseIf e.KeyCode = Keys.F6 Then
            Shell("explorer " & PathPDF, vbNormalFocus) 'abre diretório 

        ElseIf e.KeyCode = Keys.F7 Then 'consulta de inutilização
            ConexaoNfe = New OleDb.OleDbConnection(ConnectionStringNfe)
            If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()
            Try
                ' Loads only the 'INU' occurrences from the NF-e database, newest DataOcorrencia
                ' first.
                MySql = " select NúmerodaNota as Nota, TipoEvento as Tipo, SeqEvento as Seq,DataOcorrencia as Data,Ocorrencia,CodigoEvento as Evento, Protocolo,Status,DescricaoEvento " &
                             " from Ocorrencias " &
                             " where tipoevento ='INU' order by DataOcorrencia desc,tipoevento,seqevento desc "

                cmd = New OleDb.OleDbCommand(MySql, ConexaoNfe)
                ' With CloseConnection, closing MyDR also closes ConexaoNfe. Read is only used to
                ' test whether any row exists.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read() Then
                    ' The rows are loaded again through a DataAdapter with the same SQL into table
                    ' "ocorrencias", which becomes the grid's data source.
                    da = New OleDb.OleDbDataAdapter(MySql, ConexaoNfe)
                    ds = New DataSet()
                    da.Fill(ds, "ocorrencias")
                    DataGridView1.DataSource = ds.Tables("ocorrencias")
                    With DataGridView1.RowTemplate
                        .Height = 30
                        .MinimumHeight = 30
                    End With
                    ' The column widths below index the grid by position, so they rely on the
                    ' nine-column order of the SELECT. Adding or reordering fields there shifts
                    ' them.
                    DataGridView1.GridColor = Color.Red
                    DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
                    DataGridView1.BackgroundColor = Color.LightGray
                    DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
                    DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
                    DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                    DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    DataGridView1.AllowUserToResizeColumns = False

                    ' Alternating Row Colors
                    DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
                    DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

                    'formata colunas
                    DataGridView1.Columns(0).Width = 60 'numero
                    DataGridView1.Columns(1).Width = 50 'tipo
                    DataGridView1.Columns(2).Width = 50 'seq
                    DataGridView1.Columns(3).Width = 70 'data
                    DataGridView1.Columns(4).Width = 300 'ocorrencia
                    DataGridView1.Columns(5).Width = 50 'evento
                    DataGridView1.Columns(6).Width = 100 'protocolo
                    DataGridView1.Columns(7).Width = 50 'status
                    DataGridView1.Columns(8).Width = 300 'descricao 

                Else
                    ' With no INU rows, the columns are removed so the grid shows nothing from an
                    ' earlier load.
                    DataGridView1.Columns.Clear()
                End If
            Catch ex As Exception
                MsgBox("erro: " & Err.Description)
            Finally
                ' MyDR is checked for Nothing, then closed. ConexaoNfe.Close is still called, and
                ' closing an already closed OleDb connection does not raise an error.
                If MyDR IsNot Nothing Then MyDR.Close()
                ConexaoNfe.Close()
            End Try
        ElseIf e.KeyCode = Keys.F8 Then
            If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
                MsgBox("Favor Selecionar Nota Fiscal.", vbCritical)
                Exit Sub
            End If
            ' The selected note number goes into the shared ws_nota before the modal payment form
            ' opens.
            ws_nota = (DataGridViewProcuraProduto.SelectedRows(0).Cells("número").Value.ToString)
            FrmPagamernto.ShowDialog()
        ElseIf e.KeyCode = Keys.F9 Then
            FrmGNRE.ShowDialog()
        ElseIf e.KeyCode = Keys.F10 Then
            SalvarPDFeXML()
        ElseIf e.KeyCode = Keys.F11 Then 'Recria Tabela Ocorrencia
            If MsgBox("Deseja Recriar Tabela Ocorrência em NFe01.mdb, Confirma?", vbYesNo) = vbYes Then

                ConexaoNfe = New OleDb.OleDbConnection(ConnectionStringNfe)
                If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()

                Try
                    MySql = "CREATE TABLE Ocorrencias ( " &
                        "NúmeroDaNota Char(8) Null," &
                        "Contador autoincrement," &
                        "TipoEvento Char(3) Null," &
                        "NúmeroEvento Char(3) Null," &
                        "SeqEvento Char(3) Null," &
                        "DataOcorrencia SmallDateTime Null,"
                    ' Contador is an autoincrement field, and the primary key combines it with
                    ' NúmeroDaNota.
                    MySql += "Ocorrencia Text Null, DataRegistro SmallDateTime Null,CodigoEvento char(6),Protocolo nvarchar,Status char(3),DescricaoEvento nvarchar, CONSTRAINT Ocorrencias Primary Key (contador,NúmeroDaNota))"

                    cmd = New OleDb.OleDbCommand(MySql, ConexaoNfe)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Criando Tabela Ocorrência em NFe01.mdb. " & Err.Description)
                Finally
                    ' Finally shows the completion message and closes the connection whether or
                    ' not CREATE TABLE succeeded, so an error message is followed by this one.
                    MsgBox("Operação Concluída.")
                    ConexaoNfe.Close()

                End Try
            End If
        ElseIf e.KeyCode = Keys.F12 Then ' Reiniciar Monitor
            ' limpa pasta de saida do NFe monitor se tiver resposta nao trabalhada
            LimparLog.logEvento(PathSaiNfe)

            ws_função = "Reiniciar"
            ' Sends the monitor its shutdown command. Unlike F2, no reply is polled.
            MeuLog.log("NFe.EncerrarMonitor()", PathEntNfe)

            ' A fixed three-second pause lets the monitor stop before the executable is started
            ' again.
            Threading.Thread.Sleep(3000)

            ' The executable is launched only if it exists under PathAcBrNfeMonitor. Otherwise the
            ' expected path is shown to the user.
            If File.Exists(PathAcBrNfeMonitor & "\ACBrMonitor.exe") = True Then
                Shell(PathAcBrNfeMonitor & "\ACBrMonitor.exe")
                MsgBox("Monitor reiniciado.", vbInformation)
            Else
                Me.Cursor = Cursors.Default
                MsgBox("Atenção! Monitor de NFe Não Encontrado em : " & PathAcBrNfeMonitor & "\ACBrMonitor.exe, Entrar em Contato com o Suporte.")
            End If

        End If
    End Sub


    ''' <summary>
    ''' Takes the access key from the selected note in DataGridViewProcuraProduto and the event type
    ''' and sequence from the selected row of DataGridView1, so both grids need a selected row.
    ''' </summary>
    Private Sub Imprimir_Evento()
        Dim nota As String

        ' The null test comes before the Trim check below, so Trim is never applied to DBNull.
        If (IsDBNull(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value)) = True Then
            MsgBox("Chave Inválida, Verificar.", vbCritical)
            Exit Sub
        End If

        If Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value) = "" Then
            MsgBox("Chave Inválida, Verificar.", vbCritical)
            Exit Sub
        End If

        ' Val turns a blank or non-numeric seq into 0, which is rejected. For example, " 2 " gives
        ' 2 and passes.
        If Val(Trim(DataGridView1.SelectedRows(0).Cells("seq").Value)) = 0 Then
            MsgBox("Evento Inválido.", vbCritical)
            Exit Sub
        End If

        nota = ""
        Dim pdfeventometodo As New GerarPdfNFe.GerarPDF
        If Trim(DataGridView1.SelectedRows(0).Cells("tipo").Value) = "CAN" Then
            ' When NFeDireto is "S", the PDF is made directly by GerarPDF using the
            ' ImpressoraDanfe setting, and nota carries neither seq nor an extension.
            If Fu_le_Meuini("notafiscal", "NFeDireto", 3).Trim.ToUpper = "S" Then
                nota = "110111" & Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value) & "-procEventoNFe"
                pdfeventometodo.gerarPDFEvento(nota, True, False, Fu_le_Meuini("NotaFiscal", "ImpressoraDanfe", "900").Trim)
            Else
                ' Worked example: for key K and seq "1", nota becomes
                ' PathEvento\110111K1-procEventoNFe.xml. The CCE branch builds the same name with
                ' the 110110 prefix.
                nota = PathEvento & "\" & "110111" & Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value) & Trim(DataGridView1.SelectedRows(0).Cells("seq").Value) & "-procEventoNFe.xml"
            End If
        ElseIf Trim(DataGridView1.SelectedRows(0).Cells("tipo").Value) = "CCE" Then
            If Fu_le_Meuini("notafiscal", "NFeDireto", 3).Trim.ToUpper = "S" Then
                nota = "110110" & Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value) & "-procEventoNFe"
                pdfeventometodo.gerarPDFEvento(nota, True, False, Fu_le_Meuini("NotaFiscal", "ImpressoraDanfe", "900").Trim)
            Else
                nota = PathEvento & "\" & "110110" & Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value) & Trim(DataGridView1.SelectedRows(0).Cells("seq").Value) & "-procEventoNFe.xml"
            End If
        ElseIf Trim(DataGridView1.SelectedRows(0).Cells("tipo").Value) = "INU" Then
        End If


        ' The setting is read again. Only the monitor path continues past here, so the direct path
        ' ends after GerarPDF.
        If Fu_le_Meuini("notafiscal", "NFeDireto", 3).Trim.ToUpper <> "S" Then
            'visualizador do Acbrnfemonitor
            LimparLog.logEvento(PathSaiNfe)

            ' An INU event leaves nota empty, so it stops here, as does an XML file that is not
            ' found.
            If Dir(nota) = "" Or Trim(nota) = "" Then
                MsgBox("Evento Não Localizado na Pasta: " & nota, vbCritical)
                Exit Sub
            End If

            ' Asks the monitor to render the event XML named by nota.
            MeuLog.log("NFE.ImprimirEventoPDF(" & nota & ")", PathEntNfe)

            Dim espera As Integer = 0
            Do Until Dir(PathSaiNfe) <> ""
                Threading.Thread.Sleep(1000)
                espera += 1
                If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                    Exit Sub
                End If
            Loop

            ' Waits one more second after the reply appears before opening the PDF.
            Threading.Thread.Sleep(1000)

            Try
                If (Trim(DataGridView1.SelectedRows(0).Cells("tipo").Value) = "CAN") Then
                    ' The PDF is opened from PathPDF under the same name as the XML, with .pdf
                    ' instead of .xml.
                    Process.Start(PathPDF & "\" & "110111" & Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value) & Trim(DataGridView1.SelectedRows(0).Cells("seq").Value) & "-procEventoNFe.pdf")
                ElseIf Trim(DataGridView1.SelectedRows(0).Cells("tipo").Value) = "CCE" Then
                    Process.Start(PathPDF & "\" & "110110" & Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value) & Trim(DataGridView1.SelectedRows(0).Cells("seq").Value) & "-procEventoNFe.pdf")
                ElseIf Trim(DataGridView1.SelectedRows(0).Cells("tipo").Value) = "INU" Then

                End If
            Catch ex As Exception
                MsgBox("Erro: " & Err.Description & " - " & nota, vbCritical)
            End Try

            ' Resets the cursor only on the path that reaches the end of the monitor branch.
            Me.Cursor = Cursors.Default
        End If
    End Sub
End Class
