' Builds fiscal documents and drives their issuing through two paths. ProcessarSAT writes a fixed
' coupon description to an INI file and then talks to an external monitor by exchanging files: it
' clears the output file, writes a command to PathEntNfe, polls until a reply appears at
' PathSaiNfe, and reads that reply. ProcessarNota handles an electronic invoice from start to
' finish: it looks up the invoice, generates, signs and validates the XML, sends it, and asks for
' authorization. It then records the outcome in the form fields ws_chave, Xmotivo, Protocolo,
' Recibo and Status, which AtualizarFatura relies on, and runs the copy, print, billing and e-mail
' steps.
Imports System.Data.Sql
Imports ValvoDor
Imports ValvoDor.Nota
Imports ValvoDor.BuscaNota.Ambiente
Imports ValvoDor.BuscaNota.AutorizacaoNFe
Imports ValvoDor.Retorno
Imports ValvoDor.BuscaNota.Assinatura
Imports ValvoDor.BuscaNota.Validacao
Imports ValvoDor.BuscaNota.Certificado
Imports Reports
Imports System.IO.Path
Imports System.Xml.XPath
Imports BllNFe.Util
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports BllNFe
Imports System.Exception
Imports System.DateTime
Imports NotaFiscal.ConexaoBanco
Imports BarcodeLib
Imports System.Drawing.Imaging

Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form

