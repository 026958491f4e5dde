' Saves this configuration form's settings when Button1 is clicked, writing control values through
' EscreveIni into INI sections such as NotaFiscal, Produtos, Danfe, NFC, Geral and email. Check
' boxes become "S" or "N" flags, and text boxes are stored trimmed; some values are first cut to a
' leading code, parsed with Val or passed through CripSenha. Alongside the INI writes, the handler
' updates the empresa and status tables over OleDb. When AcbrAtivo is set, it also sends the
' matching NF-e environment command to the ACBr monitor through a pair of files and waits for the
' reply. The form closes once every step has run, whether or not the database updates succeeded.
Partial Public Class FrmConfiguraçãoINI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs top to bottom with no early exit, so every key below is rewritten on each save. A
    ''' failed database update only shows a message box and does not stop the INI writes that follow
    ''' it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The authorised CNPJ is stored exactly as typed, minus surrounding spaces. No format or
        ' check-digit validation happens here.
        EscreveIni("NotaFiscal", "CNPJAutorizado", txtCNPJAutorizado.Text.Trim)

        ' Each check box follows this pattern: "S" when checked, "N" otherwise. The key is written
        ' in both branches, so clearing a box replaces an earlier "S" instead of leaving it
        ' behind.
        If CheckCalcularFreteIBSCBS.Checked = True Then
            EscreveIni("NotaFiscal", "CalcularFreteIBSCBS", "S")
        Else
            EscreveIni("NotaFiscal", "CalcularFreteIBSCBS", "N")
        End If

        ' This flag goes to the Produtos section rather than NotaFiscal, so code reading it must
        ' look in that section.
        If CheckReforma.Checked = True Then
            EscreveIni("Produtos", "ReformaTributaria", "S")
        Else
            EscreveIni("Produtos", "ReformaTributaria", "N")
        End If


        If CheckCopiarPDFSistema.Checked = True Then
            EscreveIni("NotaFiscal", "CopiarPdfPastaNFe", "S")
        Else
            EscreveIni("NotaFiscal", "CopiarPdfPastaNFe", "N")
        End If

        If CheckKitBaixarEstoque.Checked = True Then
            EscreveIni("NotaFiscal", "BaixarEstoqueKit", "S")
        Else
            EscreveIni("NotaFiscal", "BaixarEstoqueKit", "N")
        End If

        If CheckSeuPedido.Checked = True Then
            EscreveIni("NotaFiscal", "ConsultarPedidoCliente", "S")
        Else
            EscreveIni("NotaFiscal", "ConsultarPedidoCliente", "N")
        End If

        If CheckCalcularPartilhaEstado.Checked = True Then
            EscreveIni("NotaFiscal", "CalcularPartilhaNoEstado", "S")
        Else
            EscreveIni("NotaFiscal", "CalcularPartilhaNoEstado", "N")
        End If

        If CheckMoedas.Checked = True Then
            EscreveIni("NotaFiscal", "UtilizarMoedas", "S")
        Else
            EscreveIni("NotaFiscal", "UtilizarMoedas", "N")
        End If

        ' A blank box stores the default "2". Otherwise Val keeps only the leading number, so "3"
        ' stores 3, "4abc" stores 4 and "abc" stores 0.
        If txtCasaDecimal.Text.Trim = "" Then
            EscreveIni("NotaFiscal", "CasaDecimal", "2")
        Else
            EscreveIni("NotaFiscal", "CasaDecimal", Val(txtCasaDecimal.Text.Trim))
        End If
        ' The fixed message and both card-acquirer fields are free text. They are written
        ' unconditionally, so an empty box stores an empty value.
        EscreveIni("NotaFiscal", "MensagemFixa", TxtMensagemFixa.Text.Trim)
        EscreveIni("NotaFiscal", "CredenciadoraVisa", txtCartãoVisa.Text.Trim)
        EscreveIni("NotaFiscal", "CredenciadoraMasterCard", txtCartãoMastercard.Text.Trim)
        ' Only the checked branch touches the database. Unchecking just writes "N" and leaves the
        ' stored Serial and Empresas.Certificado as they were.
        If CheckCertificadoEmpresa.Checked = True Then
            EscreveIni("NotaFiscal", "UtilizarCertificadoEmpresa", "S")
            Try
                ' The company code is joined into the SQL text, while the serial goes in as the
                ' single OleDb "?" parameter.
                Sql = " update empresa " &
                              "set Serial=?" &
                              " where código =" & CódigoDaEmpresa
                ' Sql, cmd and Conexaoempresa are declared outside this method, so these
                ' assignments replace whatever they held before.
                Conexaoempresa = New OleDb.OleDbConnection(ConnectionStringEmpresa)
                cmd = New OleDb.OleDbCommand(Sql, Conexaoempresa)
                cmd.Parameters.AddWithValue("@Serial", TxtNumCertificado.Text.Trim)
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()

                ' Empresas.Certificado is reached only if ExecuteNonQuery did not throw, so the
                ' in-memory serial changes only after the table update succeeded.
                Empresas.Certificado = TxtNumCertificado.Text.Trim
            Catch ex As Exception
                MsgBox("Erro atualizando número em Status. " & Err.Description)
            Finally
                ' Finally closes the connection on both success and failure, so no connection
                ' stays open after an error.
                Conexaoempresa.Close()
            End Try
        Else
            EscreveIni("NotaFiscal", "UtilizarCertificadoEmpresa", "N")
        End If

        If CheckGerarBoletoAutorizado.Checked = True Then
            EscreveIni("NotaFiscal", "GerarBoletoAutorizado", "S")
        Else
            EscreveIni("NotaFiscal", "GerarBoletoAutorizado", "N")
        End If
        If CheckExibirTotalNotas.Checked = True Then
            EscreveIni("NotaFiscal", "ExibirTotalNotas", "S")
        Else
            EscreveIni("NotaFiscal", "ExibirTotalNotas", "N")
        End If
        If CheckConsFinal.Checked = True Then
            EscreveIni("NotaFiscal", "ConsiderarTodosConsFinal", "S")
        Else
            EscreveIni("NotaFiscal", "ConsiderarTodosConsFinal", "N")
        End If
        If CheckOffLine.Checked = True Then
            EscreveIni("NotaFiscal", "UtilizarOFFLine", "S")
        Else
            EscreveIni("NotaFiscal", "UtilizarOFFLine", "N")
        End If
        If CheckMostrarDiferencaBaseIcms.Checked = True Then
            EscreveIni("NotaFiscal", "MostrarDiferencaBaseICMS", "S")
        Else
            EscreveIni("NotaFiscal", "MostrarDiferencaBaseICMS", "N")
        End If
        If CheckAtrasarHorariosaida.Checked = True Then
            EscreveIni("NotaFiscal", "AtrasarDuasHorasNaSaida", "S")
        Else
            EscreveIni("NotaFiscal", "AtrasarDuasHorasNaSaida", "N")
        End If
        If CheckExtrairIcmsPisCofins.Checked = True Then
            EscreveIni("NotaFiscal", "RetirarIcmsPisCofins", "S")
        Else
            EscreveIni("NotaFiscal", "RetirarIcmsPisCofins", "N")
        End If
        ' Only the first character of the combo text is stored. A choice whose text starts with
        ' "9" stores "9", and a blank combo stores an empty value.
        If ComboIndicadorPresença.Text.Trim <> "" Then
            EscreveIni("NotaFiscal", "IndPres", Mid(ComboIndicadorPresença.Text, 1, 1))
        Else
            EscreveIni("NotaFiscal", "IndPres", "")
        End If
        ' The Else branches store an empty string, so clearing the box clears the stored series
        ' and CFOP values.
        If TxtSérieNfe.Text.Trim <> "" Then
            EscreveIni("NotaFiscal", "SerieNfe", TxtSérieNfe.Text.Trim)
        Else
            EscreveIni("NotaFiscal", "SerieNfe", "")
        End If
        If txtCfop2PF.Text.Trim <> "" Then
            EscreveIni("NotaFiscal", "CFOP2PF", txtCfop2PF.Text.Trim)
        Else
            EscreveIni("NotaFiscal", "CFOP2PF", "")
        End If
        If txtCfop2PJ.Text.Trim <> "" Then
            EscreveIni("NotaFiscal", "CFOP2PJ", txtCfop2PJ.Text.Trim)
        Else
            EscreveIni("NotaFiscal", "CFOP2PJ", "")
        End If
        If CheckEmailHtml.Checked = True Then
            EscreveIni("NotaFiscal", "EnvioEmailHtml", "S")
        Else
            EscreveIni("NotaFiscal", "EnvioEmailHtml", "N")
        End If
        If CheckCodBarrasDescrição.Checked = True Then
            EscreveIni("NotaFiscal", "CodBarrasNaDescricao", "S")
        Else
            EscreveIni("NotaFiscal", "CodBarrasNaDescricao", "N")
        End If
        If CheckGerarGNRETodos.Checked = True Then
            EscreveIni("NotaFiscal", "GerarGNRETodos", "S")
        Else
            EscreveIni("NotaFiscal", "GerarGNRETodos", "N")
        End If
        ' A non-blank password is passed through CripSenha before storage. A blank box writes an
        ' empty value, which replaces any earlier stored password.
        If txtSenhaCancelar.Text.Trim <> "" Then
            EscreveIni("NotaFiscal", "SenhaParaCancelar", CripSenha(txtSenhaCancelar.Text.Trim))
        Else
            EscreveIni("NotaFiscal", "SenhaParaCancelar", (""))
        End If
        If CheckResponsávelTécnico.Checked = True Then
            EscreveIni("NotaFiscal", "ResponsavelTecnico", "S")
        Else
            EscreveIni("NotaFiscal", "ResponsavelTecnico", "N")
        End If
        If CheckBloquearFrete.Checked = True Then
            EscreveIni("NotaFiscal", "bloquearfrete", "S")
        Else
            EscreveIni("NotaFiscal", "bloquearfrete", "N")
        End If
        If CheckDescriçãoDoProduto.Checked = True Then
            EscreveIni("NotaFiscal", "DescricaoDoProduto", "S")
        Else
            EscreveIni("NotaFiscal", "DescricaoDoProduto", "N")
        End If
        If CheckCobrarICMSSTParcela1.Checked = True Then
            EscreveIni("NotaFiscal", "cobrarIcmsSTnaPrimeiraParcela", "S")
        Else
            EscreveIni("NotaFiscal", "cobrarIcmsSTnaPrimeiraParcela", "N")
        End If

        If CheckImprimirSimplificado.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirDanfeSimplificado", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirDanfeSimplificado", "N")
        End If
        If CheckBoxAvisarEstadoSitTributária.Checked = True Then
            EscreveIni("NotaFiscal", "AvisarEstadoComSituacaoTributaria", "S")
        Else
            EscreveIni("NotaFiscal", "AvisarEstadoComSituacaoTributaria", "N")
        End If
        ' The nature-of-operation text is written every time, even when the warning box above is
        ' unchecked.
        EscreveIni("NotaFiscal", "NaturezaSitTributaria", TextNaturezaSitTributária.Text.Trim)
        If CheckListarRecebimentosFatura.Checked = True Then
            EscreveIni("NotaFiscal", "ListarRecebimentosEmFatura", "S")
        Else
            EscreveIni("NotaFiscal", "ListarRecebimentosEmFatura", "N")
        End If
        If CheckFretePisCofins.Checked = True Then
            EscreveIni("NotaFiscal", "CobrarFreteNoPis", "S")
        Else
            EscreveIni("NotaFiscal", "CobrarFreteNoPis", "N")
        End If
        If CheckVerificarBoletoCliente.Checked = True Then
            EscreveIni("NotaFiscal", "VerificarBoletoCliente", "S")
        Else
            EscreveIni("NotaFiscal", "VerificarBoletoCliente", "N")
        End If
        If CheckImprimirBoletos.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirBoletos", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirBoletos", "N")
        End If
        If CheckBoxMultiusuário.Checked = True Then
            EscreveIni("NotaFiscal", "Multiusuario", "S")
        Else
            EscreveIni("NotaFiscal", "Multiusuario", "N")
        End If
        If CheckImprimirCelular.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirCelular", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirCelular", "N")
        End If
        If CheckBoxSeqItensAuto.Checked = True Then
            EscreveIni("NotaFiscal", "ItensNotaSequenciaAutomatica", "S")
        Else
            EscreveIni("NotaFiscal", "ItensNotaSequenciaAutomatica", "N")
        End If
        If CheckBloquearPedidoNFe.Checked = True Then
            EscreveIni("NotaFiscal", "bloquearPedidoComNfe", "S")
        Else
            EscreveIni("NotaFiscal", "bloquearPedidoComNfe", "N")
        End If
        ' This check box is inverted: checked means the IPI should be ignored, so it stores
        ' ImprimirIPI as "N", and unchecked stores "S".
        If CheckIgnorarIPIXML.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirIPI", "N")
        Else
            EscreveIni("NotaFiscal", "ImprimirIPI", "S")
        End If
        If CheckImprimirTelefoneObs.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirTelefoneOBS", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirTelefoneOBS", "N")
        End If
        If CheckBloquear.Checked = True Then
            EscreveIni("NotaFiscal", "BloquearInadimplente", "S")
        Else
            EscreveIni("NotaFiscal", "BloquearInadimplente", "N")
        End If
        If CheckImprimirObsProduto.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirObsProduto", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirObsProduto", "N")
        End If
        If CheckImprimirComplementoProduto.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirComplementoProduto", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirComplementoProduto", "N")
        End If
        If CheckVerificarVolumes.Checked = True Then
            EscreveIni("NotaFiscal", "VerificarVolumes", "S")
        Else
            EscreveIni("NotaFiscal", "VerificarVolumes", "N")
        End If
        If CheckImprimirDuplicatasOBS.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirDuplicataObs", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirDuplicataObs", "N")
        End If
        If CheckImprimirFormaPagto.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirFormaPagto", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirFormaPagto", "N")
        End If
        If CheckImprimirVencimentos.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirVencimentos", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirVencimentos", "N")
        End If
        If CheckImprimirDanfe.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirDanfe", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirDanfe", "N")
        End If
        If CheckCopiarXML.Checked = True Then
            EscreveIni("NotaFiscal", "CopiarXML", "S")
        Else
            EscreveIni("NotaFiscal", "CopiarXML", "N")
        End If
        If ChkVerificarKit.Checked = True Then
            EscreveIni("NotaFiscal", "VerificarKit", "S")
        Else
            EscreveIni("NotaFiscal", "VerificarKit", "N")
        End If
        If ChkGerarFinanceiro.Checked = True Then
            EscreveIni("NotaFiscal", "GerarFinanceiro", "S")
        Else
            EscreveIni("NotaFiscal", "GerarFinanceiro", "N")
        End If
        If ChkImprimirEndEntrega.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirEnderecoEntrega", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirEnderecoEntrega", "N")
        End If
        If CheckVerificarEndEntrega.Checked = True Then
            EscreveIni("NotaFiscal", "EnderecoEntrega", "S")
        Else
            EscreveIni("NotaFiscal", "EnderecoEntrega", "N")
        End If
        If ChkEnviarXML.Checked = True Then
            EscreveIni("NotaFiscal", "EnviarXML", "S")
        Else
            EscreveIni("NotaFiscal", "EnviarXML", "N")
        End If
        If ChkImprimirBarrasNoProduto.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirBarrasNoProduto", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirBarrasNoProduto", "N")
        End If
        If ChkImprimirCodBarras.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirBarras", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirBarras", "N")
        End If
        If chkCalcularDifal.Checked = True Then
            EscreveIni("NotaFiscal", "CEST", "S")
        Else
            EscreveIni("NotaFiscal", "CEST", "N")
        End If
        If CheckCopiarXMLAutorizado.Checked = True Then
            EscreveIni("NotaFiscal", "CopiarXmlAutorizados", "S")
        Else
            EscreveIni("NotaFiscal", "CopiarXmlAutorizados", "N")
        End If
        If CheckFecharAcbr.Checked = True Then
            EscreveIni("NotaFiscal", "fecharAcbr", "S")
        Else
            EscreveIni("NotaFiscal", "fecharAcbr", "N")
        End If
        If CheckZerarCest.Checked = True Then
            EscreveIni("NotaFiscal", "ZerarCest", "S")
        Else
            EscreveIni("NotaFiscal", "ZerarCest", "N")
        End If
        If ChkDataSaida.Checked = True Then
            EscreveIni("NotaFiscal", "DataSaida", "S")
        Else
            EscreveIni("NotaFiscal", "DataSaida", "N")
        End If
        If CheckHorasaida.Checked = True Then
            EscreveIni("NotaFiscal", "Horasaida", "S")
        Else
            EscreveIni("NotaFiscal", "Horasaida", "N")
        End If
        If CheckBoletoNumOrigemPedido.Checked = True Then
            EscreveIni("NotaFiscal", "NumOrigemPedido", "S")
        Else
            EscreveIni("NotaFiscal", "NumOrigemPedido", "N")
        End If
        If ChkHorarioVerao.Checked = True Then
            EscreveIni("NotaFiscal", "HorarioVerao", "S")
        Else
            EscreveIni("NotaFiscal", "HorarioVerao", "N")
        End If
        ' The monitor path is saved trimmed but not checked for existence.
        EscreveIni("NotaFiscal", "PathAcBrNfeMonitor", Trim(TxtPathACBR.Text))
        If CheckCalcularICMSST.Checked = True Then
            EscreveIni("NotaFiscal", "CalcularIcmsST", "S")
        Else
            EscreveIni("NotaFiscal", "CalcularIcmsST", "N")
        End If
        ' The environment flag is saved first, then pushed to the monitor if AcbrAtivo is set.
        ' Argument 2 of NFe.SetAmbiente is the homologation environment in the NF-e tpAmb
        ' numbering, and 1 is production.
        If checkHomologação.Checked = True Then
            EscreveIni("NotaFiscal", "homologacao", "S")
            If AcbrAtivo = True Then
                ' ws_função, ws_nota and ws_ok are declared outside this method, so the exchange
                ' below relies on their shared values.
                ws_função = "Ativo"
                ' LimparLog.logEvento receives the response path before the command is written.
                ' The wait loop ends as soon as any file exists at PathSaiNfe, so a leftover
                ' response from an earlier command would end the wait at once.
                LimparLog.logEvento(PathSaiNfe)
                MeuLog.log("NFe.SetAmbiente(2)", PathEntNfe)

                ' Dir returns an empty string while no file matches PathSaiNfe, so this loop polls
                ' once per second until the monitor's reply appears. It has no time limit.
                While Dir(PathSaiNfe) = ""
                    System.Threading.Thread.Sleep(1000)
                End While
                ' One more second passes after the file appears, giving the monitor time to finish
                ' writing before LerLog.log reads it into ws_nota.
                System.Threading.Thread.Sleep(1000)
                LerLog.log(ws_nota, PathSaiNfe)
                ' ws_ok is read only after LerLog.log has run. False shows the failure message,
                ' but the INI value saved above is kept.
                If ws_ok = False Then
                    MsgBox("Operação não realizada.", vbCritical)
                End If
            End If
        Else
            EscreveIni("NotaFiscal", "homologacao", "N")
            ' Same exchange as the homologation branch, with argument 1 to select production.
            If AcbrAtivo = True Then
                ws_função = "Ativo"
                LimparLog.logEvento(PathSaiNfe)
                MeuLog.log("NFe.SetAmbiente(1)", PathEntNfe)
                While Dir(PathSaiNfe) = ""
                    System.Threading.Thread.Sleep(1000)
                End While
                System.Threading.Thread.Sleep(1000)
                LerLog.log(ws_nota, PathSaiNfe)
                If ws_ok = False Then
                    MsgBox("Operação não realizada.", vbCritical)
                End If
            End If
        End If
        If CheckGerarFinanceiroPedidoInterno.Checked = True Then
            EscreveIni("NotaFiscal", "GerarFinanceiroPedidoInterno", "S")
        Else
            EscreveIni("NotaFiscal", "GerarFinanceiroPedidoInterno", "N")
        End If
        ' The layout and version strings are saved as typed, with no format check.
        EscreveIni("NotaFiscal", "layout", Trim(TxtLayout.Text))
        EscreveIni("NotaFiscal", "versao", Trim(TxtVersão.Text))
        If CheckSimples.Checked = True Then
            EscreveIni("NotaFiscal", "supersimples", "S")
        Else
            EscreveIni("NotaFiscal", "supersimples", "N")
        End If
        EscreveIni("NotaFiscal", "Embalagempadrao", Trim(TxtEmbalagemPadrão.Text))
        EscreveIni("NotaFiscal", "Imprimirmarca", Trim(TxtMarca.Text))
        ' The label printer's height, width and name are stored as raw text. Any unit or numeric
        ' parsing happens wherever these keys are read.
        EscreveIni("NotaFiscal", "ImpressoraEtiqueta-Altura", Trim(txtALturaPagina.Text))
        EscreveIni("NotaFiscal", "ImpressoraEtiqueta-Largura", Trim(txtLarguraPagina.Text))
        EscreveIni("NotaFiscal", "ImpressoraEtiqueta", Trim(TxtImpressoraEtiqueta.Text))
        If chkCobrarICMSNoFrete.Checked = True Then
            EscreveIni("NotaFiscal", "CobrarIcmsNoFrete", "S")
        Else
            EscreveIni("NotaFiscal", "CobrarIcmsNoFrete", "N")
        End If
        If CheckCobrarIPINoFrete.Checked = True Then
            EscreveIni("NotaFiscal", "CobrarIPINoFrete", "S")
        Else
            EscreveIni("NotaFiscal", "CobrarIPINoFrete", "N")
        End If
        If CheckImprimirObsDoPedido.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirOBSdoPedido", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirOBSdoPedido", "N")
        End If
        If CheckImprimirQte.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirQtde", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirQtde", "N")
        End If
        If CheckImprimirReferência.Checked = True Then
            EscreveIni("NotaFiscal", "ImprimirReferencia", "S")
        Else
            EscreveIni("NotaFiscal", "ImprimirReferencia", "N")
        End If
        ' The reduced-base value and the ICMS messages are free text written unconditionally.
        ' Empty boxes store empty values.
        EscreveIni("NotaFiscal", "BaseDeCalculoReduzida", Trim(TxtBaseIcmsReduzida.Text))
        EscreveIni("NotaFiscal", "MensagIcmsReduzido", Trim(TxtMsgICMSReduzido.Text))
        EscreveIni("NotaFiscal", "MensagIcmsSubst", Trim(TxtMsgICMSST.Text))
        EscreveIni("NotaFiscal", "RPA", Trim(TxtPermiteAprovICMS.Text))
        EscreveIni("NotaFiscal", "PastaWebNfe", Trim(TxtPastaWebNfe.Text))
        If ChkHorarioVerao.Checked = True Then
            EscreveIni("NotaFiscal", "CalculaMargem", "S")
        Else
            EscreveIni("NotaFiscal", "CalculaMargem", "N")
        End If
        If checkHomologação.Checked = True Then
            EscreveIni("NotaFiscal", "CustoMedio", "S")
        Else
            EscreveIni("NotaFiscal", "CustoMedio", "N")
        End If
        If chkEstoqueZero.Checked = True Then
            EscreveIni("NotaFiscal", "EstoqueZero", "S")
        Else
            EscreveIni("NotaFiscal", "EstoqueZero", "N")
        End If
        If chkMatériaPrima.Checked = True Then
            EscreveIni("NotaFiscal", "VerificarMateriaPrima", "S")
        Else
            EscreveIni("NotaFiscal", "VerificarMateriaPrima", "N")
        End If
        If ChkDataSaida.Checked = True Then
            EscreveIni("NotaFiscal", "MostrarCusto", "S")
        Else
            EscreveIni("NotaFiscal", "MostrarCusto", "N")
        End If
        If chkCalcularDifal.Checked = True Then
            EscreveIni("NotaFiscal", "SomarIcmsCusto", "S")
        Else
            EscreveIni("NotaFiscal", "SomarIcmsCusto", "N")
        End If

        If chkCobrarICMSNoFrete.Checked = True Then
            EscreveIni("NotaFiscal", "SomarIPICusto", "S")
        Else
            EscreveIni("NotaFiscal", "SomarIPICusto", "N")
        End If
        ' Only the first character of ComboFrete is stored. On an empty combo, Mid returns an
        ' empty string, so the key is cleared instead of raising an error.
        EscreveIni("NotaFiscal", "frete", Mid(ComboFrete.Text, 1, 1))
        ' The PIS and COFINS rates are written to the produtos, Geral and NotaFiscal sections.
        ' Code reading any of these sections sees the same rate after a save.
        EscreveIni("produtos", "CSTPis", txtCstPis.Text.Trim)
        EscreveIni("produtos", "CSTCofins", txtCSTCofins.Text.Trim)
        EscreveIni("produtos", "Pis", TextAliqPis.Text.Trim)
        EscreveIni("produtos", "Cofins", TextAliqCofins.Text.Trim)
        EscreveIni("Geral", "Pis", TextAliqPis.Text.Trim)
        EscreveIni("Geral", "Cofins", TextAliqCofins.Text.Trim)
        EscreveIni("NotaFiscal", "Pis", TextAliqPis.Text.Trim)
        EscreveIni("NotaFiscal", "Cofins", TextAliqCofins.Text.Trim)
        ' The first two characters are kept and then trimmed. "01 - x" stores "01", and "3 - x"
        ' stores "3" because the trailing space of "3 " is removed.
        EscreveIni("NotaFiscal", "FormaPagamentoPadrao", (Mid(ComboFormaPagto.Text, 1, 2)).Trim)
        ' The payment condition keeps the whole combo text, unlike the payment method above, which
        ' keeps only a two-character code.
        EscreveIni("NotaFiscal", "CondicaoPagamentoPadrao", ComboCondiçãoPagto.Text.Trim)
        If ChkVerificarPeso.Checked = True Then
            EscreveIni("NotaFiscal", "VerificarPeso", "S")
        Else
            EscreveIni("NotaFiscal", "VerificarPeso", "N")
        End If
        If chkCriarBoletos.Checked = True Then
            EscreveIni("NotaFiscal", "CriarBoletos", "S")
        Else
            EscreveIni("NotaFiscal", "CriarBoletos", "N")
        End If
        If CheckVisualizarBoletos.Checked = True Then
            EscreveIni("NotaFiscal", "VisualizarBoletos", "S")
        Else
            EscreveIni("NotaFiscal", "VisualizarBoletos", "N")
        End If
        If chkEnviarBoletos.Checked = True Then
            EscreveIni("NotaFiscal", "EnviarBoletosEmail", "S")
        Else
            EscreveIni("NotaFiscal", "EnviarBoletosEmail", "N")
        End If
        If CheckNFeDireto.Checked = True Then
            EscreveIni("NotaFiscal", "NFeDireto", "S")
        Else
            EscreveIni("NotaFiscal", "NFeDireto", "N")
        End If
        ' The certificate serial typed here goes only to the INI. The empresa table is updated
        ' from TxtNumCertificado instead, and only when the company-certificate box is checked.
        EscreveIni("NotaFiscal", "SerialCert", Trim(rTextCertDigital.Text.Trim))
        ' The CSC and its id go to the NFC section, separate from the NotaFiscal keys.
        EscreveIni("NFC", "CSC", Trim(TxtCSC.Text.Trim))
        EscreveIni("NFC", "idCSC", Trim(TxtIdCSC.Text.Trim))
        EscreveIni("NotaFiscal", "ImpressoraDanfe", ComboImpressoraDanfe.Text.Trim)
        EscreveIni("NotaFiscal", "ImpressoraCupom", ComboImpressoraCupom.Text.Trim)
        ' The DANFE copy count is written here and again to the Danfe section below, so both
        ' sections carry the same value.
        EscreveIni("NotaFiscal", "DanfeVias", ComboDanfeVias.Text.Trim)
        EscreveIni("NotaFiscal", "CupomVias", ComboCupomVias.Text.Trim)
        EscreveIni("NotaFiscal", "email", txtemail.Text.Trim)
        EscreveIni("NotaFiscal", "usuario", TxtUsuario.Text.Trim)
        ' The mail password from TxtSenha is stored as typed. Unlike the cancel password above, it
        ' does not pass through CripSenha.
        EscreveIni("NotaFiscal", "senha", TxtSenha.Text.Trim)
        EscreveIni("NotaFiscal", "smtp", TxtSMTP.Text.Trim)
        ' The copy address is written under three keys: copia and emailcopia in NotaFiscal, and
        ' copia in email.
        EscreveIni("NotaFiscal", "copia", TxtCópia.Text.Trim)
        EscreveIni("NotaFiscal", "emailcopia", TxtCópia.Text.Trim)
        EscreveIni("email", "copia", TxtCópia.Text.Trim)
        EscreveIni("NotaFiscal", "timeout", TxtTimeOut.Text.Trim)
        EscreveIni("NotaFiscal", "porta", TxtPorta.Text.Trim)
        If CheckSSL.Checked = True Then
            EscreveIni("NotaFiscal", "SSL", "S")
        Else
            EscreveIni("NotaFiscal", "SSL", "N")
        End If
        ' The XML, PDF and logo folders go to the Danfe section trimmed. No folder is created or
        ' checked here.
        EscreveIni("Danfe", "CaminhoXML", Trim(TxtPastaXML.Text))
        EscreveIni("Danfe", "CaminhoXMLEvento", Trim(TextPastaXMLEvento.Text))
        EscreveIni("Danfe", "caminhoPDF", Trim(TextCaminhoPDF.Text))
        EscreveIni("Danfe", "caminhoPDFEvento", Trim(TextCaminhoPDFEvento.Text))
        EscreveIni("Danfe", "CaminhoLogo", Trim(TextPastaLogo.Text))
        EscreveIni("Danfe", "impressoraNFC", Trim(TextImpressoraNFC.Text))
        EscreveIni("Danfe", "DanfeVias", Trim(ComboDanfeVias.Text))
        ' The control named Check decides whether the DANFE is printed through ACBr, stored as "S"
        ' or "N" in the Danfe section.
        If Check.Checked = True Then
            EscreveIni("Danfe", "ImprimirDanfeACBR", "S")
        Else
            EscreveIni("Danfe", "ImprimirDanfeACBR", "N")
        End If
        If CheckImprimirLogo.Checked = True Then
            EscreveIni("Danfe", "ImprimirLogo", "S")
        Else
            EscreveIni("Danfe", "ImprimirLogo", "N")
        End If
        ' This statement has no WHERE clause, so every row of status receives the two numbers.
        Try
            Sql = " update status " & _
                      "set númerofatura =?, númeroconsumo=?"

            Conexao = New OleDb.OleDbConnection(ConnectionString)
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            ' OleDb binds "?" placeholders by position and ignores parameter names, so these two
            ' Add calls must stay in the same order as the columns in the SET list. The raw text
            ' of both boxes is sent, with no trimming or numeric conversion.
            cmd.Parameters.AddWithValue("@númerofatura", txtÚltimaNota.Text)
            cmd.Parameters.AddWithValue("@númeroconsumo", txtUltimoNFCe.Text)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("Erro atualizando número em Status. " & Err.Description)
        Finally
            ' The connection is closed whether the update succeeded or showed the error message.
            Conexao.Close()
        End Try
        ' The form closes after all writes, including after database errors that were only
        ' reported by message box.
        Me.Close()

    End Sub

End Class
