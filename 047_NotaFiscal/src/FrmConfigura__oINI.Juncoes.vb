' Fills the INI settings form and serves its helper buttons. On load each control gets one key
' from the NotaFiscal, Produtos, NFC or Danfe sections. The two last-number counters then come
' from the status table through the same handlers the ">>>" buttons use. Flags are held as "S"/"N"
' text and become checkbox states, text values are trimmed, and two combos select the first item
' starting with the stored value. Procurar lists the current user's personal certificates and
' copies the chosen serial into both certificate boxes, and Testar sends a test e-mail with the
' typed settings.
Partial Public Class FrmConfiguraçãoINI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the settings as estoque.ini holds them, so that Gravar writes back what is on
    ''' screen. The cancellation password is kept in the INI in its coded form and is not shown.
    ''' </summary>
    Private Sub FrmConfiguraçãoINI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Text keys are shown with leading and trailing spaces removed.
        txtCNPJAutorizado.Text = Fu_le_Meuini("NotaFiscal", "CNPJAutorizado", 300).Trim
        ' A flag is checked only when the stored value, trimmed and upper-cased, is exactly "S":
        ' "s" and " S " check it, while an empty value, "N" or "SIM" leave it clear.
        CheckCalcularFreteIBSCBS.Checked = (Fu_le_Meuini("NotaFiscal", "CalcularFreteIBSCBS", 3).Trim.ToUpper = "S")
        ' ReformaTributaria is read from the Produtos section, not NotaFiscal, as are the
        ' PIS/COFINS keys further down.
        CheckReforma.Checked = (Fu_le_Meuini("Produtos", "ReformaTributaria", 3).Trim.ToUpper = "S")
        CheckCopiarPDFSistema.Checked = (Fu_le_Meuini("NotaFiscal", "CopiarPdfPastaNFe", 3).Trim.ToUpper = "S")
        CheckKitBaixarEstoque.Checked = (Fu_le_Meuini("NotaFiscal", "BaixarEstoqueKit", 3).Trim.ToUpper = "S")
        CheckSeuPedido.Checked = (Fu_le_Meuini("NotaFiscal", "ConsultarPedidoCliente", 3).Trim.ToUpper = "S")
        CheckCalcularPartilhaEstado.Checked = (Fu_le_Meuini("NotaFiscal", "CalcularPartilhaNoEstado", 3).Trim.ToUpper = "S")
        CheckMoedas.Checked = (Fu_le_Meuini("NotaFiscal", "UtilizarMoedas", 3).Trim.ToUpper = "S")
        TxtMensagemFixa.Text = Fu_le_Meuini("NotaFiscal", "MensagemFixa", 300).Trim
        txtCartãoVisa.Text = Fu_le_Meuini("NotaFiscal", "CredenciadoraVisa", 300).Trim
        txtCartãoMastercard.Text = Fu_le_Meuini("NotaFiscal", "CredenciadoraMasterCard", 300).Trim
        CheckCertificadoEmpresa.Checked = (Fu_le_Meuini("NotaFiscal", "UtilizarCertificadoEmpresa", 3).Trim.ToUpper = "S")
        CheckGerarBoletoAutorizado.Checked = (Fu_le_Meuini("NotaFiscal", "GerarBoletoAutorizado", 3).Trim.ToUpper = "S")
        CheckExibirTotalNotas.Checked = (Fu_le_Meuini("NotaFiscal", "ExibirTotalNotas", 3).Trim.ToUpper = "S")
        CheckConsFinal.Checked = (Fu_le_Meuini("NotaFiscal", "ConsiderarTodosConsFinal", 3).Trim.ToUpper = "S")
        CheckOffLine.Checked = (Fu_le_Meuini("NotaFiscal", "UtilizarOFFLine", 3).Trim.ToUpper = "S")
        CheckMostrarDiferencaBaseIcms.Checked = (Fu_le_Meuini("NotaFiscal", "MostrarDiferencaBaseICMS", 3).Trim.ToUpper = "S")
        CheckAtrasarHorariosaida.Checked = (Fu_le_Meuini("NotaFiscal", "AtrasarDuasHorasNaSaida", 3).Trim.ToUpper = "S")
        CheckExtrairIcmsPisCofins.Checked = (Fu_le_Meuini("NotaFiscal", "RetirarIcmsPisCofins", 3).Trim.ToUpper = "S")
        TxtSérieNfe.Text = Fu_le_Meuini("NotaFiscal", "SerieNfe", 300).Trim
        txtCfop2PF.Text = Fu_le_Meuini("NotaFiscal", "CFOP2PF", 300).Trim
        txtCfop2PJ.Text = Fu_le_Meuini("NotaFiscal", "CFOP2PJ", 300).Trim
        CheckEmailHtml.Checked = (Fu_le_Meuini("NotaFiscal", "EnvioEmailHtml", 3).Trim.ToUpper = "S")
        CheckCodBarrasDescrição.Checked = (Fu_le_Meuini("NotaFiscal", "CodBarrasNaDescricao", 3).Trim.ToUpper = "S")
        CheckGerarGNRETodos.Checked = (Fu_le_Meuini("NotaFiscal", "GerarGNRETodos", 3).Trim.ToUpper = "S")
        CheckResponsávelTécnico.Checked = (Fu_le_Meuini("NotaFiscal", "ResponsavelTecnico", 3).Trim.ToUpper = "S")
        CheckBloquearFrete.Checked = (Fu_le_Meuini("NotaFiscal", "bloquearfrete", 3).Trim.ToUpper = "S")
        CheckDescriçãoDoProduto.Checked = (Fu_le_Meuini("NotaFiscal", "DescricaoDoProduto", 3).Trim.ToUpper = "S")
        CheckCobrarICMSSTParcela1.Checked = (Fu_le_Meuini("NotaFiscal", "cobrarIcmsSTnaPrimeiraParcela", 3).Trim.ToUpper = "S")
        CheckImprimirSimplificado.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirDanfeSimplificado", 3).Trim.ToUpper = "S")
        CheckBoxAvisarEstadoSitTributária.Checked = (Fu_le_Meuini("NotaFiscal", "AvisarEstadoComSituacaoTributaria", 3).Trim.ToUpper = "S")
        TextNaturezaSitTributária.Text = Fu_le_Meuini("NotaFiscal", "NaturezaSitTributaria", 300).Trim
        CheckListarRecebimentosFatura.Checked = (Fu_le_Meuini("NotaFiscal", "ListarRecebimentosEmFatura", 3).Trim.ToUpper = "S")
        CheckFretePisCofins.Checked = (Fu_le_Meuini("NotaFiscal", "CobrarFreteNoPis", 3).Trim.ToUpper = "S")
        CheckVerificarBoletoCliente.Checked = (Fu_le_Meuini("NotaFiscal", "VerificarBoletoCliente", 3).Trim.ToUpper = "S")
        CheckImprimirBoletos.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirBoletos", 3).Trim.ToUpper = "S")
        CheckBoxMultiusuário.Checked = (Fu_le_Meuini("NotaFiscal", "Multiusuario", 3).Trim.ToUpper = "S")
        CheckImprimirCelular.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirCelular", 3).Trim.ToUpper = "S")
        CheckBoxSeqItensAuto.Checked = (Fu_le_Meuini("NotaFiscal", "ItensNotaSequenciaAutomatica", 3).Trim.ToUpper = "S")
        CheckBloquearPedidoNFe.Checked = (Fu_le_Meuini("NotaFiscal", "bloquearPedidoComNfe", 3).Trim.ToUpper = "S")
        ' This flag is inverted. The box for ignoring IPI in the XML is checked when ImprimirIPI
        ' is "N", and an empty value leaves it clear.
        CheckIgnorarIPIXML.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirIPI", 3).Trim.ToUpper = "N")
        CheckImprimirTelefoneObs.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirTelefoneOBS", 3).Trim.ToUpper = "S")
        CheckBloquear.Checked = (Fu_le_Meuini("NotaFiscal", "BloquearInadimplente", 3).Trim.ToUpper = "S")
        CheckImprimirObsProduto.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirObsProduto", 3).Trim.ToUpper = "S")
        CheckImprimirComplementoProduto.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirComplementoProduto", 3).Trim.ToUpper = "S")
        CheckVerificarVolumes.Checked = (Fu_le_Meuini("NotaFiscal", "VerificarVolumes", 3).Trim.ToUpper = "S")
        CheckImprimirDuplicatasOBS.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirDuplicataObs", 3).Trim.ToUpper = "S")
        CheckImprimirFormaPagto.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirFormaPagto", 3).Trim.ToUpper = "S")
        CheckImprimirVencimentos.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirVencimentos", 3).Trim.ToUpper = "S")
        CheckImprimirDanfe.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirDanfe", 3).Trim.ToUpper = "S")
        CheckCopiarXML.Checked = (Fu_le_Meuini("NotaFiscal", "CopiarXML", 3).Trim.ToUpper = "S")
        ChkVerificarKit.Checked = (Fu_le_Meuini("NotaFiscal", "VerificarKit", 3).Trim.ToUpper = "S")
        ChkGerarFinanceiro.Checked = (Fu_le_Meuini("NotaFiscal", "GerarFinanceiro", 3).Trim.ToUpper = "S")
        ChkImprimirEndEntrega.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirEnderecoEntrega", 3).Trim.ToUpper = "S")
        CheckVerificarEndEntrega.Checked = (Fu_le_Meuini("NotaFiscal", "EnderecoEntrega", 3).Trim.ToUpper = "S")
        ChkEnviarXML.Checked = (Fu_le_Meuini("NotaFiscal", "EnviarXML", 3).Trim.ToUpper = "S")
        ChkImprimirBarrasNoProduto.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirBarrasNoProduto", 3).Trim.ToUpper = "S")
        ChkImprimirCodBarras.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirBarras", 3).Trim.ToUpper = "S")
        ' chkCalcularDifal is bound to the key CEST, not to a key carrying its own name.
        chkCalcularDifal.Checked = (Fu_le_Meuini("NotaFiscal", "CEST", 3).Trim.ToUpper = "S")
        CheckCopiarXMLAutorizado.Checked = (Fu_le_Meuini("NotaFiscal", "CopiarXmlAutorizados", 3).Trim.ToUpper = "S")
        CheckFecharAcbr.Checked = (Fu_le_Meuini("NotaFiscal", "fecharAcbr", 3).Trim.ToUpper = "S")
        CheckZerarCest.Checked = (Fu_le_Meuini("NotaFiscal", "ZerarCest", 3).Trim.ToUpper = "S")
        ChkDataSaida.Checked = (Fu_le_Meuini("NotaFiscal", "DataSaida", 3).Trim.ToUpper = "S")
        CheckHorasaida.Checked = (Fu_le_Meuini("NotaFiscal", "Horasaida", 3).Trim.ToUpper = "S")
        CheckBoletoNumOrigemPedido.Checked = (Fu_le_Meuini("NotaFiscal", "NumOrigemPedido", 3).Trim.ToUpper = "S")
        ChkHorarioVerao.Checked = (Fu_le_Meuini("NotaFiscal", "HorarioVerao", 3).Trim.ToUpper = "S")
        TxtPathACBR.Text = Fu_le_Meuini("NotaFiscal", "PathAcBrNfeMonitor", 300).Trim
        CheckCalcularICMSST.Checked = (Fu_le_Meuini("NotaFiscal", "CalcularIcmsST", 3).Trim.ToUpper = "S")
        ' This homologacao key belongs to the NotaFiscal section and is separate from the
        ' NotaFiscalServico section's Homologacao.
        checkHomologação.Checked = (Fu_le_Meuini("NotaFiscal", "homologacao", 3).Trim.ToUpper = "S")
        CheckGerarFinanceiroPedidoInterno.Checked = (Fu_le_Meuini("NotaFiscal", "GerarFinanceiroPedidoInterno", 3).Trim.ToUpper = "S")
        TxtLayout.Text = Fu_le_Meuini("NotaFiscal", "layout", 300).Trim
        TxtVersão.Text = Fu_le_Meuini("NotaFiscal", "versao", 300).Trim
        CheckSimples.Checked = (Fu_le_Meuini("NotaFiscal", "supersimples", 3).Trim.ToUpper = "S")
        TxtEmbalagemPadrão.Text = Fu_le_Meuini("NotaFiscal", "Embalagempadrao", 300).Trim
        TxtMarca.Text = Fu_le_Meuini("NotaFiscal", "Imprimirmarca", 300).Trim
        txtALturaPagina.Text = Fu_le_Meuini("NotaFiscal", "ImpressoraEtiqueta-Altura", 300).Trim
        txtLarguraPagina.Text = Fu_le_Meuini("NotaFiscal", "ImpressoraEtiqueta-Largura", 300).Trim
        TxtImpressoraEtiqueta.Text = Fu_le_Meuini("NotaFiscal", "ImpressoraEtiqueta", 300).Trim
        chkCobrarICMSNoFrete.Checked = (Fu_le_Meuini("NotaFiscal", "CobrarIcmsNoFrete", 3).Trim.ToUpper = "S")
        CheckCobrarIPINoFrete.Checked = (Fu_le_Meuini("NotaFiscal", "CobrarIPINoFrete", 3).Trim.ToUpper = "S")
        CheckImprimirObsDoPedido.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirOBSdoPedido", 3).Trim.ToUpper = "S")
        CheckImprimirQte.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirQtde", 3).Trim.ToUpper = "S")
        CheckImprimirReferência.Checked = (Fu_le_Meuini("NotaFiscal", "ImprimirReferencia", 3).Trim.ToUpper = "S")
        TxtBaseIcmsReduzida.Text = Fu_le_Meuini("NotaFiscal", "BaseDeCalculoReduzida", 300).Trim
        TxtMsgICMSReduzido.Text = Fu_le_Meuini("NotaFiscal", "MensagIcmsReduzido", 300).Trim
        TxtMsgICMSST.Text = Fu_le_Meuini("NotaFiscal", "MensagIcmsSubst", 300).Trim
        TxtPermiteAprovICMS.Text = Fu_le_Meuini("NotaFiscal", "RPA", 300).Trim
        TxtPastaWebNfe.Text = Fu_le_Meuini("NotaFiscal", "PastaWebNfe", 300).Trim
        chkEstoqueZero.Checked = (Fu_le_Meuini("NotaFiscal", "EstoqueZero", 3).Trim.ToUpper = "S")
        chkMatériaPrima.Checked = (Fu_le_Meuini("NotaFiscal", "VerificarMateriaPrima", 3).Trim.ToUpper = "S")
        ' The PIS and COFINS CST codes and rates come from the produtos section, not NotaFiscal.
        txtCstPis.Text = Fu_le_Meuini("produtos", "CSTPis", 300).Trim
        txtCSTCofins.Text = Fu_le_Meuini("produtos", "CSTCofins", 300).Trim
        TextAliqPis.Text = Fu_le_Meuini("produtos", "Pis", 300).Trim
        TextAliqCofins.Text = Fu_le_Meuini("produtos", "Cofins", 300).Trim
        ComboCondiçãoPagto.Text = Fu_le_Meuini("NotaFiscal", "CondicaoPagamentoPadrao", 300).Trim
        ChkVerificarPeso.Checked = (Fu_le_Meuini("NotaFiscal", "VerificarPeso", 3).Trim.ToUpper = "S")
        chkCriarBoletos.Checked = (Fu_le_Meuini("NotaFiscal", "CriarBoletos", 3).Trim.ToUpper = "S")
        CheckVisualizarBoletos.Checked = (Fu_le_Meuini("NotaFiscal", "VisualizarBoletos", 3).Trim.ToUpper = "S")
        chkEnviarBoletos.Checked = (Fu_le_Meuini("NotaFiscal", "EnviarBoletosEmail", 3).Trim.ToUpper = "S")
        CheckNFeDireto.Checked = (Fu_le_Meuini("NotaFiscal", "NFeDireto", 3).Trim.ToUpper = "S")
        ' rTextCertDigital is shown the bare serial, the same form of text that Procurar writes
        ' into it.
        rTextCertDigital.Text = Fu_le_Meuini("NotaFiscal", "SerialCert", 300).Trim
        ' CSC and idCSC are the only keys read from the NFC section.
        TxtCSC.Text = Fu_le_Meuini("NFC", "CSC", 300).Trim
        TxtIdCSC.Text = Fu_le_Meuini("NFC", "idCSC", 300).Trim
        ComboImpressoraDanfe.Text = Fu_le_Meuini("NotaFiscal", "ImpressoraDanfe", 300).Trim
        ComboImpressoraCupom.Text = Fu_le_Meuini("NotaFiscal", "ImpressoraCupom", 300).Trim
        ComboDanfeVias.Text = Fu_le_Meuini("NotaFiscal", "DanfeVias", 300).Trim
        ComboCupomVias.Text = Fu_le_Meuini("NotaFiscal", "CupomVias", 300).Trim
        txtemail.Text = Fu_le_Meuini("NotaFiscal", "email", 300).Trim
        TxtUsuario.Text = Fu_le_Meuini("NotaFiscal", "usuario", 300).Trim
        TxtSenha.Text = Fu_le_Meuini("NotaFiscal", "senha", 300).Trim
        TxtSMTP.Text = Fu_le_Meuini("NotaFiscal", "smtp", 300).Trim
        TxtCópia.Text = Fu_le_Meuini("NotaFiscal", "copia", 300).Trim
        TxtTimeOut.Text = Fu_le_Meuini("NotaFiscal", "timeout", 300).Trim
        TxtPorta.Text = Fu_le_Meuini("NotaFiscal", "porta", 300).Trim
        CheckSSL.Checked = (Fu_le_Meuini("NotaFiscal", "SSL", 3).Trim.ToUpper = "S")
        ' The XML, event XML and PDF folders, the logo folder and the NFC printer all come from
        ' the Danfe section, together with the two print flags below.
        TxtPastaXML.Text = Fu_le_Meuini("Danfe", "CaminhoXML", 300).Trim
        TextPastaXMLEvento.Text = Fu_le_Meuini("Danfe", "CaminhoXMLEvento", 300).Trim
        TextCaminhoPDF.Text = Fu_le_Meuini("Danfe", "caminhoPDF", 300).Trim
        TextCaminhoPDFEvento.Text = Fu_le_Meuini("Danfe", "caminhoPDFEvento", 300).Trim
        TextPastaLogo.Text = Fu_le_Meuini("Danfe", "CaminhoLogo", 300).Trim
        TextImpressoraNFC.Text = Fu_le_Meuini("Danfe", "impressoraNFC", 300).Trim
        ' The box named Check shows ImprimirDanfeACBR.
        Check.Checked = (Fu_le_Meuini("Danfe", "ImprimirDanfeACBR", 3).Trim.ToUpper = "S")
        CheckImprimirLogo.Checked = (Fu_le_Meuini("Danfe", "ImprimirLogo", 3).Trim.ToUpper = "S")
        txtCasaDecimal.Text = Fu_le_Meuini("NotaFiscal", "CasaDecimal", 10).Trim
        ' FindString returns the index of the first item whose text begins with the stored value,
        ' ignoring case, or -1 when none does, which leaves the combo with no selection. For
        ' example, a stored "1" selects the first item starting with "1".
        ComboIndicadorPresença.SelectedIndex = ComboIndicadorPresença.FindString(Fu_le_Meuini("NotaFiscal", "IndPres", 3).Trim)
        ' ComboFrete takes the stored text directly instead of searching its items, as
        ' ComboCondiçãoPagto and the printer combos do above.
        ComboFrete.Text = Fu_le_Meuini("NotaFiscal", "frete", 3).Trim
        ComboFormaPagto.SelectedIndex = ComboFormaPagto.FindString(Fu_le_Meuini("NotaFiscal", "FormaPagamentoPadrao", 3).Trim)
        ' Gravar writes both numbers back into status, so they are shown as ">>>" brings them.
        Button4_Click(sender, e)
        ' The button handlers are called directly with Load's own arguments; neither handler reads
        ' them, so this is the same as pressing both ">>>" buttons.
        Button5_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The two ">>>" buttons bring the company's counters (status.NúmeroFatura, NúmeroConsumo: its one row) into their boxes.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' VerificarUltimoRegistro reads the named column of the named table. Appending "" gives
        ' the box text even when it returns Nothing or DBNull.
        txtÚltimaNota.Text = VerificarUltimoRegistro("NúmeroFatura", "status") & ""
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' The same read as Button4, for NúmeroConsumo into txtUltimoNFCe.
        txtUltimoNFCe.Text = VerificarUltimoRegistro("NúmeroConsumo", "status") & ""
    End Sub

    ''' <summary>
    ''' Procurar (Certificado tab): the certificates of the user's store "MY", where ValvoDor's
    ''' Certificado.buscaPorSerial finds the one the notes are signed with, in the chooser it uses (X509Certificate2UI);
    ''' the serial of the one chosen goes to both boxes that Gravar saves (empresa.Serial and [NotaFiscal]SerialCert).
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' "MY" is the personal store. With CurrentUser, only the logged-on Windows user's
        ' certificates are listed, and read-only access is enough to list them.
        Dim Loja As New System.Security.Cryptography.X509Certificates.X509Store("MY", System.Security.Cryptography.X509Certificates.StoreLocation.CurrentUser)
        Loja.Open(System.Security.Cryptography.X509Certificates.OpenFlags.ReadOnly)
        ' The chooser returns an empty collection when cancelled or when the store holds nothing,
        ' and then both boxes keep their current text.
        Dim Escolhido = System.Security.Cryptography.X509Certificates.X509Certificate2UI.SelectFromCollection(Loja.Certificates, "Certificado(s) Digital(is) disponível(is)", "Selecione o Certificado Digital para uso no aplicativo", System.Security.Cryptography.X509Certificates.X509SelectionFlag.SingleSelection)
        Loja.Close()
        If Escolhido.Count > 0 Then
            ' SerialNumber is the serial as a hexadecimal string; both boxes receive the same
            ' value.
            TxtNumCertificado.Text = Escolhido(0).SerialNumber
            rTextCertDigital.Text = Escolhido(0).SerialNumber
        End If
    End Sub

    ''' <summary>
    ''' Testar (e-mail tab): a message from the typed address to itself through the typed SMTP settings, sent as
    ''' ProcuraNotas.EnviaEmail sends the notes (the same test as the other settings screens' Testar).
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' The wait cursor is reset after the Try, so it returns to normal whether the send works
        ' or fails.
        Me.Cursor = Cursors.WaitCursor
        Dim mail As New System.Net.Mail.MailMessage
        Try
            ' An empty or malformed address makes MailAddress throw, and the Catch reports that
            ' the same way as a send failure.
            mail.From = New System.Net.Mail.MailAddress(txtemail.Text.Trim)
            mail.Subject = "Email teste garmevio"
            mail.Body = "Email teste garmevio"
            ' Sender and recipient are the same typed address, so the test arrives in the mailbox
            ' being configured.
            mail.To.Add(txtemail.Text.Trim)
            Dim smtp As New System.Net.Mail.SmtpClient(TxtSMTP.Text.Trim)
            smtp.Credentials = New System.Net.NetworkCredential(TxtUsuario.Text.Trim, TxtSenha.Text.Trim)
            smtp.EnableSsl = CheckSSL.Checked
            ' Val gives 0 for an empty or non-numeric port box. SmtpClient throws on port 0, and
            ' the Catch reports the error instead of sending.
            smtp.Port = Val(TxtPorta.Text)
            ' Timeout is in milliseconds, so 30000 in the box waits 30 seconds.
            smtp.Timeout = Val(TxtTimeOut.Text)
            ' Send is synchronous, so the form does not respond until the server answers or the
            ' timeout expires.
            smtp.Send(mail)
            MsgBox("Email enviado com sucesso!", MsgBoxStyle.Information)
        Catch ex As Exception
            ' Err.Description carries the message of the exception just caught.
            MsgBox("Erro ao enviar e-mail : " & Err.Description)
        End Try
        ' The message is disposed after either outcome, because this runs after the Try.
        mail.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CheckImprimirSimplificado_CheckedChanged(sender As Object, e As EventArgs) Handles CheckImprimirSimplificado.CheckedChanged

    End Sub

    Private Sub ComboImpressoraDanfe_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboImpressoraDanfe.SelectedIndexChanged

    End Sub

    Private Sub Label43_Click(sender As Object, e As EventArgs) Handles Label43.Click

    End Sub

    Private Sub Label8_Click(sender As Object, e As EventArgs) Handles Label8.Click

    End Sub

    Private Sub TxtPermiteAprovICMS_TextChanged(sender As Object, e As EventArgs) Handles TxtPermiteAprovICMS.TextChanged

    End Sub

    Private Sub txtCfop2PJ_TextChanged(sender As Object, e As EventArgs) Handles txtCfop2PJ.TextChanged

    End Sub

    Private Sub txtUltimoNFCe_TextChanged(sender As Object, e As EventArgs) Handles txtUltimoNFCe.TextChanged

    End Sub

    Private Sub txtemail_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtemail.SelectedIndexChanged

    End Sub

End Class
