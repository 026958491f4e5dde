' Produces the DANFE for a fiscal note selected in the grid and sends e-mails carrying note files
' and boleto PDFs. The PDF path talks to an outside service through files. A command line is
' written to PathEntNfe, the code waits for PathSaiNfe to appear, and LerLinha.LerLinhalog reads
' it before Xmotivo is checked and the PDF is opened. The three mail senders each build a
' MailMessage from settings read through Fu_le_Meuini, attach files found on disk, send through
' SmtpClient, and report the outcome in the shared field ws_erro ("0" sent, "1" failed), along
' with log lines and, for two of them, Obs.Text. ws_chave, which GeraPDF_Click sets, also names
' the XML and PDF that EnviaEmail attaches.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Net.Mail

Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form

    Private Sub GeraPDF_Click(sender As Object, e As EventArgs)
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Favor Selecionar Nota Fiscal.", vbCritical)
            Exit Sub
        End If

        ' ws_nota and ws_chave are fields, so they keep these values after the handler ends;
        ' EnviaEmail builds its attachment paths from ws_chave.
        ws_nota = Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("número").Value.ToString)

        ' The key is checked after trimming: a blank key or one shorter than 44 characters stops
        ' here with a message, before the cursor changes or any request is written.
        If Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value.ToString) = "" Or Len(Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value.ToString)) < 44 Then
            MsgBox("Chave Não Encontrada.")
            Exit Sub
        End If

        ws_chave = Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value.ToString)
        ' After this point every exit path puts the cursor back to default, including the "No"
        ' answer inside the wait loop.
        Me.Cursor = Cursors.WaitCursor
        consulta = True
        ' The wait loop below ends as soon as any file exists at PathSaiNfe, so a file left from
        ' an earlier request would end it at once; this call on that path comes before the new
        ' request is written.
        LimparLog.logEvento(PathSaiNfe)
        ' With ImprimirDanfeSimplificado = "S" the command prints on the printer named by
        ' ImpressoraCupom with a copy count; any other value asks for a PDF. Both commands name
        ' the XML as PathResposta\<key>-nfe.xml, and both branches still look for the PDF
        ' afterwards.
        If (Fu_le_Meuini("NotaFiscal", "ImprimirDanfeSimplificado", 3).Trim.ToUpper = "S") Then
            Dim vImpCupom As String = Fu_le_Meuini("NotaFiscal", "ImpressoraCupom", 300).Trim
            Dim Cupom_Vias As Integer = 1
            ' Copies default to 1 and are replaced only by a positive setting: "2" gives 2, while
            ' "", "0" or "abc" give Val = 0 and leave 1.
            If (Val(Fu_le_Meuini("NotaFiscal", "CupomVias", 10).Trim) > 0) Then
                Cupom_Vias = Val(Fu_le_Meuini("NotaFiscal", "cupomvias", 10).Trim)
            End If
            ' The command text goes through MeuLog.log into PathEntNfe, the request side of the
            ' file exchange.
            MeuLog.log("NFE.ImprimirDanfe(" + PathResposta + "\" + ws_chave + "-nfe.xml," + vImpCupom + "," + CStr(Cupom_Vias) + ",,,,,1)", PathEntNfe)
        Else
            MeuLog.log("NFE.ImprimirDanfePdf(" + PathResposta + "\" + ws_chave + "-nfe.xml)", PathEntNfe)
        End If

        ' This polls once a second on the UI thread until the response file exists, asking every
        ' 30 seconds whether to keep waiting.
        Dim espera As Integer = 0
        While (Dir(PathSaiNfe, FileAttribute.Normal) = "")
            System.Threading.Thread.Sleep(1000)
            espera += 1
            ' espera counts elapsed seconds, so Mod 30 is zero at 30, 60, 90 and so on; AndAlso
            ' asks the question only on those ticks, and "No" leaves without reading any response.
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End While

        ' Waits one more second after the response file appears, then reads it.
        System.Threading.Thread.Sleep(1000)
        LerLinha.LerLinhalog(PathSaiNfe)
        Me.Cursor = Cursors.Default
        ' InStr gives the 1-based position of "ERRO" in Xmotivo or 0, and any nonzero position
        ' counts as True, so an error text anywhere in the reply stops here before the PDF is
        ' looked for.
        If (InStr(Xmotivo, "ERRO")) Then
            Me.Cursor = Cursors.Default
            MsgBox(Xmotivo)
            Exit Sub
        End If
        Me.Cursor = Cursors.Default
        ' The PDF is expected under PathPDF with the same <key>-nfe.pdf name; Process.Start opens
        ' it with the program the system associates with PDF files.
        If (Dir(PathPDF + "\" + ws_chave + "-nfe.pdf", FileAttribute.Normal) <> "") Then
            Process.Start(PathPDF + "\" + ws_chave + "-nfe.pdf")
        Else
            MsgBox("PDF não encontrado.", vbCritical)
        End If

    End Sub

    ''' <summary>
    ''' Reads its server, sender and credentials from the "email" settings section, while the two
    ''' senders below use "NotaFiscal".
    ''' </summary>
    Public Sub EnviarEmailWalleg(vDestinatario As String, vAssunto As String, vCorpo As String, vSMTP As String, vPrioridade As System.Net.Mail.MailPriority, Optional vAnexo As String = "", Optional EmailCópia As String = "", Optional NúmeroDaNota As String = "")
        Dim x As Integer = 0
        Dim vsmtpname As String = ""
        Dim mAutentica As String
        Dim vEmail As String = ""
        Dim mensagemDestino As MailMessage
        Dim aux1 As Integer = 0
        Dim aux2 As Integer = 0
        Dim tam As Integer = 0
        Dim NomeDaEmpresa As String = ""


        vsmtpname = Fu_le_Meuini("email", "smtp", 100)
        vEmail = Fu_le_Meuini("email", "email", 100)
        ' A missing server or sender shows a message and leaves before any message is built;
        ' ws_erro is not touched, so a caller still sees its previous value.
        If vsmtpname = "" Then
            MsgBox("Informe o nome do servidor SMTP ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If
        If vEmail = "" Then
            MsgBox("Informe o endereço de Email de Origem ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If


        mensagemDestino = New MailMessage
        aux1 = 1
        aux2 = 0
        ' vDestinatario is taken as a single address; MailAddress throws on a value it cannot
        ' parse, and because this comes before the Try, that exception reaches the caller.
        mensagemDestino.To.Add(New MailAddress(vDestinatario))
        aux1 = 1

        ' Splits the copy list on ";". Example: "a@x;b@y": at x = 4, aux2 = 3 and Mid(1, 3) =
        ' "a@x" is added, then aux1 becomes 5 and the tail "b@y" is added after the loop. An empty
        ' piece such as the one in ";;" is skipped by the Trim test.
        If Trim(EmailCópia) <> "" Then
            tam = Len(EmailCópia)
            For x = 1 To tam
                If Mid(EmailCópia, x, 1) = ";" Then
                    aux2 = x - 1
                    If Trim(Mid(EmailCópia, aux1, aux2 - aux1 + 1)) <> "" Then mensagemDestino.CC.Add(New MailAddress(Mid(EmailCópia, aux1, aux2 - aux1 + 1)))
                    ' aux1 + (aux2 - aux1) + 2 reduces to aux2 + 2, which is x + 1, the first
                    ' character after the ";".
                    aux1 = aux1 + (aux2 - aux1) + 2
                End If
                aux2 = aux2 + 1
            Next
            ' The text after the last ";", unless blank, is added as the final copy address, up to 100
            ' characters. When there is no ";", this is the whole value.
            If Trim(Mid(EmailCópia, aux1, 100)) <> "" Then mensagemDestino.CC.Add(New MailAddress(Mid(EmailCópia, aux1, 100)))
        End If

        ' A non-empty "copia" setting is added as a blind copy on every message this method sends.
        If Trim(Fu_le_Meuini("email", "copia", 100)) <> "" Then
            mensagemDestino.Bcc.Add(New MailAddress(Fu_le_Meuini("email", "copia", 100)))
        End If

        mensagemDestino.From = New MailAddress(vEmail)
        mensagemDestino.IsBodyHtml = False
        mensagemDestino.Subject = vAssunto

        If Trim(vAnexo) <> "" Then
            mensagemDestino.Attachments.Add(New Attachment(vAnexo))
        End If

        ' Each ListaDeBoletos entry is looked up as App_Path()\nfe\boletos\<entry>.pdf. A found
        ' file is attached and its name appended to the body on a new line; a missing one is only
        ' logged, and the mail still goes out.
        For x = 0 To (ListaDeBoletos.Count - 1)
            If Dir(App_Path() + "\nfe\boletos\" + ListaDeBoletos(x) + ".pdf", FileAttribute.Normal) <> "" Then
                mensagemDestino.Attachments.Add(New Attachment(App_Path() + "\nfe\boletos\" + ListaDeBoletos(x) + ".pdf"))
                vCorpo = vCorpo + " " + vbCr + vbLf
                vCorpo = vCorpo + ListaDeBoletos(x) + vbCr + vbLf
            Else
                MeuLog.log("" & Now & " - Boleto: " + ListaDeBoletos(x) + ".pdf Não encontrado.", "LogNFeXML.dat")
            End If
        Next

        ' When logoEmpresa.jpg exists, the body is sent as an HTML alternate view with the logo
        ' embedded; otherwise the plain vCorpo, including any boleto names added above, becomes
        ' Body.
        If (Dir(App_Path() + "\logoEmpresa.jpg", FileAttribute.Normal) <> "") Then
            Dim vNomeEmpresa As String
            vNomeEmpresa = ""
            If Trim(Fu_le_Meuini("NotaFiscal", "siteempresa", 300)) <> "" Then
                vNomeEmpresa = Trim(Fu_le_Meuini("NotaFiscal", "siteempresa", 300))
            Else
                vNomeEmpresa = " "
            End If
            Dim corpo As AlternateView
            Dim Midia As LinkedResource = New LinkedResource(App_Path() + "\logoEmpresa.jpg")
            Midia.ContentId = "Logo"
            ' cid:Logo in the img tag matches the ContentId set above, which ties the image to the
            ' linked file. The siteempresa text, or a single space when it is blank, sits beside
            ' the logo, and vCorpo is appended after the closing html tag.
            corpo = AlternateView.CreateAlternateViewFromString("<html><body><table border=2><tr width=100%><td><img src=cid:Logo alt=nomeempresa /></td><td>" + vNomeEmpresa + "</td></tr></table><hr/></body></html>" + vCorpo, Nothing, "text/html")
            corpo.LinkedResources.Add(Midia)
            mensagemDestino.AlternateViews.Add(corpo)
        Else
            mensagemDestino.Body = vCorpo
        End If

        'Envia mensagem ...
        Dim Servidor As SmtpClient = Nothing
        Try
            Servidor = New SmtpClient(vsmtpname)
            Servidor.Credentials = New System.Net.NetworkCredential(Fu_le_Meuini("email", "usuario", 100), Fu_le_Meuini("email", "senha", 100))
            ' Only "N" in "autenticar" turns SSL off; blank or any other value turns it on.
            If (Fu_le_Meuini("email", "autenticar", 3).Trim.ToUpper = "N") Then
                Servidor.EnableSsl = False
            Else
                Servidor.EnableSsl = True
            End If
            ' The setting string is converted implicitly to Integer; a blank or non-numeric value
            ' throws inside the Try and is handled as a failed send.
            Servidor.Port = Fu_le_Meuini("email", "porta", 100)
            ' Val gives 0 for a blank or non-numeric timeout setting.
            Servidor.Timeout = Val(Fu_le_Meuini("email", "timeout", 100))
            ' Every send here waits three seconds on the calling thread first.
            System.Threading.Thread.Sleep(3000)
            Servidor.Send(mensagemDestino)
            MeuLog.log("" & Now & " - Email Enviado para: " + vDestinatario, "LogNFeXML.dat")
            ws_erro = "0"
            mensagemDestino.Dispose()
            mensagemDestino = Nothing
        Catch ex As Exception
            ' Failure is only logged with the note number, with no message box; the message is
            ' disposed in both branches.
            MeuLog.log("" & Now & " - Erro Durante Envio de Email, Nota Fiscal: " + NúmeroDaNota + " - " + Err.Description, "LogNFeXML.dat")
            ws_erro = "1"
            mensagemDestino.Dispose()
            mensagemDestino = Nothing
        End Try
        If Servidor IsNot Nothing Then Servidor.Dispose()

    End Sub

    Public Sub EnviaEmail(vDestinatario As String, vAssunto As String, vCorpo As String, vSMTP As String, vPrioridade As System.Net.Mail.MailPriority, Optional vAnexo As String = "", Optional EmailCópia As String = "", Optional NúmeroDaNota As String = "", Optional Chave As String = "")
        Dim vsmtpname As String = ""
        Dim mAutentica As String
        Dim vEmail As String = ""
        Dim mensagemDestino As MailMessage
        Dim aux1 As Integer = 0
        Dim aux2 As Integer = 0
        Dim tam As Integer = 0
        Dim x As Integer = 0
        Dim NomeDaEmpresa As String = ""

        vsmtpname = Fu_le_Meuini("NotaFiscal", "smtp", 100)
        vEmail = Fu_le_Meuini("NotaFiscal", "email", 100)
        If vsmtpname = "" Then
            MsgBox("Informe o nome do servidor SMTP ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If
        If vEmail = "" Then
            MsgBox("Informe o endereço de Email de Origem ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If


        mensagemDestino = New MailMessage
        aux1 = 1
        aux2 = 0

        Dim separador As String = ";"
        ' Each non-blank ";"-separated piece of vDestinatario is added as its own To address.
        Dim lista() As String = Split(vDestinatario, separador)
        ' MailAddressCollection.Add(String) parses each piece, so a malformed address throws here,
        ' outside the Try below.
        For x = 0 To (lista.Count - 1)
            If Trim(lista(x)) <> "" Then mensagemDestino.To.Add(lista(x))
        Next
        Dim NomeDoArquivo As String = ""

        If Trim(Fu_le_Meuini("NotaFiscal", "Copia", 100)) <> "" Then
            mensagemDestino.Bcc.Add(New MailAddress(Fu_le_Meuini("NotaFiscal", "Copia", 300).Trim))
        End If

        mensagemDestino.From = New MailAddress(vEmail)
        mensagemDestino.Subject = vAssunto

        ' vAnexo is reassigned, so the XML and PDF paths come from ws_chave and not from the value
        ' passed in.
        vAnexo = PathResposta + "\" + ws_chave + "-nfe.xml"

        ' A missing XML or PDF does not stop the send: it is logged, noted in Obs, and the mail
        ' goes out without that file.
        If System.IO.File.Exists(vAnexo) Then
            mensagemDestino.Attachments.Add(New Attachment(vAnexo))
            Obs.Text = Obs.Text + Now() + " - XML anexado: " + vAnexo + vbCr + vbLf
        Else
            MeuLog.log("" & Now & " - XML não encontrado: " + vAnexo, "LogNFeXML.dat")
            Obs.Text = Obs.Text + Now() + " - XML não encontrado: " + vAnexo + vbCr + vbLf
        End If

        vAnexo = PathPDF + "\" + ws_chave + "-nfe.pdf"

        If System.IO.File.Exists(vAnexo) Then
            mensagemDestino.Attachments.Add(New Attachment(vAnexo))
            Obs.Text = Obs.Text + Now() + " - PDF anexado: " + vAnexo + vbCr + vbLf
        Else
            MeuLog.log("" & Now & " - PDF não encontrado: " + vAnexo, "LogNFeXML.dat")
            Obs.Text = Obs.Text + Now() + " - PDF não encontrado: " + vAnexo + vbCr + vbLf
        End If


        '******************************
        '*** expandir boletos aqui ****
        '******************************
        If Trim(Fu_le_Meuini("NotaFiscal", "EnviarBoletosEmail", 3)).ToUpper = "S" Then
            ' Under EnviarBoletosEmail = "S", each ListaDeBoletos entry is looked for as
            ' <entry>.pdf in DiretorioFonteBoleto; found files are attached, and every entry,
            ' found or not, is logged and listed in Obs.
            If ListaDeBoletos.Count > 0 Then

                Obs.Text = Obs.Text + Now() + " - anexando Boletos" + vbCr + vbLf
                For x = 0 To (ListaDeBoletos.Count - 1)
                    NomeArquivo = ListaDeBoletos(x) + ".pdf"
                    vAnexo = DiretorioFonteBoleto.FullName + "\" + NomeArquivo
                    If System.IO.File.Exists(DiretorioFonteBoleto.FullName + "\" + NomeArquivo) Then
                        mensagemDestino.Attachments.Add(New Attachment(vAnexo))
                        MeuLog.log("" & Now & " - Boleto anexado: " + NomeArquivo, "LogNFeXML.dat")
                        Obs.Text = Obs.Text + Now() + " - Boleto anexado: " + NomeArquivo + vbCr + vbLf
                    Else
                        MeuLog.log("" & Now & " - Boleto não encontrado: " + NomeArquivo, "LogNFeXML.dat")
                        Obs.Text = Obs.Text + Now() + " - Boleto não encontrado: " + NomeArquivo + vbCr + vbLf
                    End If
                Next
            End If
        End If


        If Trim(Fu_le_Meuini("NotaFiscal", "EnviarBoletos", 3)).ToUpper = "S" Then
            ' EnviarBoletos is a separate setting that attaches one <NúmeroDaNota>.pdf from
            ' App_Path()\nfe\boletos; with both settings "S", both sets of files are attached.
            If System.IO.File.Exists(App_Path() + "\nfe\boletos\" + NúmeroDaNota + ".pdf") Then
                mensagemDestino.Attachments.Add(New Attachment(App_Path() + "\nfe\boletos\" + NúmeroDaNota + ".pdf"))
                MeuLog.log("" & Now & " - Boleto anexado: " + NúmeroDaNota, "LogNFeXML.dat")
                Obs.Text = Obs.Text + "- Boleto anexado: " + NúmeroDaNota + vbCr + vbLf
            Else
                MeuLog.log("" & Now & " - Boleto não encontrado: " + NúmeroDaNota, "LogNFeXML.dat")
                Obs.Text = Obs.Text + "- Boleto não encontrado." + vbCr + vbLf
            End If
        End If

        If (Fu_le_Meuini("NotaFiscal", "EnvioEmailHtml", 3).Trim.ToUpper = "S") Then
            Dim corpo As AlternateView
            ' HTML mode embeds logo.jpg (not logoEmpresa.jpg) under ContentId "Logo", and here
            ' vCorpo comes before the markup, the reverse of EnviarEmailWalleg.
            mensagemDestino.IsBodyHtml = True
            Dim Midia As LinkedResource = New LinkedResource(App_Path() + "\logo.jpg")
            Midia.ContentId = "Logo"
            Dim auxCorpo As String = "<html><body><table border=0><tr width=50%><td><img src=cid:Logo alt=/></td><td></td></tr></table><hr/></body></html>"
            corpo = AlternateView.CreateAlternateViewFromString(vCorpo + auxCorpo, Nothing, "text/html")
            corpo.LinkedResources.Add(Midia)
            mensagemDestino.AlternateViews.Add(corpo)
        Else
            mensagemDestino.IsBodyHtml = False
            mensagemDestino.Body = vCorpo
        End If
        'Envia mensagem ...
        Dim Servidor As SmtpClient = Nothing
        Try
            Servidor = New SmtpClient(vsmtpname)
            Servidor.Credentials = New System.Net.NetworkCredential(Fu_le_Meuini("NotaFiscal", "usuario", 100), Fu_le_Meuini("NotaFiscal", "senha", 100))
            Servidor.Host = vsmtpname
            ' Here SSL is on only when the setting is "S", so a blank value turns it off, unlike
            ' the other two senders, where only "N" turns it off.
            If (Fu_le_Meuini("NotaFiscal", "SSL", 3).Trim.ToUpper = "S") Then
                Servidor.EnableSsl = True
            Else
                Servidor.EnableSsl = False
            End If
            Servidor.Port = Fu_le_Meuini("NotaFiscal", "porta", 100)
            Servidor.Timeout = Val(Fu_le_Meuini("NotaFiscal", "timeout", 100))
            System.Threading.Thread.Sleep(3000)
            Servidor.Send(mensagemDestino)

            ws_erro = "0"
        Catch ex As Exception
            ' A send failure is shown in a message box but not logged here; ws_erro becomes "1".
            MsgBox("Erro ao enviar e-mail : " & Err.Description)
            ws_erro = "1"
        End Try
        If Servidor IsNot Nothing Then Servidor.Dispose()
        ' "Email Enviado" is added to Obs only on success; the client and the message are disposed
        ' after either outcome.
        If ws_erro = "0" Then
            Obs.Text = Obs.Text + "- Email Enviado." + vbCr + vbLf
        End If
        mensagemDestino.Dispose()
        mensagemDestino = Nothing
    End Sub

    Public Sub EnviaEmailBoleto(vDestinatario As String, vAssunto As String, vCorpo As String, vSMTP As String, vPrioridade As System.Net.Mail.MailPriority, Optional vAnexo As String = "", Optional EmailCópia As String = "", Optional NúmeroDaNota As String = "", Optional Chave As String = "")
        Dim vsmtpname As String = ""
        Dim mAutentica As String
        Dim vEmail As String = ""
        Dim mensagemDestino As MailMessage
        Dim aux1 As Integer = 0
        Dim aux2 As Integer = 0
        Dim tam As Integer = 0
        Dim x As Integer = 0
        Dim NomeDaEmpresa As String = ""

        vsmtpname = Fu_le_Meuini("NotaFiscal", "smtp", 100)
        vEmail = Fu_le_Meuini("NotaFiscal", "email", 100)
        If vsmtpname = "" Then
            MsgBox("(Boleto) Informe o nome do servidor SMTP ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If
        If vEmail = "" Then
            MsgBox("(Boleto) Informe o endereço de Email de Origem ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If

        mensagemDestino = New MailMessage
        aux1 = 1
        aux2 = 0
        ' Only one recipient is accepted here, and as in EnviarEmailWalleg, an address MailAddress
        ' rejects throws before the Try.
        mensagemDestino.To.Add(New MailAddress(vDestinatario))

        If Trim(Fu_le_Meuini("NotaFiscal", "Copia", 100)) <> "" Then
            mensagemDestino.Bcc.Add(New MailAddress(Fu_le_Meuini("NotaFiscal", "Copia", 300).Trim))
        End If

        mensagemDestino.From = New MailAddress(vEmail)
        mensagemDestino.IsBodyHtml = False
        mensagemDestino.Subject = vAssunto

        '******************************
        '*** expandir boletos aqui ****
        '******************************
        Obs.Text = Obs.Text + Now() + " - anexando Boletos" + vbCr + vbLf
        ' The "anexando Boletos" line is written to Obs before this check, so it appears even when
        ' the setting is off and nothing is attached; the mail is then sent with the text body
        ' alone.
        If Trim(Fu_le_Meuini("NotaFiscal", "EnviarBoletosEmail", 3)).ToUpper = "S" Then
            For x = 0 To (ListaDeBoletos.Count - 1)
                NomeArquivo = ListaDeBoletos(x) + ".pdf"
                vAnexo = DiretorioFonteBoleto.FullName + "\" + NomeArquivo


                If System.IO.File.Exists(DiretorioFonteBoleto.FullName + "\" + NomeArquivo) Then
                    mensagemDestino.Attachments.Add(New Attachment(vAnexo))

                    MeuLog.log("" & Now & " - Boleto anexado: " + NomeArquivo, "LogNFeXML.dat")
                    Obs.Text = Obs.Text + Now() + " - Boleto anexado: " + NomeArquivo + vbCr + vbLf
                Else
                    MeuLog.log("" & Now & " - Boleto não encontrado: " + NomeArquivo, "LogNFeXML.dat")
                    Obs.Text = Obs.Text + Now() + " - Boleto não encontrado: " + NomeArquivo + vbCr + vbLf
                End If
            Next
        End If

        ' The body starts with the subject, then a line break, then vCorpo.
        mensagemDestino.Body = vAssunto + " " + vbCr + vbLf + vCorpo

        'Envia mensagem ...
        Dim Servidor As SmtpClient = Nothing
        Try
            Servidor = New SmtpClient(vsmtpname)
            Servidor.Credentials = New System.Net.NetworkCredential(Fu_le_Meuini("NotaFiscal", "usuario", 100), Fu_le_Meuini("NotaFiscal", "senha", 100))
            ' As in EnviarEmailWalleg, only "N" turns SSL off, but the value is read from the
            ' "SSL" key of NotaFiscal.
            If (Fu_le_Meuini("NotaFiscal", "SSL", 3).Trim.ToUpper = "N") Then
                Servidor.EnableSsl = False
            Else
                Servidor.EnableSsl = True
            End If
            Servidor.Port = Fu_le_Meuini("NotaFiscal", "porta", 100)
            Servidor.Timeout = Val(Fu_le_Meuini("NotaFiscal", "timeout", 100))
            System.Threading.Thread.Sleep(3000)
            Servidor.Send(mensagemDestino)
            ws_erro = "0"
        Catch ex As Exception
            ' Failure is recorded three ways: in the log with the note number, in Obs, and in a
            ' message box.
            MeuLog.log("" & Now & " - (Boleto) Erro Durante Envio de Email, Nota Fiscal: " + NúmeroDaNota + " " + Err.Description, "LogNFeXML.dat")
            Obs.Text = Obs.Text + "- (Boleto) Erro Durante Envio de Email, Nota Fiscal: " + NúmeroDaNota + " " + Err.Description + vbCr + vbLf
            MsgBox("(Boleto) " & "Erro ao enviar e-mail : " & Err.Description)
            ws_erro = "1"
        End Try
        If Servidor IsNot Nothing Then Servidor.Dispose()
        If ws_erro = "0" Then
            MeuLog.log("" & Now & " - (Boleto) Email Enviado: " + vDestinatario, "LogNFeXML.dat")
            Obs.Text = Obs.Text + "- (Boleto) Email Enviado." + vbCr + vbLf
        End If
        mensagemDestino.Dispose()
        mensagemDestino = Nothing
    End Sub

    Private Sub Correção_Click(sender As Object, e As EventArgs)
    End Sub

End Class
