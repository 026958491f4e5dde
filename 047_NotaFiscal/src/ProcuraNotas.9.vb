' Sends NF-e invoices for authorization, records the outcome in the fatura table and the
' occurrences log, asks for the DANFE to be printed or turned into a PDF, and starts boleto
' generation. Transmission takes one of two paths: EnviarNota talks directly to the ValvoDor
' library when the NFeDireto setting is S, and otherwise a command is written to PathEntNfe and
' PathSaiNfe is polled for the reply. Form-level fields such as ws_nota, ws_chave, Xmotivo,
' Recibo, Protocolo, Status and ws_ok carry results from one step to the next, into the database
' updates and into the grid. ws_chave must be set before EnviarNota runs, because the XML path is
' built from it.
Imports System.Drawing.Imaging
Imports Reports.Report
Imports BarcodeLib
Imports System.IO
Imports System.Xml
Imports System.Drawing.Printing
Imports ValvoDor.BuscaNota.CancelarNota
Imports ValvoDor.BuscaNota.AutorizacaoNFe
Imports ValvoDor
Imports ValvoDor.BuscaNota
Imports ValvoDor.BuscaNota.StatusSVC
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.Threading.Thread
Imports System.Net.Mail

Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Transmits the signed XML in one call and reads the result with the returned receipt, then
    ''' stores the outcome in the shared result fields.
    ''' </summary>
    Public Sub EnviarNota()

        ' The file name comes from ws_chave, so the caller must assign it first. Button3_Click
        ' does this from fatura.Chave.
        Dim myNota As New ValvoDor.Nota(App_Path() & "\NFE\" & ws_chave & "-nfe.xml")
        myNota.NotaId = ws_chave

        Dim myRetEnvioNota As New ValvoDor.BuscaNota.AutorizacaoNFe.RetEnvioNota 'responsavel por enviar e ler o envio
        Dim vTipoAmbiente As BuscaNota.Ambiente.TipoAmbiente = Nothing 'defini ambiente
        Dim myAtualizaXml As New BuscaNota.AutorizacaoNFe.AtualizaXMLAutorizado 'Atualiza o xml autorizando

        ' Only the text S, after trimming, selects homologation. Anything else, including an empty
        ' value, selects production.
        If Fu_le_Meuini("NotaFiscal", "Homologacao", 3).Trim = "S" Then
            vTipoAmbiente = BuscaNota.Ambiente.TipoAmbiente.Homologacao
        Else
            vTipoAmbiente = BuscaNota.Ambiente.TipoAmbiente.Producao
        End If

        'Buscar o certificado digital que sera usado para assinar a nota
        Dim myCert As System.Security.Cryptography.X509Certificates.X509Certificate2 = (New BuscaNota.Certificado.Certificado().buscaPorSerial(BllNFe.Util.Fu_le_Meuini(ArquivoIni, "NotaFiscal", "SerialCert", 100)))

        ' This is a two-step exchange. The first call submits the note and yields a receipt, and
        ' the second uses that receipt to fetch the processing result. Both calls use layout
        ' "4.00" and the same certificate and environment.
        Dim myRetEnvio As ValvoDor.Retorno.Recepcao = (New BuscaNota.AutorizacaoNFe.EnviarNota).Enviar(myNota, CLng(ws_nota), "4.00", myCert, vTipoAmbiente)
        Dim myRetRecepcao As ValvoDor.Retorno.RetRecepcao = myRetEnvioNota.Enviar(myRetEnvio.Recibo, "4.00", myCert, vTipoAmbiente, myNota)

        ' 100 is the NF-e status for authorized use. Every other status, including a missing one,
        ' takes the rejection branch.
        If myRetRecepcao.Status = "100" Then
            Obs.Text += "- Nota Autorizada..." & vbCrLf
            ' The XML is replaced with the authorized version built from the result, so the save
            ' below writes that content rather than the original file.
            myNota.ConteudoXml = myAtualizaXml.atualizaXMLAutorizado(myNota, "4.00", myRetRecepcao)
            myAtualizaXml.salvarNotaAutorizada(myNota)
            CriarOcorrencia("AUT", myRetRecepcao.Motivo)
            MsgBox(myRetRecepcao.Motivo, MsgBoxStyle.Information)
            Xmotivo = myRetRecepcao.Motivo
            Protocolo = myRetRecepcao.nProt
            Recibo = myRetRecepcao.Recibo
            Status = myRetRecepcao.Status
            ' Only the authorized branch falls back to the protocol number when no receipt came
            ' back.
            If Recibo Is Nothing Then Recibo = Protocolo

            ' AtualizarFatura runs in both branches, and only after the shared fields above have
            ' been assigned.
            AtualizarFatura()

        Else

            Obs.Text += "- Nota Rejeitada..." & vbCrLf
            CriarOcorrencia("REJ", myRetRecepcao.Motivo)
            Xmotivo = myRetRecepcao.Motivo
            Protocolo = myRetRecepcao.nProt
            Recibo = myRetRecepcao.Recibo
            Status = myRetRecepcao.Status

            AtualizarFatura()

            MsgBox(myRetRecepcao.Motivo, MsgBoxStyle.Information)
        End If

        ' Button3_Click sets the wait cursor before calling this and exits right after, so the
        ' cursor is restored here.
        Cursor = System.Windows.Forms.Cursors.Default

    End Sub


    ''' <summary>
    ''' Handles Transmitir. It validates the selected invoice, then either sends directly or goes
    ''' through the file-based exchange, and finally saves the result to fatura and to the grid row.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Transmitir.Click

        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Favor Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ws_nota = Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("número").Value.ToString)
        Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' The invoice is kept in the form field fatura. The partial-failure update below takes its
        ' key from it.
        fatura = CType(OFatura.ConsultarFaturaPorNúmero(ws_nota), Model.Fatura)

        If fatura Is Nothing Then
            MsgBox("Nota Fiscal " & ws_nota & ",Não Encontrada.")
            Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        ' An invoice with status 100 is already authorized and is not sent again.
        If fatura.Status = "100" Then
            MsgBox("Atenção, Esta NFe, Já Esta Autorizada, Chave: " & fatura.Chave)
            Exit Sub
        End If

        ws_chave = fatura.Chave
        ' The setting is compared after trimming and upper-casing, so s and S both select direct
        ' sending.
        If Fu_le_Meuini("notafiscal", "NFeDireto", 3).Trim().ToUpper = "S" Then 'Transmitir Nota
            EnviarNota()
            Exit Sub
        End If

        ws_função = "Enviar"
        Obs.Text += "- Enviando XML para Autorização..." & vbCrLf

        Me.Refresh()
        ws_ok = False
        Rejeição = False

        ws_erro = CStr(1)
        ' PathSaiNfe is handed to LimparLog before the request is written. The wait loop below
        ' accepts any file at that path as the reply.
        LimparLog.logEvento(PathSaiNfe)

        ' The request is a text command written to PathEntNfe. It names the XML under PathLogs by
        ' its key.
        MeuLog.log("NFE.EnviarNfe(" & PathLogs & "\" & ws_chave & "-nfe.xml,0,0,0,0,1,0,0)", PathEntNfe)

        ' Any file at PathSaiNfe counts as the reply; this polls every 2 seconds on the UI thread,
        ' so the form does not respond until it appears; every 30 seconds the user is asked
        ' whether to keep waiting.
        Dim espera As Integer = 0
        While Dir$(PathSaiNfe) = ""
            Sleep(2000)
            espera += 2
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If
        End While

        ' The checks below rely on Xmotivo, ws_ok and Autorizado as they stand after this call.
        LerLog.log(ws_nota, PathSaiNfe)

        ' InStr returns a position, or 0 when the text is absent. Or on the two integers is
        ' nonzero if either word occurs; for "Rejeição 225" the second InStr gives 1, so the
        ' branch runs.
        If InStr(Xmotivo, "Rejeicao") Or InStr(Xmotivo, "Rejeição") Then
            Obs.Text += "Nota Rejeitada: " & Xmotivo & " Chave Atual: " & ws_chave & vbCrLf
            MsgBox("Nota Rejeitada: " & Xmotivo)
            Rejeição = True
        End If


        If InStr(Xmotivo, "ERRO") Then
            Obs.Text += "Nota Rejeitada: " & Xmotivo & " Chave Atual: " & ws_chave & vbCrLf
            MsgBox("Nota Rejeitada: " & Xmotivo)
            Rejeição = True
        End If


        ' Any failure flag leads to a partial save of only the key and the reason. Both buttons
        ' are then disabled and the handler stops here.
        If ws_ok = False Or Rejeição = True Or Autorizado = False Then
            DataGridViewProcuraProduto.SelectedRows(0).Cells("motivo").Value = Xmotivo
            Obs.Text += "- Atualizando Informações em Fatura...." & vbCrLf

            ConexaoGarmevio = New OleDbConnection(ConnectionString)
            If ConexaoGarmevio.State = ConnectionState.Closed Then ConexaoGarmevio.Open()

            Try
                ' OleDb binds ? placeholders by position and ignores the names, so the
                ' AddWithValue calls must follow the placeholder order. If(x, "") turns Nothing
                ' into an empty string.
                MySql = " update fatura set chave = ?,Motivo = ? where número = ? and natureza <> 'NFC-e' "
                cmd = New OleDb.OleDbCommand(MySql, ConexaoGarmevio)
                cmd.Parameters.AddWithValue("@chave", If(fatura.Chave, ""))
                cmd.Parameters.AddWithValue("@motivo", If(Xmotivo, ""))
                cmd.Parameters.AddWithValue("@numero", If(ws_nota, ""))
                cmd.ExecuteNonQuery()

            Catch EX As Exception
                Obs.Text += "Erro Atualizando Informações em Fatura: " & Err.Description & vbCrLf
            End Try

            Cursor = System.Windows.Forms.Cursors.Default
            Assinar.Enabled = False
            Transmitir.Enabled = False

            Exit Sub

        End If

        Obs.Text += "- Atualizando Informações em Fatura...." & vbCrLf

        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        If ConexaoGarmevio.State = ConnectionState.Closed Then ConexaoGarmevio.Open()

        Try
            ' Rows whose natureza is NFC-e are excluded, so only NF-e rows with this number are
            ' updated.
            MySql = " update fatura set chave = ?,Recibo = ?,Motivo = ?,Protocolo = ?,Status = ? where número = ? and natureza <> 'NFC-e' "
            cmd = New OleDb.OleDbCommand(MySql, ConexaoGarmevio)
            cmd.Parameters.AddWithValue("@chave", If(ws_chave, ""))
            cmd.Parameters.AddWithValue("@recibo", If(Recibo, ""))
            cmd.Parameters.AddWithValue("@motivo", If(Xmotivo, ""))
            cmd.Parameters.AddWithValue("@protocolo", If(Protocolo, ""))
            cmd.Parameters.AddWithValue("@status", If(Status, ""))
            cmd.Parameters.AddWithValue("@numero", If(ws_nota, ""))
            cmd.ExecuteNonQuery()

        Catch EX As Exception
            Obs.Text += "Erro Atualizando Informações em Fatura: " & Err.Description & vbCrLf

        End Try

        ConexaoGarmevio.Close()

        If ws_ok = True Then
            Dim ocorrenciaName As New Model.OcorrenciasNfe
            Dim ocorrenciaDb As New BLL.OcorrenciasNfe
            Dim bloc As New List(Of Model.OcorrenciasNfe)
            ' The next event number is one more than the count of AUT occurrences already stored
            ' for the note. When the query returns Nothing, numbering starts at 001.
            bloc = CType(ocorrenciaDb.ConsultarOcorrenciaPorNotaEvento(ws_nota, "AUT"), List(Of Model.OcorrenciasNfe))
            If bloc Is Nothing Then
                PróximoEvento = "001"
            Else
                Dim QtdEvento As Integer = bloc.Count
                ' With 2 existing AUT occurrences this gives Format(3, "000") = "003".
                PróximoEvento = Format(Integer.Parse(CStr(QtdEvento + 1)), "000")
            End If

            ConexaoNfe = New OleDbConnection(ConnectionStringNfe)
            If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()

            Try
                MySql = " insert into ocorrencias(númerodanota,tipoevento,númeroevento,seqevento,DataOcorrencia,Ocorrencia,DataRegistro,CodigoEvento,Protocolo,Status,DescricaoEvento) values "
                ' The same number is written twice: as three digits in númeroevento ("003") and as
                ' two digits in seqevento ("03"). Today is concatenated into the SQL as date text.
                MySql += "(?,'AUT','" & Format(Integer.Parse(PróximoEvento), "000") & "','" & Format(Integer.Parse(PróximoEvento), "00") & "','"
                MySql += Today & "',?,'" & Today & "',' ',' ',' ','Nota Enviada')"
                cmd = New OleDb.OleDbCommand(MySql, ConexaoNfe)
                ' Positional binding puts the note number in númerodanota and the key in
                ' Ocorrencia.
                cmd.Parameters.AddWithValue("@nota", If(ws_nota, ""))
                cmd.Parameters.AddWithValue("@chave", If(ws_chave, ""))
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                MsgBox("Erro Durante Gravação da Última Ocorrência: " & Err.Description)
            End Try

            ConexaoNfe.Close()
            MsgBox("Nota Fiscal Autorizada.", MsgBoxStyle.Information)
        Else
            MsgBox("Operação Concluída: " & Xmotivo)
        End If

        Cursor = System.Windows.Forms.Cursors.Default

        ' The destination folder comes from the danfe/caminhoxml setting and the file is named by
        ' the key. The copy happens only if the XML exists under PathLogs.
        NomeArquivo = Fu_le_Meuini("danfe", "caminhoxml", 900) & ws_chave & "-nfe.xml"
        If System.IO.File.Exists(PathLogs & "\" & ws_chave & "-nfe.xml") Then
            ' File.Copy without the overwrite flag throws when the target already exists, so any
            ' old copy is deleted first.
            If System.IO.File.Exists(NomeArquivo) Then
                System.IO.File.Delete(NomeArquivo)
            End If
            System.IO.File.Copy(PathLogs & "\" & ws_chave & "-nfe.xml", NomeArquivo)
        End If

        VerificarNfe01(ws_nota)

        Obs.Text += "Operação Concluída. " & vbCrLf
        Assinar.Enabled = False
        Transmitir.Enabled = False

        ' The selected row is refreshed with the same values that were just written to fatura.
        DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value = ws_chave
        DataGridViewProcuraProduto.SelectedRows(0).Cells("Recibo").Value = Recibo
        DataGridViewProcuraProduto.SelectedRows(0).Cells("status").Value = Status
        DataGridViewProcuraProduto.SelectedRows(0).Cells("motivo").Value = Xmotivo
        DataGridViewProcuraProduto.SelectedRows(0).Cells("protocolo").Value = Protocolo

    End Sub


    ''' <summary>
    ''' Asks the external service for the DANFE of the selected note, then opens the resulting PDF
    ''' if it exists.
    ''' </summary>
    Private Sub MostraPDF_Click(sender As Object, e As EventArgs)


        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Favor Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ws_nota = Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("número").Value.ToString)
        Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' An NF-e access key has 44 characters. Empty or shorter keys are refused before anything
        ' is written to the service.
        If Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value.ToString) = "" Or Len(Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value.ToString)) < 44 Then
            MsgBox("Chave Não Encontrada.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ws_chave = Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value.ToString)
        consulta = True

        LimparLog.logEvento(PathSaiNfe)

        ' When ImprimirDanfeSimplificado is S, the request sends the simplified DANFE to the
        ' receipt printer. Otherwise it asks for a PDF.
        If Fu_le_Meuini("NotaFiscal", "ImprimirDanfeSimplificado", 3).Trim().ToUpper = "S" Then
            Dim ImpressoraCupom As String = Fu_le_Meuini("NotaFiscal", "ImpressoraCupom", 300).Trim
            Dim NVias As Integer = 1
            ' Val of "2" gives 2 copies. An empty, zero or non-numeric value keeps the default of
            ' 1.
            If Val(Fu_le_Meuini("NotaFiscal", "CupomVias", 10).Trim) > 0 Then
                NVias = CInt(Val(Fu_le_Meuini("NotaFiscal", "cupomvias", 10).Trim))
            End If
            MeuLog.log("NFE.ImprimirDanfe(" & PathResposta & "\" & ws_chave & "-nfe.xml," & ImpressoraCupom & "," & NVias & ",,,,,1)", PathEntNfe)
        Else
            MeuLog.log("NFE.ImprimirDanfePdf(" & PathResposta & "\" & ws_chave & "-nfe.xml)", PathEntNfe)
        End If
        Dim espera As Integer = 0
        ' The loop waits in one-second steps, so the user is asked every 30 seconds whether to
        ' keep waiting.
        While (Dir$(PathSaiNfe) = "")
            Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If
        End While
        ' The extra second gives the writer time to finish the reply file before it is read.
        Sleep(1000)
        LerLinha.LerLinhalog(PathSaiNfe)
        Cursor = System.Windows.Forms.Cursors.Default
        ' A reason containing ERRO stops here, and no PDF lookup is attempted.
        If InStr(Xmotivo, "ERRO") Then
            MsgBox(Xmotivo, MsgBoxStyle.Critical)
            Exit Sub
        End If

        If Dir$(PathPDF & "\" & ws_chave & "-nfe.pdf") <> "" Then
            ' Process.Start on a file path opens it with the application associated with .pdf.
            System.Diagnostics.Process.Start(PathPDF & "\" & ws_chave & "-nfe.pdf")
        Else
            MsgBox("PDF não encontrado.", MsgBoxStyle.Critical)
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Justificativas.Text = ""
    End Sub

    ''''''''''''''''''''''''''''''''''''''''
    '' - 500 PROGRAMAÇÕES SOBRE BOLETOS
    '' - 501 - GERAÇÃO DE BOLETOS BOLETOS
    ''''''''''''''''''''''''''''''''''''''''
    Private Sub BtnBoleto_Click(sender As Object, e As EventArgs) Handles BtnBoleto.Click

        ' Confirmation is asked first. The selection check only requires at least one selected
        ' row, and GerarBoleto is called without arguments.
        If MsgBox("Confirma a Geração de Boletos ?", MsgBoxStyle.Question +
                  MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota(s) Fiscal(is).", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Me.GerarBoleto()


    End Sub

End Class
