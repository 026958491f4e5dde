' Form handlers that talk to an NFe service through files and keep the local tables in step with
' its replies. Each request passes a command string to MeuLog.log with PathEntNfe, polls until a
' file exists at PathSaiNfe, and then calls LerLog.log; the results are read back from shared
' fields such as ws_ok, Xmotivo, Status, Chave and Protocolo. The status check only shows the
' reply. The invoice query also writes the reply back to fatura, records a numbered 'CON'
' occurrence and refreshes the selected grid row. VerificarNfe01 copies an invoice's issue data
' into the Nfe table, inserting or updating by number.
Imports System.Data.OleDb
Imports System.Threading
Partial Public Class NfeDireto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' End stops the whole process at once, without raising the form's closing events.
    ''' </summary>
    Private Sub Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sair.Click
        End
    End Sub

    Private Sub BtnStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStatus.Click
        ' Resetting ws_ok stops a success left over from an earlier call from being reported for
        ' this one.
        ws_ok = False
        ws_função = "Status"
        LimparLog.logEvento(PathSaiNfe)
        ' The command text goes out with the request path; the loop below only waits for something
        ' to exist at the response path.
        MeuLog.log("NFE.STATUSSERVICO", PathEntNfe)

        ' Waits on the UI thread, checking once a second for the response file and asking every
        ' 30 seconds whether to keep waiting.
        Dim espera As Integer = 0
        Do While Dir(PathSaiNfe) = ""
            Thread.Sleep(1000)
            espera += 1
            ' espera counts seconds, so the prompt appears at 30, 60, 90 and so on; AndAlso keeps
            ' the dialog from opening on other seconds. Answering No returns without reading any
            ' reply.
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Sub
            End If
        Loop
        ' The extra second after the file appears gives it time to be fully written before it is
        ' read.
        Thread.Sleep(1000)
        ' Results come back only through shared fields, which is why the code below reads ws_ok
        ' and Xmotivo instead of a return value.
        LerLog.log(ws_nota, PathSaiNfe)

        If ws_ok = True Then
            MsgBox(Xmotivo)
        Else
            MsgBox("Erro: " & Xmotivo)
        End If

    End Sub

    Private Sub Consultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Consultar.Click

        ' Throws when no grid row is selected. ws_nota keys the lookup and every later update.
        ws_nota = Trim(DataGridView1.SelectedRows.Item(0).Cells("número").Value.ToString)

        Me.Cursor = Cursors.WaitCursor

        ' Fatura is a form field, and its Chave is compared again once the reply has been read.
        Fatura = Me.OFatura.ConsultarFaturaPorNúmero(ws_nota)

        If Fatura Is Nothing Then
            MsgBox("Nota Fiscal Não Encontrada.")
            Exit Sub
        End If
        ' A missing or blank access key stops here, before any request is written.
        If Fatura.Chave Is Nothing Or Trim(Fatura.Chave) = "" Then
            MsgBox("Chave NFe Inválida.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Consulta = True
        mensagem = ""
        ws_função = "Consultar"
        LimparLog.logEvento(PathSaiNfe)
        MeuLog.log("NFE.ConsultarNfe(" & Fatura.Chave & ")", PathEntNfe)

        Dim espera As Integer = 0
        Do While Dir(PathSaiNfe) = ""
            Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                ' WaitCursor was set before the lookup, so it is restored before leaving.
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Loop
        Thread.Sleep(1000)
        LerLog.log(ws_nota, PathSaiNfe)

        Me.Cursor = Cursors.Default
        If ws_ok = True Then
            MsgBox(Xmotivo & " Protocolo: " & Protocolo)
        Else
            MsgBox("Erro: " & Xmotivo)
        End If

        If IsDBNull(Fatura.Chave) = False Then
            ' fatura is updated only when Status is "100" and the returned key equals the
            ' invoice's trimmed key, so a reply for another note is never written back.
            If Status = "100" And Trim(Fatura.Chave) = Chave Then
                ConexaoGarmevio = New OleDbConnection(connectionStringGarmevio)
                If ConexaoGarmevio.State = ConnectionState.Closed Then
                    ConexaoGarmevio.Open()
                End If
                Try
                    ' OleDb binds ? markers by position, so the AddWithValue calls must keep this
                    ' order; their names are ignored. If(x, "") turns Nothing into an empty
                    ' string.
                    mysql = " update fatura set Protocolo =?,Motivo=?,Status=?" & _
                         " where número =?"
                    cmd = New OleDbCommand(mysql, ConexaoGarmevio)
                    cmd.Parameters.AddWithValue("@Protocolo", If(Protocolo, ""))
                    cmd.Parameters.AddWithValue("@Motivo", If(Xmotivo, ""))
                    cmd.Parameters.AddWithValue("@Status", If(Status, ""))
                    cmd.Parameters.AddWithValue("@Numero", If(ws_nota, ""))
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' A failed update is only appended to the Obs text box; the rest of the
                    ' handler still runs.
                    Obs.Text += "Erro Atualizando Informações em Fatura: " & Err.Description & vbCrLf
                End Try
            End If
        End If

        If ws_ok = True Then
            Dim OOcorrenciasNfe As New Model.OcorrenciasNfe
            Dim NOcorrenciasNfe As New BLL.OcorrenciasNfe
            Dim Ocorrencias As New List(Of Model.OcorrenciasNfe)
            ' The next number is the count of earlier 'CON' occurrences plus one: two existing
            ' give "003", and Nothing gives "001".
            Ocorrencias = NOcorrenciasNfe.ConsultarOcorrenciaPorNotaEvento(ws_nota, "CON")
            If Ocorrencias Is Nothing Then
                PróximoEvento = "001"
            Else
                PróximoEvento = Format(Integer.Parse(CStr(Ocorrencias.Count + 1)), "000")
            End If

            ConexaoNfe = New OleDbConnection(ConnectionStringNfe)
            If ConexaoNfe.State = ConnectionState.Closed Then
                ConexaoNfe.Open()
            End If

            Try

                mysql = " insert into ocorrencias(númerodanota,tipoevento,númeroevento,seqevento,DataOcorrencia,Ocorrencia,DataRegistro,CodigoEvento,Protocolo,Status,DescricaoEvento) values "
                ' The same number is written twice, with three digits in númeroevento and at least
                ' two in seqevento: 7 becomes '007' and '07'. Today is written into the SQL as
                ' text.
                mysql = mysql & "(?," & "'CON'" & ",'" & Format(Integer.Parse(PróximoEvento), "000") & "','" & Format(Integer.Parse(PróximoEvento), "00") & "','"
                mysql = mysql & Today & "',' ','" & Today & "','CON',?,?,?)"

                cmd = New OleDbCommand(mysql, ConexaoNfe)
                cmd.Parameters.AddWithValue("@Nota", If(ws_nota, ""))
                cmd.Parameters.AddWithValue("@Protocolo", If(Protocolo, ""))
                cmd.Parameters.AddWithValue("@Status", If(Status, ""))
                cmd.Parameters.AddWithValue("@Descricao", If(Xmotivo, ""))
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Durante Gravação da Última Ocorrência: " & Err.Description)
            Finally
                ' The completion message shows even after an insert error.
                MsgBox("Operação Concluída.")
            End Try


            ConexaoNfe.Close()
        End If

        ' The grid row shows the reply's values whether or not ws_ok is set.
        DataGridView1.SelectedRows.Item(0).Cells("status").Value = Status
        DataGridView1.SelectedRows.Item(0).Cells("Motivo").Value = Xmotivo
        DataGridView1.SelectedRows.Item(0).Cells("Protocolo").Value = Protocolo
        Me.Cursor = Cursors.Default
        ConexaoGarmevio.Close()
    End Sub

    ''' <summary>
    ''' Logs to LogNfe.dat and Obs. If the invoice exists, it reads Nfe by number to choose between
    ''' an insert and an update, then runs the chosen statement in Finally on a new connection.
    ''' </summary>
    Public Sub VerificarNfe01(ByVal Nota As String)
        MeuLogObs.log(Now & " - Atualizando NFE01: " & Nota, App_Path() & "LogNfe.dat")
        Dim OFatura As New BLL.Fatura
        Dim Fatura As New Model.Fatura
        Fatura = OFatura.ConsultarFaturaPorNúmero(Nota)
        If Fatura Is Nothing Then
            Obs.Text = Obs.Text + " - Fatura Não Localizada, Verificando NFe01: " & Nota & vbCrLf
            MeuLogObs.log(Now & " - Fatura Não Localizada, Verificando NFe01: " & Nota, App_Path() & "LogNfe.dat")
        Else
            ConexaoNfe = New OleDbConnection(ConnectionStringNfe)
            If ConexaoNfe.State = ConnectionState.Closed Then
                ConexaoNfe.Open()
            End If
            ' valores holds the positional parameters, in the same order as the ? markers in
            ' mysql.
            Dim valores As New List(Of Object) From {Nota}
            mysql = "select * from Nfe where " & _
                        "número =?"
            cmd = New OleDbCommand(mysql, ConexaoNfe)
            cmd.Parameters.AddWithValue("@Nota", If(Nota, ""))
            MydrNfe = cmd.ExecuteReader
            Try
                If MydrNfe.Read = False Then
                    mysql = " insert into nfe(número,série,emissao,totalprodutos,totalnota,cfop,chaveacesso) values(?" & _
                             ",'1','" & Fatura.Emissão & "','" & Fatura.TotalProdutos & "','" & Fatura.TotalNota & "',?,?)"
                    ' cfop takes the first four characters of Natureza, so "5102 - Venda" gives
                    ' "5102".
                    valores = New List(Of Object) From {Nota, Mid(Fatura.Natureza, 1, 4), Fatura.Chave}
                    Obs.Text = Obs.Text + " - Inserindo Informações da Nota: " & Nota & ",no Arquivo NFe01" & vbCrLf
                    MeuLogObs.log(Now & " - Inserindo Informações da Nota: " & Nota & ", no Arquivo NFe01 ", App_Path() & "LogNfe.dat")
                Else
                    mysql = " update nfe set número=?,emissao='" & Fatura.Emissão & "',totalprodutos='" & Fatura.TotalProdutos & "',totalnota='" & Fatura.TotalNota & "',cfop=?,chaveacesso=?" & _
                             " where número=?"
                    ' Nota appears twice, once for the SET and once for the WHERE, to match the
                    ' four markers.
                    valores = New List(Of Object) From {Nota, Mid(Fatura.Natureza, 1, 4), Fatura.Chave, Nota}
                    MeuLogObs.log(Now & " - Atualizando Informações da Nota: " & Nota & ", no Arquivo NFe01: ", App_Path() & "LogNfe.dat")
                End If
            Catch ex As Exception
                Obs.Text = Obs.Text + "Erro na Leitura de NFe01: " & Err.Description & vbCrLf
                MeuLogObs.log(Now & "Erro na Leitura de NFe01:" & Err.Description, App_Path() & "LogNfe.dat")
            Finally
                ' If reading failed, mysql and valores still hold the select and its single
                ' parameter, so that statement is what runs here.
                ConexaoNfe = New OleDbConnection(ConnectionStringNfe)
                If ConexaoNfe.State = ConnectionState.Closed Then
                    ConexaoNfe.Open()
                End If
                Try
                    cmd = New OleDbCommand(mysql, ConexaoNfe)
                    For Each valor As Object In valores
                        ' Every parameter is named "?", since only its position counts.
                        cmd.Parameters.AddWithValue("?", If(valor, ""))
                    Next
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Obs.Text = Obs.Text + " - Erro Durante Gravação da Nota: " & Nota & ", em NFe01: " & Err.Description & vbCrLf
                    MeuLogObs.log(Now & " - Erro Durante Gravação da Nota: " & Nota & ", em NFe01: " & Err.Description & " " & mysql, App_Path() & "LogNfe.dat")
                Finally
                End Try

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Delegates entirely to Exporta with the same note number.
    ''' </summary>
    Public Sub Gerar_Txt(ByVal Nota As String)
        Exporta(Nota)
    End Sub

End Class