#Region "Procedimentos"

    ''' <summary>
    ''' Every value in the coupon is hard-coded here, so this procedure always issues the same test
    ''' sale whatever the current invoice is.
    ''' </summary>
    Private Sub ProcessarSAT()
        ws_função = "SAT"
        ' The INI layout uses bracketed section headers, "key = value" lines and a blank line
        ' between sections, and decimals are written with a comma, as in "2,70".
        ws_linha = "[infCFe]" & vbCrLf
        ws_linha = ws_linha & "Versao = 0.07" & vbCrLf
        ws_linha = ws_linha & "[Identificacao]" & vbCrLf
        ws_linha = ws_linha & "CNPJ = 16716114000172" & vbCrLf
        ws_linha = ws_linha & "signAC =SGR-SAT SISTEMA DE GESTAO E RETAGUARDA DO SAT" & vbCrLf
        ws_linha = ws_linha & "cUF = 35" & vbCrLf
        ws_linha = ws_linha & "cNF = 111" & vbCrLf
        ws_linha = ws_linha & "nserieSAT = 900001894" & vbCrLf
        ws_linha = ws_linha & "nCFe = 111" & vbCrLf
        ws_linha = ws_linha & "dEmi = 04/07/2018" & vbCrLf
        ws_linha = ws_linha & "hEmi = 18:00:00" & vbCrLf
        ws_linha = ws_linha & "tpAmb = 2" & vbCrLf
        ws_linha = ws_linha & "numeroCaixa = 1" & vbCrLf
        ws_linha = ws_linha & "" & vbCrLf
        ws_linha = ws_linha & "[Emitente]" & vbCrLf
        ws_linha = ws_linha & "CNPJ = 82373077000171" & vbCrLf
        ws_linha = ws_linha & "IE = 111111111111" & vbCrLf
        ws_linha = ws_linha & "IM =" & vbCrLf
        ws_linha = ws_linha & "indRatISSQN = N" & vbCrLf
        ws_linha = ws_linha & "" & vbCrLf
        ws_linha = ws_linha & "[Destinatario]" & vbCrLf
        ws_linha = ws_linha & "CNPJCPF = 12345678909" & vbCrLf
        ws_linha = ws_linha & "xNome = Fulano de Tal" & vbCrLf
        ws_linha = ws_linha & "" & vbCrLf
        ws_linha = ws_linha & "[Entrega]" & vbCrLf
        ws_linha = ws_linha & "xLgr = Rua das Flores" & vbCrLf
        ws_linha = ws_linha & "nro = 100" & vbCrLf
        ws_linha = ws_linha & "xCpl =" & vbCrLf
        ws_linha = ws_linha & "xBairro = Centro" & vbCrLf
        ws_linha = ws_linha & "xMun = Cidade Exemplo" & vbCrLf
        ws_linha = ws_linha & "UF = SP" & vbCrLf
        ws_linha = ws_linha & "" & vbCrLf
        ws_linha = ws_linha & "[Produto001]" & vbCrLf
        ws_linha = ws_linha & "cProd = 1189" & vbCrLf
        ws_linha = ws_linha & "infAdProd = Teste de Produto" & vbCrLf
        ws_linha = ws_linha & "cEAN =" & vbCrLf
        ws_linha = ws_linha & "xProd = OVO VERMELHO" & vbCrLf
        ws_linha = ws_linha & "NCM = 48025610" & vbCrLf
        ws_linha = ws_linha & "Cfop = 5102" & vbCrLf
        ws_linha = ws_linha & "uCom = PC" & vbCrLf
        ws_linha = ws_linha & "Combustivel = 0" & vbCrLf
        ws_linha = ws_linha & "qCom = 1" & vbCrLf
        ws_linha = ws_linha & "vUnCom = 2,70" & vbCrLf
        ws_linha = ws_linha & "indRegra = A" & vbCrLf
        ws_linha = ws_linha & "vDesc = 0" & vbCrLf
        ws_linha = ws_linha & "vOutro = 0" & vbCrLf
        ws_linha = ws_linha & "vItem12741 = 137,00" & vbCrLf
        ws_linha = ws_linha & "" & vbCrLf
        ws_linha = ws_linha & "[ObsFiscoDet001001]" & vbCrLf
        ws_linha = ws_linha & "xCampoDet = Teste" & vbCrLf
        ws_linha = ws_linha & "xTextoDet = Texto Teste" & vbCrLf
        ws_linha = ws_linha & "" & vbCrLf
        ws_linha = ws_linha & "[ICMS001]" & vbCrLf
        ws_linha = ws_linha & "Orig = 0" & vbCrLf
        ws_linha = ws_linha & "CSOSN = 102" & vbCrLf
        ws_linha = ws_linha & "" & vbCrLf

        ws_linha = ws_linha & "[PIS001]" & vbCrLf
        ws_linha = ws_linha & "CST =99" & vbCrLf
        ws_linha = ws_linha & "" & vbCrLf
        ws_linha = ws_linha & "[COFINS001]" & vbCrLf
        ws_linha = ws_linha & "CST =99" & vbCrLf
        ws_linha = ws_linha & "" & vbCrLf
        ws_linha = ws_linha & "[Total]" & vbCrLf
        ws_linha = ws_linha & "vCFeLei12741 = 137,00" & vbCrLf
        ws_linha = ws_linha & "" & vbCrLf
        ws_linha = ws_linha & "[DescAcrEntr]" & vbCrLf
        ws_linha = ws_linha & "vDescSubtot = 0,00" & vbCrLf
        ws_linha = ws_linha & "" & vbCrLf
        ws_linha = ws_linha & "[Pagto001]" & vbCrLf
        ws_linha = ws_linha & "cMP = 01" & vbCrLf
        ws_linha = ws_linha & "vMP = 2,70" & vbCrLf
        ws_linha = ws_linha & "" & vbCrLf
        ws_linha = ws_linha & "[DadosAdicionais]" & vbCrLf
        ws_linha = ws_linha & "infCpl = Teste emissao CFe/SAT" & vbCrLf
        ws_linha = ws_linha & "" & vbCrLf
        ws_linha = ws_linha & "[ObsFisco001]" & vbCrLf
        ws_linha = ws_linha & "xCampo = ObsFisco 1" & vbCrLf
        ws_linha = ws_linha & "xTexto = Teste ObsFisco 1" & vbCrLf
        ' A write failure only shows a message and does not stop the command sequence below.
        ' Finally resets ws_erro to 0 whether or not the write worked.
        Try
            LogSefaz.log(ws_linha, App_Path() & "\SAT\sat.ini")
        Catch e As Exception ' catches any exception that occured in the try block
            MsgBox("Erro Gerando Arquivo Txt. " & Err.Description)
        Finally
            ws_erro = 0
        End Try

        ' Repaints the form before the blocking polling loops below freeze the UI thread.
        Me.Refresh()
        ws_ok = False
        Rejeição = False
        ' The old reply file is cleared before each command is written, so that the polling loop
        ' waits for the new reply and cannot pick up the previous one.
        LimparLog.logEvento(PathSaiNfe)
        ' The first command points the monitor at the INI file just written, using the same
        ' App_Path()\SAT\sat.ini location.
        MeuLog.log("SAT.CriarEnviarCFe(" & NotaFiscalEletronica.App_Path() & "\SAT\sat.ini)", PathEntNfe)

        ' Dir returns an empty string while the reply file does not exist, so the loop checks once
        ' per second. It has no timeout and blocks the UI thread until the monitor answers.
        Do While Dir(PathSaiNfe, vbNormal) = ""
            Call System.Threading.Thread.Sleep(1000)  ' pause 1 seconds
        Loop

        ' verifica a saida

        LerLog.log(ws_nota, PathSaiNfe)

        ' The same cycle of clear, command, wait and read repeats for each later command. Each one
        ' names a fixed XML path instead of a value taken from the reply read above.
        LimparLog.logEvento(PathSaiNfe)
        MeuLog.log("SAT.ImprimirExtratoVenda(C:\ACBrMonitorPLUS\Arqs\SAT\Vendas\82373077000171\201807\AD41180782373077000171599000018940013882058948.xml)", PathEntNfe)

        Do While Dir(PathSaiNfe, vbNormal) = ""
            Call System.Threading.Thread.Sleep(1000)  ' pause 1 seconds
        Loop
        ' verifica a saida
        LerLog.log(ws_nota, PathSaiNfe)

        LimparLog.logEvento(PathSaiNfe)
        MeuLog.log("SAT.ImprimirExtratoResumido(C:\ACBrMonitorPLUS\Arqs\SAT\Vendas\82373077000171\201807\AD41180782373077000171599000018940013882058948.xml)", PathEntNfe)

        Do While Dir(PathSaiNfe, vbNormal) = ""
            Call System.Threading.Thread.Sleep(1000)  ' pause 1 seconds

        Loop
        ' verifica a saida

        LerLog.log(ws_nota, PathSaiNfe)

        LimparLog.logEvento(PathSaiNfe)
        MeuLog.log("SAT.GerarPDFExtratoVenda(C:\ACBrMonitorPLUS\Arqs\SAT\Vendas\82373077000171\201807\AD41180782373077000171599000018940013882058948.xml)", PathEntNfe)

        Do While Dir(PathSaiNfe, vbNormal) = ""
            Call System.Threading.Thread.Sleep(1000)  ' pause 1 seconds

        Loop
        ' verifica a saida

        LerLog.log(ws_nota, PathSaiNfe)

        LimparLog.logEvento(PathSaiNfe)
        ' Cancels the coupon referenced by the fixed path. The next command prints the
        ' cancellation extract from the Cancelamentos folder rather than Vendas.
        MeuLog.log("SAT.CancelarCFe(C:\ACBrMonitorPLUS\Arqs\SAT\Vendas\82373077000171\201807\AD41180782373077000171599000018940013882058948.xml)", PathEntNfe)

        Do While Dir(PathSaiNfe, vbNormal) = ""
            Call System.Threading.Thread.Sleep(1000)  ' pause 1 seconds
        Loop
        ' verifica a saida

        LerLog.log(ws_nota, PathSaiNfe)

        LimparLog.logEvento(PathSaiNfe)
        MeuLog.log("SAT.ImprimirExtratoCancelamento(C:\ACBrMonitorPLUS\Arqs\SAT\Cancelamentos\82373077000171\201807\AD41180782373077000171599000018940013882058948.xml)", PathEntNfe)

        Do While Dir(PathSaiNfe, vbNormal) = ""
            Call System.Threading.Thread.Sleep(1000)  ' pause 1 seconds

        Loop
        ' verifica a saida

        LerLog.log(ws_nota, PathSaiNfe)

        LimparLog.logEvento(PathSaiNfe)
        MeuLog.log("SAT.GerarImpressaoFiscalMFe(C:\ACBrMonitorPLUS\Arqs\SAT\Vendas\82373077000171\201807\AD41180782373077000171599000018940013882058948.xml)", PathEntNfe)


        Do While Dir(PathSaiNfe, vbNormal) = ""
            Call System.Threading.Thread.Sleep(1000)  ' pause 1 seconds

        Loop
        ' verifica a saida

        LerLog.log(ws_nota, PathSaiNfe)

    End Sub

    ''' <summary>
    ''' Issues the electronic invoice whose number is ws_Nota. Steps run in a fixed order: generate,
    ''' sign, validate, send, query authorization, then update the invoice record and run the
    ''' follow-up steps.
    ''' </summary>
    Public Sub ProcessarNota(ws_Nota As String)

        Dim Ctr_Fatura As New BLL.Fatura
        Dim TB_Fatura As New Model.Fatura
        ' Nothing from the lookup ends the procedure with a message, before any form state
        ' changes.
        TB_Fatura = Ctr_Fatura.ConsultarFaturaPorNúmero(ws_Nota)
        If TB_Fatura Is Nothing Then
            MsgBox("Nota Fiscal Não Encontrada.")
            Exit Sub
        End If

        ' Status "100" is the same code treated as authorized further down. The key is still
        ' stored in ws_chave, so callers can reuse it without sending again.
        If TB_Fatura.Status = "100" Then
            MsgBox("Atenção, Esta NFe, Já Esta Autorizada, Chave: " & TB_Fatura.Chave)
            ws_chave = TB_Fatura.Chave
            Exit Sub
        End If
        ws_chave = TB_Fatura.Chave.Trim()
        ws_cliente = TB_Fatura.Cliente
        Me.Cursor = Cursors.WaitCursor
        Dim buscaCertificado As New Certificado
        Dim certificado As System.Security.Cryptography.X509Certificates.X509Certificate2
        ' The certificate is chosen by the serial number read from the SerialCert key in the
        ' NotaFiscal section of ArquivoIni.
        certificado = buscaCertificado.buscaPorSerial(BllNFe.Util.Fu_le_Meuini(ArquivoIni, "NotaFiscal", "SerialCert", 300))

        Obs.Text = Obs.Text & "- Gerando XML..." & vbCrLf
        '1- vamos gerar o xml...
        bllXmlNota = New BllNFe.MontarNota(App_Path)

        ' The invoice number is zero-padded to eight digits before generation; for example "123"
        ' parses to 123 and becomes "00000123". A non-numeric ws_Nota makes Integer.Parse throw.
        ' The returned key is written to the first selected grid row, so a row must be selected.
        Dim chave As String = bllXmlNota.CriaXmlNfe(Format(Integer.Parse(ws_Nota), "00000000"))
        Me.DataGridViewProcuraProduto.SelectedRows.Item(0).Cells("chave").Value = chave


        Obs.Text = Obs.Text & "- Assinando XML..." & vbCrLf
        '2- assinar o xml
        Dim assinador As New AssinarNota()
        ' The XML is loaded from App_Path\NFE\<chave>-nfe.xml, so CriaXmlNfe must have saved the
        ' file under that exact name.
        Dim nota As New Nota(App_Path() & "\NFE\" & chave & "-nfe.xml")
        nota.NotaId = chave
        ' Signing also uses the CSC and idCSC values from the NFC section, and the signed result
        ' replaces the nota instance.
        nota = assinador.assinaNota(nota, certificado, BllNFe.Util.Fu_le_Meuini(ArquivoIni, "NFC", "CSC", 100), BllNFe.Util.Fu_le_Meuini(ArquivoIni, "NFC", "idCSC", 100))
        CriarOcorrencia("ASS", "")
        Obs.Text = Obs.Text & "- Validando XML..." & vbCrLf
        '3- validar campos do xml gerado (validação básica de campos)
        Dim isValido = New ValidarNota().validarNota(nota, App_Path() & "\NFeSchemas\4.00\nfe_v4.00.xsd")
        ' Sending, authorization and every follow-up step run only when validarNota returns False.
        If isValido = False Then
            CriarOcorrencia("VAL", "")
            Dim retAutorizacao As New RetEnvioNota

            '4 definimos se a nota vai para a homologação ou produção
            Dim tipoAmbiente As New TipoAmbiente
            Dim atualizaXMLAuto As New BuscaNota.AutorizacaoNFe.AtualizaXMLAutorizado
            ' Only an exact "S" after Trim selects homologation. Any other value, including blank
            ' or lowercase "s", selects production, unlike the later flags, which are upper-cased
            ' first.
            If Fu_le_Meuini("NotaFiscal", "Homologacao", 3).Trim = "S" Then
                tipoAmbiente = TipoAmbiente.HOMOLOGACAO
            Else
                tipoAmbiente = TipoAmbiente.PRODUCAO
            End If

            Dim env As New EnviarNota
            ' Sending returns a receipt, and the authorization query below uses that receipt to
            ' get the final status.
            Dim enotaRecebida = env.Enviar(nota, CLng(ws_Nota), "4.00", certificado, tipoAmbiente)

            Dim respostaAutorizacao = retAutorizacao.Enviar(enotaRecebida.Recibo, "4.00", certificado, tipoAmbiente, nota)

            ' On status "100", the authorization is merged into the XML and the file is saved
            ' again. The result fields are then stored so that AtualizarFatura writes them to the
            ' invoice.
            If respostaAutorizacao.Status = "100" Then
                Obs.Text = Obs.Text & "- Nota Autorizada..." & vbCrLf
                nota.ConteudoXml = atualizaXMLAuto.atualizaXMLAutorizado(nota, "4.00", respostaAutorizacao)
                atualizaXMLAuto.salvarNotaAutorizada(nota)
                CriarOcorrencia("AUT", respostaAutorizacao.Motivo)
                MsgBox(respostaAutorizacao.Motivo, MsgBoxStyle.Information)
                ws_chave = chave
                Xmotivo = respostaAutorizacao.Motivo
                Protocolo = respostaAutorizacao.nProt
                Recibo = respostaAutorizacao.Recibo
                ' Recibo falls back to the protocol number when the response has no receipt. For
                ' example, if nProt is "123" and Recibo is Nothing, both are stored as "123".
                If Recibo Is Nothing Then Recibo = Protocolo
                Status = respostaAutorizacao.Status
                AtualizarFatura()
            Else
                Obs.Text = Obs.Text & "- Nota Rejeitada..." & vbCrLf
                CriarOcorrencia("REJ", respostaAutorizacao.Motivo)
                ws_chave = chave
                Xmotivo = respostaAutorizacao.Motivo
                Protocolo = respostaAutorizacao.nProt
                Recibo = respostaAutorizacao.Recibo
                Status = respostaAutorizacao.Status
                AtualizarFatura()
                MsgBox(respostaAutorizacao.Motivo, MsgBoxStyle.Information)
                Exit Sub
            End If

            Me.Cursor = Cursors.Default
            ' DoEvents lets the form repaint after the cursor change, before the long copy and
            ' print steps.
            Application.DoEvents()

            ' The authorized XML is copied first and the DANFE is printed from it afterward.
            CopiaXMLAutorizadosPastaPadraoXMLNFEDireto()
            ImprimirDanfeNFEDireto()

            ' Boleto creation and printing are separate flags, each active only when its INI value
            ' is "S" after trimming and upper-casing.
            If Trim(Fu_le_Meuini("NotaFiscal", "CriarBoletos", 3)).ToUpper = "S" Then GerarBoleto()
            If Trim(Fu_le_Meuini("NotaFiscal", "ImprimirBoletos", 3)).ToUpper = "S" Then
                ImprimirBoletoToolStripMenuItem.PerformClick()
            End If
            ' The NFeDireto flag chooses between EnviarXML and EnviarXMLACBR, so exactly one of
            ' the two runs.
            If UCase(Trim(Fu_le_Meuini("NotaFiscal", "NFeDireto", 3))) = "S" Then
                EnviarXML()
            Else
                EnviarXMLACBR()
            End If

            Me.Cursor = Cursors.Default
            ' VerificarNfe01 runs before ConexaoGarmevio is closed, so any database work it does
            ' still has the connection open.
            VerificarNfe01(ws_Nota)
            ConexaoGarmevio.Close()
            Obs.Text = Obs.Text & "Operação Concluída. " & vbCrLf

            ' Focus returns to NotaInicial, ready for the next invoice number.
            NotaInicial.Focus()

        End If
    End Sub

#End Region

End Class
