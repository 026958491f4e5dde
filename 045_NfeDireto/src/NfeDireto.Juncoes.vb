' Sends one stored invoice through an external service that is driven only by files, then records
' the outcome. ProcessarNota writes a command line to PathEntNfe and polls until a reply file
' appears at PathSaiNfe, which LerLog.log then reads. It does this twice: first to create the XML,
' then to send it. Flags such as ws_ok and Rejeição are cleared before each step and tested after
' it, and the reply's values (Xmotivo, ws_chave, Recibo, Protocolo, Status) are written to fatura
' and ocorrencias. The two Verificar helpers read the Fatura field that ProcessarNota sets, so it
' must be loaded before they run.
Imports System.Data.OleDb
Imports System.Threading

Partial Public Class NfeDireto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends one saved invoice through the monitor: its TXT (Gerar_Txt), the NF-e the monitor creates from it
    ''' (NFE.CriarNFeSefaz), the send (NFE.EnviarNfe); then the reply goes to fatura, Ocorrencias 'AUT' and Nfe.
    ''' </summary>
    Public Sub ProcessarNota(ByVal Nota As String)
        Fatura = OFatura.ConsultarFaturaPorNúmero(Nota)
        ' An unknown number, or an invoice whose stored Status is "100", ends the method before
        ' any file is written or any row changes.
        If Fatura Is Nothing Then
            MsgBox("Nota Fiscal Não Encontrada.")
            Exit Sub
        End If
        If Fatura.Status = "100" Then
            MsgBox("Atenção, Esta NFe, Já Esta Autorizada, Chave: " & Fatura.Chave)
            Exit Sub
        End If

        ' ws_erro is reset before Gerar_Txt and tested right after it, so only a 1 set during this
        ' call stops the method; a 1 left from an earlier note would otherwise end it here.
        ws_erro = 0
        Obs.Text = Obs.Text & "- Gerando TXT..." & vbCrLf
        Gerar_Txt(Nota)
        If ws_erro = 1 Then Exit Sub

        ' Cleared so that a True left from an earlier note or step cannot pass the check made
        ' after the reply is read.
        ws_ok = False
        ws_função = "CriarSefaz"
        Obs.Text = Obs.Text & "- Gerando XML..." & vbCrLf
        ' The wait loop ends as soon as a file exists at PathSaiNfe, so a reply left from an
        ' earlier command must not be there when the new command goes out; LimparLog.logEvento is
        ' called on that path first, and the send step keeps the same order.
        LimparLog.logEvento(PathSaiNfe)
        ' The command names the note's TXT under App_Path() & "NFE\": note " 123 " gives
        ' NFE\123.txt after Trim.
        MeuLog.log("NFE.CriarNFeSefaz(" & App_Path() & "NFE\" & Trim(Nota) & ".txt)", PathEntNfe)
        Dim espera As Integer = 0
        ' Polls once a second. AndAlso skips the MsgBox unless espera is a multiple of 30, so the
        ' user is asked after about 30, 60 and 90 seconds; answering No leaves with nothing
        ' written to the database.
        While Dir(PathSaiNfe) = ""
            Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Sub
            End If
        End While
        Thread.Sleep(1000)
        LerLog.log(ws_nota, PathSaiNfe)
        ' False means the create step did not succeed: Xmotivo carries the text shown, and the
        ' send step is never tried.
        If ws_ok = False Then
            Obs.Text = Obs.Text & "Erro: " & Xmotivo & vbCrLf
            MsgBox("Erro: " & Xmotivo)
            Exit Sub
        End If

        ws_ok = False
        Rejeição = False
        Autorizado = False
        ws_função = "Enviar"
        Obs.Text = Obs.Text & "- Enviando XML para Autorização..." & vbCrLf
        LimparLog.logEvento(PathSaiNfe)
        ' ws_chave must hold the key of the XML built in the previous step, because the file sent
        ' is PathLogs\<key>-nfe.xml.
        MeuLog.log("NFE.EnviarNfe(" & PathLogs & "\" & ws_chave & "-nfe.xml,0,0,0,0,1,0,0)", PathEntNfe)
        espera = 0
        While Dir(PathSaiNfe) = ""
            Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Sub
            End If
        End While
        Thread.Sleep(1000)
        LerLog.log(ws_nota, PathSaiNfe)
        ' A rejection is reported but does not end the method: fatura is still updated below with
        ' the reply's values, and ws_ok then decides whether an 'AUT' occurrence is written.
        If Rejeição Then
            Obs.Text = Obs.Text & "Nota Rejeitada: " & Xmotivo & " Chave Atual: " & ws_chave & vbCrLf
            MsgBox("Nota Rejeitada: " & Xmotivo)
        End If

        Obs.Text = Obs.Text & "- Atualizando Informações em Fatura...." & vbCrLf
        ConexaoGarmevio = New OleDbConnection(connectionStringGarmevio)
        If ConexaoGarmevio.State = ConnectionState.Closed Then ConexaoGarmevio.Open()
        Try
            ' OleDb parameters are positional, so the array order must match the ? order: key,
            ' receipt, reason, protocol, status, then the note number in WHERE. Appending "" turns
            ' a Nothing value into an empty string. A failed update is only noted in Obs, and the
            ' occurrence below may still be written.
            mysql = " update fatura set chave =?,Recibo=?,Motivo=?,Protocolo=?,Status=? where número =?"
            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
            For Each valor As String In {ws_chave, Recibo, Xmotivo, Protocolo, Status, Nota}
                cmd.Parameters.AddWithValue("?", valor & "")
            Next
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Obs.Text = Obs.Text & "Erro Atualizando Informações em Fatura: " & Err.Description & vbCrLf
        End Try
        ConexaoGarmevio.Close()

        If ws_ok = True Then
            Dim Ocorrências As List(Of Model.OcorrenciasNfe) = New BLL.OcorrenciasNfe().ConsultarOcorrenciaPorNotaEvento(Nota, "AUT")
            ' Counts the note's existing 'AUT' occurrences. With two on record this gives "003",
            ' and seqevento "03". With none, or a Nothing list, it gives "001" and "01".
            PróximoEvento = Format(If(Ocorrências Is Nothing, 0, Ocorrências.Count) + 1, "000")
            ConexaoNfe = New OleDbConnection(ConnectionStringNfe)
            If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()
            Try
                ' Nine parameters fill the ?s in order: note, event number, sequence, today, key
                ' (as Ocorrencia), today again, protocol, status, reason. tipoevento and
                ' CodigoEvento are literals.
                mysql = " insert into ocorrencias(númerodanota,tipoevento,númeroevento,seqevento,DataOcorrencia,Ocorrencia,DataRegistro,CodigoEvento,Protocolo,Status,DescricaoEvento) values (?,'AUT',?,?,?,?,?,' ',?,?,?)"
                cmd = New OleDbCommand(mysql, ConexaoNfe)
                For Each valor As String In {Nota, PróximoEvento, Format(Integer.Parse(PróximoEvento), "00"), CStr(Today), ws_chave, CStr(Today), Protocolo, Status, Xmotivo}
                    cmd.Parameters.AddWithValue("?", valor & "")
                Next
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Durante Gravação da Última Ocorrência: " & Err.Description)
            End Try
            ConexaoNfe.Close()
            Obs.Text = Obs.Text & "Nota Fiscal Autorizada: " & Xmotivo & vbCrLf
            VerificarNfe01(Nota)
        Else
            Obs.Text = Obs.Text & "Operação Concluída: " & Xmotivo & vbCrLf
        End If
    End Sub

    ''' <summary>The invoice's receivables, which Exporta writes as its payment (IndPag, Y07).</summary>
    Private Sub VerificarCondiçãoPagto()
        ' Reads the Fatura field, so an invoice must already be loaded; the lookup uses the
        ' customer and the trimmed invoice number.
        ListaRecebimento = ORecebimento.ConsultarTítuloPorNúmeroOrigem(Fatura.Cliente, Trim(Fatura.Número))
    End Sub

    ''' <summary>The NF-e that the invoice refers to (faturaref), written by Exporta after its B record.</summary>
    Private Sub VerificarNotaDevolução()
        ' Cleared first so that an invoice with no reference does not carry the previous one's
        ' text. A key "K" in faturaref gives the lines "BA|" and "BA02|K|"; a missing row, DBNull
        ' or a blank key leaves it empty.
        NotaReferênciada = ""
        ConexaoGarmevio = New OleDbConnection(connectionStringGarmevio)
        If ConexaoGarmevio.State = ConnectionState.Closed Then ConexaoGarmevio.Open()
        cmd = New OleDbCommand("select chave from faturaref where número = ?", ConexaoGarmevio)
        cmd.Parameters.AddWithValue("?", Trim(Fatura.Número))
        Dim Referência As Object = cmd.ExecuteScalar()
        If Referência IsNot Nothing AndAlso Not IsDBNull(Referência) AndAlso Trim(Referência) <> "" Then
            NotaReferênciada = "BA|" & vbCrLf & "BA02|" & Trim(Referência) & "|"
        End If
        ConexaoGarmevio.Close()
    End Sub

    Private Sub NfeDireto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter is turned into Tab, so the key moves focus to the next control.
                SendKeys.Send("{Tab}")
        End Select
    End Sub

End Class
