' Copies the authorized NF-e XML for the current key ws_chave into the application's NFE folders
' and a backup folder, and produces or prints the DANFE for it. A file counts as authorized from
' the reason text and status in the loaded NFe's infProtNFe. PDF and print requests go to an
' outside service: a command line is written to PathEntNfe through MeuLog, then PathSaiNfe is
' polled until a response file appears. The direct variants instead work from App_Path\nfe and
' build the PDF in-process. State is shared through form fields such as ws_chave, PathResposta,
' NomeArquivo, ws_ok and contador, and progress goes to both the Obs text box and log files.
Imports System.Xml
Imports System.Data.OleDb
Imports System.IO
Imports System.Data.SqlClient
Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole hand-off for ws_chave: it checks authorization, copies the XML into NFE\Xml
    ''' and NFE\ and the backup folder, then always ends by calling CriarPDF.
    ''' </summary>
    Public Sub CopiaXMLAutorizadosPastaPadraoXML()

        Me.Cursor = Cursors.WaitCursor

        Dim nfeXml As New NFe

        Try 'verificando se o xml foi autorizado.

            ' Only an existing file is checked. A missing one only warns, and execution goes on to
            ' the copy step, which checks the file again and logs the miss.
            If Dir(PathResposta & "\" & ws_chave & "-nfe.xml", vbNormal) <> "" Then

                nfeXml.LoadXml(PathResposta & "\" & ws_chave & "-nfe.xml")

                ' The file is rejected only when both the reason text and the status differ. For
                ' example, status 100 with any other reason text still passes.
                If nfeXml.infProtNFe.xMotivo <> "Autorizado o uso da NF-e" And nfeXml.infProtNFe.sCtat <> "100" Then
                    MsgBox("Arquivo Não Copiado Para Pasta NFE\XML, XML Não Autorizado: " & ws_chave & " Motivo: " & nfeXml.infProtNFe.xMotivo & " Status: " & nfeXml.infProtNFe.sCtat & vbCrLf)
                    Exit Sub
                End If
            Else
                MsgBox("Arquivo Não Copiado Para Pasta NFE\XML, Arquivo XML Não Encontrado em : " & PathLog & " " & ws_chave)
            End If
        Catch ex As Exception
            ' Load or parse errors stop the method here, so neither the copy nor the PDF step
            ' runs, and the wait cursor is not reset.
            MsgBox("Erro Localizando Arquivo XML: " & PathLogs & "\" & ws_chave & "-nfe.xml " & Err.Description)
            Exit Sub
        End Try

        Obs.Text = Obs.Text & " - Copiando XML Autorizado: " & PathResposta & "\" & ws_chave & vbCrLf
        Call MeuLogObs.log(Now & " - Copiando XML Autorizado: " & PathResposta & "\" & ws_chave, App_Path() & "LogNfe.dat")
        Dim Nd As String = ws_chave & "-nfe.xml" 'Nomexml
        Dim dp As String = App_Path() & "\NFE\Xml\" '\Enviadas\

        ' A blank PathResposta is filled from the ini section Arquivos, key PathNFe, before the
        ' copy paths are built.
        If PathResposta.Trim = "" Then
            PathResposta = Fu_le_MeuiniACBR("Arquivos", "PathNFe", 200)
        End If

        If Dir(PathResposta & "\" & Nd, vbNormal) <> "" Then

            Try

                ' The copy happens only when NFe\Xml has no file of that name. An existing copy is
                ' kept, and in that case the NFE\ and backup copies are skipped too.
                If Dir(dp & Nd, vbNormal) = "" Then
                    FileCopy(PathResposta & "\" & Nd, dp & Nd)
                    Obs.Text = Obs.Text & Now & " - Arquivo XML Copiado para a pasta Enviadas." & Nd & vbCrLf
                    Call MeuLogObs.log(Now & " - NFE Arquivo XML Copiado para a pasta Enviadas. " & Nd, App_Path() & "LogPedidosServer.dat")

                    ' dp is reused for the server folder, so the second FileCopy writes the same
                    ' file to App_Path\NFE\.
                    dp = App_Path() & "\NFE\" 'Copiando para a pasta servidora.
                    FileCopy(PathResposta & "\" & Nd, dp & Nd)
                    Call CopiaXMLAutorizadosBackupXML()
                Else
                    Obs.Text = Obs.Text & Now & " - Arquivo XML Já Existe na Pasta Enviadas: " & Nd & vbCrLf
                    Call MeuLogObs.log(Now & " - Arquivo XML Já Existe na Pasta Enviadas: " & Nd, App_Path() & "LogPedidosServer.dat")
                End If

            Catch ex As Exception
                Obs.Text = Obs.Text & Now & " - Erro Durante Envio do XML para Pasta Enviadas. " & Nd & " " & Err.Description & vbCrLf
                Call MeuLogObs.log(Now & " - Erro Durante Envio do XML para Pasta Enviadas. " & Nd & " " & Err.Description, App_Path() & "LogPedidosServer.dat")
            End Try
        Else
            Obs.Text = Obs.Text & Now & " - Arquivo XML Não Encontrado na Pasta Autorizadas: " & Nd & vbCrLf
            Call MeuLogObs.log(Now & " - Arquivo XML Não Encontrado na Pasta Autorizadas: " & Nd, App_Path() & "LogPedidosServer.dat")
            MsgBox("Arquivo XML não encontrado em: " & PathResposta & "\" & Nd)
        End If
        ' This runs whether the copy succeeded, was skipped or failed, as long as the first check
        ' did not exit.
        Call CriarPDF(Nd, ws_chave) 'Criando PDF.

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns True for an authorized file. It returns False when the check fails or loading
    ''' throws. For a missing file it shows a critical message and leaves without an explicit
    ''' Return.
    ''' </summary>
    Public Function VerificarXMLAutorizado(Path As String)

        Dim nfeXml As New NFe
        Try
            'verificando se o xml foi autorizado.
            If System.IO.File.Exists(Path) = True Then
                nfeXml.LoadXml(Path)
                If nfeXml.infProtNFe.xMotivo <> "Autorizado o uso da NF-e" And nfeXml.infProtNFe.sCtat <> "100" Then
                    Return False
                End If
                Return True
            Else
                MsgBox("Arquivo não encontrado em: " & Path, vbCritical)
            End If

        Catch ex As Exception
            MsgBox("Erro Localizando Arquivo XML: " & Path & " " & Err.Description)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' A local PathResposta shadows the form field, so this variant always reads from App_Path\nfe\
    ''' and never from the service's response folder.
    ''' </summary>
    Private Sub CopiaXMLAutorizadosPastaPadraoXMLNFEDireto()

        Dim PathResposta As String = App_Path() & "\nfe\"
        Dim Nomexml As String = ws_chave & "-nfe.xml"

        Me.Cursor = Cursors.WaitCursor

        Dim nfeXml As New NFe

        Try 'verificando se o xml foi autorizado.

            ' A missing source file exits before loading, so LoadXml is reached only for an
            ' existing file.
            If System.IO.File.Exists(PathResposta & Nomexml) = False Then

                MsgBox("Arquivo Não Copiado Para Pasta NFE\XML\Autorizadas, Arquivo XML Não Encontrado em : " & Nomexml)
                Exit Sub

            End If
            nfeXml.LoadXml(PathResposta & Nomexml)

            If nfeXml.infProtNFe.xMotivo <> "Autorizado o uso da NF-e" And nfeXml.infProtNFe.sCtat <> "100" Then
                MsgBox("Arquivo Não Copiado Para Pasta NFE\XML\Autorizadas, XML Não Autorizado: " & ws_chave & " Motivo: " & nfeXml.infProtNFe.xMotivo & " Status: " & nfeXml.infProtNFe.sCtat & vbCrLf)
                Exit Sub

            End If

        Catch ex As Exception
            MsgBox("Erro Localizando Arquivo XML: " & PathResposta & Nomexml & " " & Err.Description)
            Exit Sub
        End Try

        Obs.Text = Obs.Text & " - Copiando XML Autorizado: " & vbCrLf
        Call MeuLogObs.log(Now & " - Copiando XML Autorizado: ", App_Path() & "LogNfe.dat")

        Dim dp As String = App_Path() & "\NFE\Xml\Autorizadas\"

        Try

            ' An XML already in Autorizadas is left untouched and the run is only logged. Copy
            ' errors are logged, not shown in a message box.
            If Not System.IO.File.Exists(dp & Nomexml) Then
                FileCopy(PathResposta & Nomexml, dp & Nomexml)
                Obs.Text = Obs.Text & Now & " - Arquivo XML Copiado para a pasta Enviadas." & Nomexml & vbCrLf
                Call MeuLogObs.log(Now & " - NFE Arquivo XML Copiado para a pasta Enviadas. " & Nomexml, App_Path() & "LogPedidosServer.dat")
            Else
                Obs.Text = Obs.Text & Now & " - Arquivo XML Já Existe na Pasta Enviadas: " & Nomexml & vbCrLf
                Call MeuLogObs.log(Now & " - Arquivo XML Já Existe na Pasta Enviadas: " & Nomexml, App_Path() & "LogPedidosServer.dat")
            End If

        Catch ex As Exception
            Obs.Text = Obs.Text & Now & " - Erro Durante Envio do XML para Pasta Enviadas. " & Nomexml & " " & Err.Description & vbCrLf
            Call MeuLogObs.log(Now & " - Erro Durante Envio do XML para Pasta Enviadas. " & Nomexml & " " & Err.Description, App_Path() & "LogPedidosServer.dat")

        End Try

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Copies the XML from PathResposta into Backup\NFE\Xml after making sure the folder exists. It
    ''' reports only to LogNfe.dat and LogPedidosServer.dat, never by message box.
    ''' </summary>
    Public Sub CopiaXMLAutorizadosBackupXML()
        Me.Cursor = Cursors.WaitCursor
        If System.IO.Directory.Exists(App_Path() & "\backup\nfe\xml") = False Then
            System.IO.Directory.CreateDirectory(App_Path() & "\backup\nfe\xml")
        End If

        If System.IO.Directory.Exists(App_Path() & "\backup\nfe") = True Then
            System.IO.Directory.CreateDirectory(App_Path() & "\backup\nfe")
            System.IO.Directory.CreateDirectory(App_Path() & "\backup\nfe\xml")
        End If

        Obs.Text = Obs.Text & " - Copiando XML Autorizado(Backup): " & vbCrLf
        Call MeuLogObs.log(Now & " - Copiando XML Autorizado(Backup): ", App_Path() & "LogNfe.dat")
        Dim Nomexml As String = ws_chave & "-nfe.xml"
        Dim PathFolderAutorizadas As String = App_Path() & "\Backup\NFE\Xml\"

        ' PathResposta is the form field here, so this depends on it having been set by the
        ' caller, as CopiaXMLAutorizadosPastaPadraoXML does.
        If Dir(PathResposta & "\" & Nomexml, vbNormal) <> "" Then

            Try
                If Dir(PathFolderAutorizadas & Nomexml, vbNormal) = "" Then
                    FileCopy(PathResposta & "\" & Nomexml, PathFolderAutorizadas & Nomexml)
                    Call MeuLogObs.log(Now & " - NFE Arquivo XML Copiado para a pasta Enviadas(Backup). " & Nomexml, App_Path() & "LogPedidosServer.dat")

                Else
                    Call MeuLogObs.log(Now & " - Arquivo XML Já Existe na Pasta Enviadas(Backup): " & Nomexml, App_Path() & "LogPedidosServer.dat")

                End If

            Catch ex As Exception
                Call MeuLogObs.log(Now & " - Erro Durante Envio do XML para Pasta Enviadas(Backup). " & Nomexml & " " & Err.Description, App_Path() & "LogPedidosServer.dat")
            End Try
        Else
            Call MeuLogObs.log(Now & " - Arquivo XML Não Encontrado na Pasta Autorizadas(Backup): " & Nomexml, App_Path() & "LogPedidosServer.dat")
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Asks the service for a DANFE PDF and waits for its reply. If the ini setting
    ''' CopiarPdfPastaNFe is S, it then copies the PDF into a month folder under
    ''' PastaSistema\NFE\PDF.
    ''' </summary>
    Private Sub CriarPDF(Nomexml As String, chave As String)

        Obs.Text = Obs.Text & Now & " - Gerando PDF. " & vbCrLf
        Call MeuLogObs.log(Now & " - Gerando PDF. ", App_Path() & "LogNfe.dat")
        ' NomeArquivo is built from the form fields PathResposta and ws_chave, not from the
        ' Nomexml and chave parameters.
        Dim PastaFinalPDf As String
        'Gerando PDF para todas as notas.
        NomeArquivo = PathResposta & "\" & ws_chave & "-nfe.xml"

        'verificando se o xml foi autorizado.
        If VerificarXMLAutorizado(NomeArquivo) = False Then
            ' An unauthorized XML only triggers a notice. The PDF request is still sent.
            MsgBox("Atenção! xml não autorizado.", vbInformation)

        End If

        Call MeuLog.log("NFE.ImprimirDanfePdf(" & NomeArquivo & ")", PathEntNfe)
        ' The pause gives the service time to pick up the command before polling starts.
        System.Threading.Thread.Sleep(2000)

        ' This loop blocks the UI thread until the service creates the response file at
        ' PathSaiNfe, asking every 30 seconds whether to keep waiting.
        Dim espera As Integer = 0
        Do While Dir(PathSaiNfe, vbNormal) = ""
            System.Threading.Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Sub
            End If
        Loop

        System.Threading.Thread.Sleep(3000)

        ' LerLinha.LerLinhalog reads the response file. The sleep after it leaves time for the PDF
        ' to be written before it is copied.
        Call LerLinha.LerLinhalog(PathSaiNfe) 'utiliza classe lerLinha para ler o resultado.
        System.Threading.Thread.Sleep(6000)

        If Fu_le_Meuini("NotaFiscal", "CopiarPdfPastaNFe", 3).Trim.ToUpper = "S" Then

            Call MeuLogObs.log(Now & " - Copiando  PDF para pasta 'NFe\PDF. " & Err.Description, App_Path() & "LogNfe.dat")
            ' The folder name is the two-digit month, a dash, then the year. March, for example,
            ' gives 03- followed by the four-digit year.
            PastaFinalPDf = PastaSistema & "\NFE\PDF\" & Format(Month(Today), "00") & "-" & Year(Today) & "\"

            If System.IO.Directory.Exists(PastaFinalPDf) = False Then
                System.IO.Directory.CreateDirectory(PastaFinalPDf)
                Obs.Text = Obs.Text & Now & " - Criando nova pasta: " & PastaFinalPDf & vbCrLf
            End If

            ' Turns the XML name into the PDF name, for example 123-nfe.xml into 123-nfe.pdf.
            ' Replace matches the lowercase text xml.
            Nomexml = Replace(Nomexml, "xml", "pdf")

            If System.IO.File.Exists(PathPDF & "\" & Nomexml) Then

                ' Deleting first means a copy that fails in the Try below leaves no stale PDF from
                ' an earlier run in the month folder.
                If System.IO.File.Exists(PastaFinalPDf & "\" & Nomexml) Then System.IO.File.Delete(PastaFinalPDf & "\" & Nomexml)

                Try
                    FileCopy(PathPDF & "\" & Nomexml, PastaFinalPDf & Nomexml)

                Catch ex As Exception
                    Obs.Text = Obs.Text & Now & " - Erro Criando PDF " & Err.Description & vbCrLf
                End Try
            Else
                MsgBox("PDF não encontrado em " & PathPDF, vbInformation)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Sends a print command for the authorized XML to the service, waits for the response file and
    ''' reads it with LerLog. It writes Danfe Impresso to the log only if ws_ok was set during that
    ''' read.
    ''' </summary>
    Public Sub ImprimirDanfe() 'FAZ A IMPRESSAO DO DANFE.
        Me.Cursor = Cursors.WaitCursor

        ' consulta, ws_função, ws_ok and contador are form-level state set before the command, for
        ' use by the code that reads the response.
        consulta = True
        NomeArquivo = PathResposta & "\" & ws_chave & "-nfe.xml"

        'verificando se o xml foi autorizado.
        If VerificarXMLAutorizado(NomeArquivo) = False Then
            Obs.Text = Obs.Text & Now & " - XML não autorizado, impressão cancelada : " & PathResposta & "\" & ws_chave & "-nfe.xml" & vbCrLf
            Call MeuLogObs.log(Now & " - xml não autorizado, impressão cancelada : " & PathResposta & "\" & ws_chave & "-nfe.xml", App_Path() & "LogNfe.dat")
            Exit Sub
        End If

        ws_função = "Imprimir"
        Obs.Text = Obs.Text & " - Imprimindo Danfe..." & vbCrLf
        Call MeuLogObs.log(Now & " - Imprimindo Danfe...", App_Path() & "LogNfe.dat")

        Me.Refresh()

        ' ws_ok is cleared here, so only a success flagged while reading this call's response
        ' produces the printed log line.
        ws_ok = False
        contador = 0
        ' LimparLog.logEvento is run on the response file both before the command is written and
        ' after its result is read.
        Call LimparLog.logEvento(PathSaiNfe)

        If Fu_le_Meuini("NotaFiscal", "ImprimirDanfeSimplificado", 3).Trim.ToUpper = "S" Then
            Dim _NomeImpressoraCupom As String = Fu_le_Meuini("NotaFiscal", "ImpressoraCupom", 300).Trim
            Dim _Numcopias As Integer = 1
            ' A missing, zero or non-numeric CupomVias gives Val 0, so one copy is kept. A value
            ' of 2 gives two copies.
            If Val(Fu_le_Meuini("NotaFiscal", "CupomVias", 10).Trim) > 0 Then
                _Numcopias = CInt(Val(Fu_le_Meuini("NotaFiscal", "cupomvias", 10).Trim))
            End If

            ' The simplified command passes the XML path, the receipt printer name, the copy
            ' count, four empty arguments and a final 1.
            Call MeuLog.log("NFE.ImprimirDanfe(" & PathResposta & "\" & ws_chave & "-nfe.xml," & _NomeImpressoraCupom & "," & _Numcopias & ",,,,,1)", PathEntNfe)

        Else    'Impressão DANFE somente.

            Call MeuLog.log("NFE.ImprimirDanfe(" & PathResposta & "\" & ws_chave & "-nfe.xml)", PathEntNfe)

        End If

        System.Threading.Thread.Sleep(2000)
        Dim espera As Integer = 0
        Do While Dir(PathSaiNfe, vbNormal) = ""
            System.Threading.Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                ' The cursor is restored here because leaving early skips the reset at the end of
                ' the method.
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Loop

        System.Threading.Thread.Sleep(1000)
        Call LerLog.log(ws_nota, PathSaiNfe)

        If ws_ok = True Then Call MeuLogObs.log(Now & " - Danfe Impresso.", App_Path() & "LogNfe.dat")

        Call LimparLog.logEvento(PathSaiNfe)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Prints the DANFE in-process with GerarPdfNFe unless the ini setting ImprimirDanfe is N. A
    ''' blank value still prints.
    ''' </summary>
    Private Sub ImprimirDanfeNFEDireto()
        Me.Cursor = Cursors.WaitCursor
        If UCase(Trim(Fu_le_Meuini("NotaFiscal", "ImprimirDanfe", 3))) <> "N" Then
            Obs.Text = Obs.Text & " - Imprimindo Danfe..." & vbCrLf
            Call MeuLogObs.log(Now & " - Imprimindo Danfe...", App_Path() & "LogNfe.dat")

            Me.Refresh()
            Try
                Dim pdfGerador As New GerarPdfNFe.GerarPDF
                ' A generation error only shows a message, and the rename step below still runs on
                ' whatever file exists.
                pdfGerador.gerarPDF(ws_chave, False, True, Fu_le_Meuini("NotaFiscal", "ImpressoraDanfe", 900).Trim)
            Catch ex As Exception
                MsgBox("Erro ao gerar pdf.", vbCritical)
            End Try

            ' The PDF made as chave.pdf is renamed to chave-nfe.pdf by an overwriting copy and a
            ' delete, to match the naming the XML uses.
            If System.IO.File.Exists(App_Path() & "\nfe\pdf" + "\" & ws_chave & ".pdf") Then
                System.IO.File.Copy(App_Path() & "\nfe\pdf" + "\" & ws_chave & ".pdf", App_Path() & "\nfe\pdf\" & ws_chave & "-nfe.pdf", True)
                System.IO.File.Delete(App_Path() & "\nfe\pdf" + "\" & ws_chave & ".pdf")
            End If

            contador = 0

        End If
        Me.Cursor = Cursors.Default
    End Sub

End Class
