' Records a new event for the current electronic invoice in the Ocorrencias table, or edits an
' existing one, depending on NotaFiscalEletronica.TipoEvento. Button1 builds either an INSERT or
' an UPDATE into the shared MySql field. It collects the form values in placeholder order, then
' runs the statement through the shared connection and command. On success the form closes;
' Button2 closes it without saving.
Imports System.Data.OleDb


Public Class FrmEventos
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' OleDb binds parameters by position, not by name, so values must be added in the same
        ' order as the ? placeholders.
        Dim Valores As New List(Of Object)
        If NotaFiscalEletronica.TipoEvento = "Incluir" Then
            '--- Verifica sequencia 
            Dim DadosEvento As New Model.OcorrenciasNfe
            Dim NfeOcQuery As New BLL.OcorrenciasNfe
            Dim DadosEventos As New List(Of Model.OcorrenciasNfe)
            ' A result of Nothing means the invoice has no existing CCE events.
            DadosEventos = NfeOcQuery.ConsultarOcorrenciaPorNotaEvento(NotaFiscalEletronica.ws_nota, "CCE")
            '--- Monta INSERT 
            If DadosEventos Is Nothing And Val(Me.txtSeq.Text.Trim) > 1 Then
                MsgBox("Verificar sequência do evento.", MsgBoxStyle.Critical)
                Exit Sub
            ElseIf Not DadosEventos Is Nothing Then
                If Val(Me.txtSeq.Text.Trim) <= DadosEventos.Count Then
                    MsgBox("Verificar sequência do evento.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
            ElseIf Val(Me.txtSeq.Text.Trim) > 1 Then
                MsgBox("Verificar sequência do evento.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            NotaFiscalEletronica.MySql = " INSERT INTO Ocorrencias(NúmeroDaNota,TipoEvento,NúmeroEvento,SeqEvento,DataOcorrencia,Ocorrencia,DataRegistro,CodigoEvento,Protocolo,Status,DescricaoEvento)"
            ' Protocolo and Status are set to a literal space, leaving nine placeholders for the
            ' nine values below.
            NotaFiscalEletronica.MySql += "VALUES(?,?,?,?,?,?,?,?,' ',' ',?)"
            Valores.Add(NotaFiscalEletronica.ws_nota)
            ' The first three characters of the combo text serve as the event code; they are
            ' reused for CodigoEvento.
            Valores.Add(Mid(Me.ComboTipoEvento.Text, 1, 3))
            Valores.Add(Me.txtNumEvento.Text.Trim)
            Valores.Add(Me.txtSeq.Text.Trim)
            Valores.Add(FormatDateTime(Me.DataEvento.Value, DateFormat.ShortDate))
            Valores.Add(Me.txtDescrição.Text.Trim)
            ' DataRegistro stores the short date followed by a trailing space.
            Valores.Add(FormatDateTime(Me.DataEvento.Value, DateFormat.ShortDate) & " ")
            Valores.Add(Mid(Me.ComboTipoEvento.Text, 1, 3))
            Valores.Add(Me.txtDescrição.Text.Trim)
        Else
            '--- Monta Update 
            NotaFiscalEletronica.MySql = "Update Ocorrencias	SET "
            NotaFiscalEletronica.MySql += "SeqEvento = ?"
            NotaFiscalEletronica.MySql += ",DataOcorrencia = ?"
            NotaFiscalEletronica.MySql += ",Ocorrencia = ?"
            NotaFiscalEletronica.MySql += ",DescricaoEvento = ?"
            NotaFiscalEletronica.MySql += ",DataRegistro = ?"
            NotaFiscalEletronica.MySql += " WHERE númerodanota = ? and tipoEvento = ? and seqEvento = ?"
            ' The new SeqEvento is the same text used in the WHERE clause, so the sequence number
            ' itself never changes.
            Valores.Add(Me.txtSeq.Text.Trim)
            ' CStr keeps the time portion, unlike the short date used on insert.
            Valores.Add(CStr(Me.DataEvento.Value))
            Valores.Add(Me.txtDescrição.Text.Trim)
            Valores.Add(Me.txtDescrição.Text.Trim)
            Valores.Add(CStr(Me.DataEvento.Value))
            Valores.Add(NotaFiscalEletronica.ws_nota)
            Valores.Add(Mid(Me.ComboTipoEvento.Text, 1, 3))
            Valores.Add(Me.txtSeq.Text.Trim())
        End If

        ' A new connection replaces the shared one on every click.
        NotaFiscalEletronica.ConexaoNfe = New OleDbConnection(NotaFiscalEletronica.ConnectionStringNfe)
        If NotaFiscalEletronica.ConexaoNfe.State = ConnectionState.Closed Then
            NotaFiscalEletronica.ConexaoNfe.Open()
        End If
        Try
            NotaFiscalEletronica.cmd = New OleDbCommand(NotaFiscalEletronica.MySql, NotaFiscalEletronica.ConexaoNfe)
            For Each Valor As Object In Valores
                ' A Nothing value is sent as an empty string.
                NotaFiscalEletronica.cmd.Parameters.AddWithValue("?", If(Valor, CObj("")))
            Next
            NotaFiscalEletronica.cmd.ExecuteNonQuery()
            MsgBox("Operação Concluída.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Erro Atualizando Evento em NFe01.mdb. " & Err.Description)
            Exit Sub
        Finally
            ' Finally runs on failure too, so the connection is always closed.
            NotaFiscalEletronica.ConexaoNfe.Close()
        End Try
        ' This line is reached only on success; after an error, the form stays open.
        Me.Close()
    End Sub

    ''' <summary>
    ''' This handler has no body, so changing the date has no effect until Button1 is clicked.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataEvento.ValueChanged

    End Sub
End Class
