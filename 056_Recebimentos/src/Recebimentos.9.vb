' Produces a bank payment slip for the selected receivable by driving an external monitor through
' files, and offers helpers to build and send e-mail, turn an HTML slip into a PDF, and render it
' as a bitmap. Gerar_Boleto_Inter runs three stages in order: clear the list, include titles,
' generate the PDF. Each stage sets ws_função, clears PathSaiNfe, writes a command to PathEntNfe,
' polls until a response file appears, and reads it with LerLog. The stages share the class fields
' Recebimento, Cliente, Endereço and ws_linha, plus the ws_ok and xmotivo results checked after
' each read.
Imports System.Net.Mail


Imports System.Web
Imports System.IO


Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html.simpleparser

Imports System

Imports System.Windows.Forms
Imports System.Xml.Serialization


Imports System.Drawing.Printing
Imports System.Drawing.Text

Imports System.Data.SqlClient


Imports System.Drawing

Imports System.Drawing.Drawing2D
Imports System.Threading
Imports ImagePDF.WebsiteThumbnailImageGenerator

Partial Public Class Recebimentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The default, an empty address, adds no recipient. Body and attachments are left to the
    ''' caller.
    ''' </summary>
    Function PrepararEmail(Optional emailStr As String = "") As MailMessage

        Dim mail As New MailMessage()
        Dim remetente As New MailAddress("suporte@empresa.example", "Nome DE")
        ' In Visual Basic, Nothing compares equal to "", so passing Nothing also leaves the
        ' recipient list empty.
        If emailStr <> "" Then mail.To.Add(New MailAddress(emailStr))
        mail.From = remetente
        mail.Subject = "Teste de envio de Boleto Bancário"
        mail.IsBodyHtml = True ' True para mensagens usando tags HTML
        mail.Priority = MailPriority.High

        Return mail

    End Function

    Private Sub EnviarEmail(mail As MailMessage)

        ' A new client is built for every message, and Send blocks until delivery finishes or
        ' fails. No exception is caught here, so any SMTP failure reaches the caller.
        Dim smtp As New SmtpClient()
        smtp.Host = "smtp.gmail.com"
        smtp.Port = 25 '& outra para assinalar 587
        smtp.EnableSsl = True ' SSL – ou TLS Secure Sockets Layer
        smtp.Credentials = New System.Net.NetworkCredential("e-mail de acesso smtp", "senha") '* Valor cedido pelo servidor
        smtp.DeliveryMethod = SmtpDeliveryMethod.Network
        ' The timeout is in milliseconds: 60000 gives Send sixty seconds.
        smtp.Timeout = 60000 '* Valor cedido pelo servidor, pode variar/retirar

        smtp.Send(mail)
    End Sub

    Private Sub CriarPDF(_boletoPathHTML As String)

        ' The PDF is assembled in memory and written to disk only after Close, which completes the
        ' document. Every call writes the same boleto.pdf path, replacing the previous output.
        Dim document As New iTextSharp.text.Document()
        Dim memoryStream As New MemoryStream()
        Dim writerStream = PdfWriter.GetInstance(document, memoryStream)
        Dim stringReader As New StringReader(LerHtml(_boletoPathHTML))
        Dim worker As New HTMLWorker(document)

        document.Open()
        worker.Parse(stringReader)
        document.Close()

        File.WriteAllBytes(App_Path() & "\nfe\boletos\boleto.pdf", memoryStream.ToArray())
    End Sub


    Public Function LerHtml(_boletoPathHTML As String) As String
        ' If the file is missing, the method returns a single space rather than an empty string,
        ' so callers get no error and cannot tell a missing file apart from one holding just a
        ' space.
        Dim _result = My.Computer.FileSystem.FileExists(_boletoPathHTML)
        Dim _boletoHTML As String = " "
        If _result = True Then
            _boletoHTML = My.Computer.FileSystem.ReadAllText(_boletoPathHTML)
        End If
        Return _boletoHTML
    End Function

    Public Function GerarImagem(_boletoPathHTML As String) As String
        ' The small and medium sizes are identical, so both dimensions handed to the thumbnail
        ' generator are 680 by 1096.
        Dim smallHeight As Integer = 680
        Dim smallWidth As Integer = 1096

        Dim mediumHeight As Integer = 680
        Dim mediumWidth As Integer = 1096

        Dim largeThumb As Drawing.Bitmap = ImagePDF.WebsiteThumbnailImageGenerator.GetWebSiteThumbnail(_boletoPathHTML,
                                                                                                       mediumHeight, mediumWidth,
                                                                                                       smallHeight, smallWidth)

        ' The bitmap always goes to the same file in the temp folder, so each call overwrites the
        ' last image. It is disposed once saved, and only the path is returned.
        Dim output As String = IO.Path.Combine(IO.Path.GetTempPath(), "Boleto.bmp")

        largeThumb.Save(output)
        largeThumb.Dispose()

        Return output
    End Function


    Sub Gerar_Boleto_Inter()

        ' Activation is checked once more after Verificar_ACBR. If it is still off, nothing is
        ' written or sent.
        If AcbrAtivo = False Then
            Verificar_ACBR()
            If AcbrAtivo = False Then
                Exit Sub
            End If
        End If

        ' PathSaiNfe is cleared before the command is written, because the wait below ends as soon
        ' as any file exists there.
        ws_função = "limpar"
        LimparLog.log(PathSaiNfe)
        MeuLog.log("Boleto.limparlista", PathEntNfe)
        ' Polls once a second until a file exists at PathSaiNfe, asking every 30 seconds whether
        ' to keep waiting.
        Dim espera As Integer = 0
        ' For example, the prompt appears after 30, 60, 90 seconds and so on. Answering No
        ' abandons the whole slip.
        While Dir(PathSaiNfe) = ""
            Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Sub
            End If
        End While
        ' The response file gets one more second before LerLog reads it.
        Thread.Sleep(1000)
        LerLog.log("", PathSaiNfe)
        Me.Cursor = Cursors.Default
        ' A failed stage is only reported. Execution continues to the next step either way.
        If ws_ok = False Then
            MsgBox("Erro: " & xmotivo)
        End If

        Try
            ' Stale files are removed first, so the later existence check on boleto.pdf only finds
            ' a PDF produced during this run.
            If System.IO.File.Exists(PathAcBrNfeMonitor & "\arqs\titulos.ini") Then System.IO.File.Delete(PathAcBrNfeMonitor & "\arqs\titulos.ini")
        Catch ex As Exception
            MsgBox("Erro excluindo arquivo titulos.ini. " & Err.Description)
        End Try

        Try
            If System.IO.File.Exists(PathAcBrNfeMonitor & "\boleto.pdf") Then System.IO.File.Delete(PathAcBrNfeMonitor & "\boleto.pdf")
        Catch ex As Exception
            MsgBox("Erro excluindo arquivo pdf padrão. " & Err.Description)
        End Try

        ' Each lookup that returns Nothing stops the method before titulos.ini is written. Only
        ' the first record, Recebimento(0), is used from here on.
        Recebimento = Orecebimento.ConsultarTítuloPorNúmero(txtCodigo.Text, txtNumDoc.Text)
        If Recebimento Is Nothing Then
            MsgBox("Erro na leitura do documento. " & Err.Description, vbInformation)
            Exit Sub
        End If

        Cliente = OClientes.ConsultarClientePorCódigo(Recebimento(0).IdCliente)
        If Cliente Is Nothing Then
            MsgBox("Erro na leitura do cliente. " & Err.Description, vbInformation)
            Exit Sub
        End If

        ' The address is looked up with the client code and a fixed second argument of 1.
        Endereço = Oendereços.ConsultarEndereçoPorCódigo(Cliente.CodigoCliente, 1)
        If Endereço Is Nothing Then
            MsgBox("Verificar endereço do cliente. " & Err.Description, vbInformation)
            Exit Sub
        End If

        ' ws_linha accumulates an INI section, [Titulo1], that the monitor reads when titles are
        ' included. NumeroDocumento and NossoNumero both carry the title number.
        ws_linha = "[Titulo1]" & vbNewLine

        ws_linha += " " & vbNewLine
        ws_linha += "NumeroDocumento=" & Recebimento(0).NumeroTitulo & vbNewLine
        ws_linha += "NossoNumero=" & Recebimento(0).NumeroTitulo & vbNewLine
        ws_linha += "carteira=112" & vbNewLine

        ' FormatNumber uses the current culture with two decimals and group separators. Under
        ' pt-BR, a value of 1234.5 becomes 1.234,50.
        ws_linha += "ValorDocumento=" & FormatNumber(Recebimento(0).Valor, 2) & vbNewLine
        ws_linha += "Vencimento=" & Recebimento(0).Vencimento & vbNewLine
        ' Dates are concatenated with the culture's default date format, so the text depends on
        ' the machine's regional settings.
        ws_linha += "DataDocumento=" & Today & vbNewLine
        ws_linha += "DataProcessamento=" & Today & vbNewLine
        ws_linha += "DataAbatimento=" & vbNewLine
        ws_linha += "DataDesconto=" & vbNewLine
        ws_linha += "DataMoraJuros=" & vbNewLine
        ws_linha += "DiasDeProtesto=" & vbNewLine
        ws_linha += "DiasDeNegativacao=" & vbNewLine
        ws_linha += "DataProtesto=" & vbNewLine

        ws_linha += "DataNegativacao=" & vbNewLine
        ws_linha += "DataMulta=" & vbNewLine
        ' Both the write-off date here and DataLimitePagto below are the due date plus 60 days.
        ws_linha += "DataBaixa=" & Recebimento(0).Vencimento.AddDays(60) & vbNewLine

        ws_linha += "DiasDeProtesto=" & vbNewLine
        ws_linha += "ValorAbatimento=" & vbNewLine
        ws_linha += "ValorDesconto=" & vbNewLine
        ws_linha += "ValorMoraJuros=" & vbNewLine
        ws_linha += "ValorIOF=" & vbNewLine
        ws_linha += "ValorOutrasDespesas=" & vbNewLine
        ws_linha += "MultaValorFixo=" & vbNewLine
        ws_linha += "PercentualMulta=" & vbNewLine
        ws_linha += "LocalPagamento = Pagável em qualquer agência bancária mesmo após o vencimento=" & vbNewLine
        ws_linha += "Especie = DM" & vbNewLine

        ws_linha += "EspecieMod= R$" & vbNewLine
        ws_linha += "DataLimitePagto=" & Recebimento(0).Vencimento.AddDays(60) & vbNewLine

        ws_linha += " " & vbNewLine

        ' Client and address values are inserted as they are, without escaping. A value containing
        ' a line break would split its key across lines.
        ws_linha += "Sacado.NomeSacado =" & Cliente.RazaoSocial & vbNewLine
        ws_linha += "Sacado.CNPJCPF =" & Cliente.CgcCpf & vbNewLine
        ws_linha += "Sacado.Pessoa =1" & vbNewLine
        ws_linha += "Sacado.Logradouro=" & Endereço.Rua & vbNewLine
        ws_linha += "Sacado.Numero=" & Endereço.Numero & vbNewLine
        ws_linha += "Sacado.Bairro=" & Endereço.Bairro & vbNewLine
        ws_linha += "Sacado.Complemento=" & Endereço.Complemento & vbNewLine
        ws_linha += "Sacado.Cidade=" & Endereço.Cidade & vbNewLine
        ws_linha += "Sacado.UF=" & Endereço.Estado & vbNewLine
        ws_linha += "Sacado.CEP=" & Endereço.CEP & vbNewLine
        ws_linha += "Sacado.Email=" & Cliente.Email & vbNewLine
        ws_linha += " " & vbNewLine
        ws_linha += "Mensagem=" & vbNewLine

        ws_linha += "Detalhamento=Dados Fatura 1|Dados Fatura 2|Dados Fatura 3" & vbNewLine
        ws_linha += "Informativo = Informativo de Boleto1|Informativo de Boleto2|Informativo de Boleto3" & vbNewLine

        ws_linha += "Competencia=" & vbNewLine
        ws_linha += "ArquivoLogoEmp=" & vbNewLine

        ws_linha += "Verso = False" & vbNewLine
        ws_linha += "Instrucao1 = 10" & vbNewLine
        ws_linha += "Instrucao2 = 11" & vbNewLine
        ws_linha += "Instrucao3 =" & vbNewLine
        ws_linha += "Aceite = 1" & vbNewLine
        ws_linha += "OcorrenciaOriginal.TipoOcorrencia = 0" & vbNewLine
        ws_linha += "Parcela = 1" & vbNewLine
        ws_linha += "TotalParcelas = 1" & vbNewLine
        ws_linha += "SeuNumero = 20" & vbNewLine
        ws_linha += "TipoDiasProtesto = 0" & vbNewLine
        ws_linha += "CodigoNegativacao = 3" & vbNewLine
        ws_linha += "TipoDiasNegativacao = 0" & vbNewLine
        ws_linha += "TipoImpressao = 1" & vbNewLine
        ws_linha += "CodigoMora = 1" & vbNewLine
        ws_linha += "TipoDesconto = 0" & vbNewLine
        ws_linha += "TipoDesconto2 = 0" & vbNewLine
        ws_linha += "CarteiraEnvio = 0" & vbNewLine

        Try
            ' A failure to write the file is shown, but the include stage still runs. The Finally
            ' block resets ws_erro whatever the outcome.
            LogBoleto.log(ws_linha, PathAcBrNfeMonitor & "\arqs\titulos.ini")
        Catch ex As Exception
            MsgBox("Erro Gerando Arquivo Txt. " & Err.Description, vbOKOnly)
        Finally
            ws_erro = 0
        End Try

        ws_função = "incluir"
        LimparLog.log(PathSaiNfe)
        Thread.Sleep(1000)
        ' The include command passes the full path of the titulos.ini just written, so that file
        ' must exist before this line.
        MeuLog.log("Boleto.IncluirTitulos(" & PathAcBrNfeMonitor & "\arqs\titulos.ini)", PathEntNfe)
        Thread.Sleep(1000)
        espera = 0
        While Dir(PathSaiNfe) = ""
            Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Sub
            End If
        End While
        Thread.Sleep(1000)
        LerLog.log("", PathSaiNfe)
        Me.Cursor = Cursors.Default
        If ws_ok = False Then
            MsgBox("Erro: " & xmotivo)
        End If

        ' The PDF stage asks the monitor to produce boleto.pdf in its own folder, which is picked
        ' up after the wait.
        ws_função = "pdf"
        LimparLog.log(PathSaiNfe)
        MeuLog.log("Boleto.gerarpdf", PathEntNfe)
        Thread.Sleep(1000)
        espera = 0
        While Dir(PathSaiNfe) = ""
            Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Sub
            End If
        End While
        Thread.Sleep(1000)
        LerLog.log("", PathSaiNfe)
        Me.Cursor = Cursors.Default
        If ws_ok = False Then
            MsgBox("Erro: " & xmotivo)
        End If

        If System.IO.File.Exists(PathAcBrNfeMonitor & "\boleto.pdf") Then
            ' The existing per-title copy is deleted first, because File.Copy without the
            ' overwrite flag throws when the destination exists.
            If System.IO.File.Exists(App_Path() & "\nfe\boletos\" & Recebimento(0).NumeroTitulo & ".pdf") Then System.IO.File.Delete(App_Path() & "\nfe\boletos\" & Recebimento(0).NumeroTitulo & ".pdf")
            System.IO.File.Copy(PathAcBrNfeMonitor & "\boleto.pdf", App_Path() & "\nfe\boletos\" & Recebimento(0).NumeroTitulo & ".pdf")
        End If

        ' The file opens in the default PDF application. If the monitor produced no PDF, an
        ' earlier copy for the same title number is opened instead.
        If System.IO.File.Exists(App_Path() & "\nfe\boletos\" & Recebimento(0).NumeroTitulo & ".pdf") Then
            System.Diagnostics.Process.Start(App_Path() & "\nfe\boletos\" & Recebimento(0).NumeroTitulo & ".pdf")
        End If

    End Sub

End Class
