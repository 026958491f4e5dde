' Handles the invoice-entry form's reset, reacts to the choice of operation nature, builds the
' observation text and empties the item staging table. Limpar_Click deletes the wduplicatas rows
' for the current note number, blanks every header, recipient, item and tax field, applies
' defaults read through Fu_le_Meuini, and ends with VerificarPróximaNota. While it clears the
' controls, the shared CarregarCombos flag is True, which stops ComboNatureza_SelectedIndexChanged
' from running. VerificarMensagens appends to the shared Obs field, which Limpar_Click empties.
' LimparWitensNota clears witensnota through two separate connection strings.
Imports NotaFiscal.Controller
Imports NotaFiscal.RepositorioDados
Imports NotaFiscal.Model
Imports NotaFiscal.NotaFiscal_VB
Imports BarcodeLib
Imports BllNFe
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Partial Public Class NotaFiscal
    Inherits Form

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Unbinds the grids, removes the wduplicatas rows saved for the note number shown, and returns
    ''' every field to its default. The reset runs even if that delete fails.
    ''' </summary>
    Private Sub Limpar_Click(sender As Object, e As EventArgs) Handles Limpar.Click
        DataGridView1.DataSource = Nothing
        ' Rows take the template height only when they are created. The template is 22 here and
        ' becomes 15 after the grids are unbound, so rows added later use 15.
        With DataGridView1.RowTemplate
            .Height = 22
            .MinimumHeight = 22
        End With

        Try


            Conexao = New OleDbConnection(ConnectionString)
            ' Access accepts "delete * from", but SQL Server rejects the asterisk, so the text
            ' depends on TipoBcoDados.
            If TipoBcoDados = "SQL" Then
                MySql = "delete  from wduplicatas where notafiscal=?"
            Else
                MySql = "delete * from wduplicatas where notafiscal=?"
            End If

            cmd = New OleDbCommand(MySql, Conexao)
            ' OleDb binds by position to the ? placeholder, so the "@notafiscal" name has no
            ' effect. Only the order of the parameters matters.
            cmd.Parameters.AddWithValue("@notafiscal", NúmeroDaNota.Text)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' The error is only shown to the user. Execution continues after the Finally block and
            ' the form is still cleared.
            MsgBox("Erro Atualizando Wduplitacas. " & Err.Description)
        Finally
            ' This runs on success and on failure. The Nothing check covers a failure inside the
            ' connection constructor.
            If Conexao IsNot Nothing Then Conexao.Close()
        End Try


        DataGridView2.DataSource = Nothing

        DataGridViewNFeRef.DataSource = Nothing
        With DataGridView1.RowTemplate
            .Height = 15
            .MinimumHeight = 15
        End With
        TxtSinal.Text = FormatNumber(0, 2)
        TxtSaldo.Text = FormatNumber(0, 2)

        BaseIcms.Text = FormatNumber(0, 2)
        ValorIcms.Text = FormatNumber(0, 2)

        BaseIcmsST.Text = FormatNumber(0, 2)
        ValorIcmsST.Text = FormatNumber(0, 2)

        ValorProdutos.Text = FormatNumber(0, 2)
        Frete.Text = FormatNumber(0, 2)
        Despesas.Text = FormatNumber(0, 2)

        BaseIpi.Text = FormatNumber(0, 2)
        ValorIpi.Text = FormatNumber(0, 2)
        TotalDaNota.Text = FormatNumber(0, 2)
        Descontos.Text = FormatNumber(0, 2)
        NumPedido.Text = ""
        codcli.Text = ""
        Nomecli.Text = ""
        DataSaída.Checked = False
        ComboFrete.SelectedIndex = -1
        ChekPermitirICMS.Checked = True
        ComboCondPagto.SelectedIndex = -1
        ComboIntermediário.SelectedIndex = -1
        ComboCredenciadora.SelectedIndex = -1
        ComboCredenciadora.Enabled = False
        TextAutorização.Text = ""
        TextAutorização.Enabled = False
        Quantidade.Text = ""
        ComboEmbalagem.SelectedIndex = -1
        PesoBruto.Text = ""
        PesoLiquido.Text = ""
        NúmeroVolume.Text = ""
        ' While this is True, ComboNatureza_SelectedIndexChanged exits at once. That keeps the
        ' clearing of ComboNatureza below from starting a nature lookup or reopening an order. It
        ' is set back to False near the end.
        CarregarCombos = True
        ComboTransportadora.SelectedIndex = -1
        Marca.Text = ""
        TranspCódigo.Text = ""
        TranspCódigo.Text = ""
        TranspCNPJ.Text = ""
        TranspCidade.Text = ""
        TranspEndereço.Text = ""
        TranspUF.Text = ""

        ComboFormaPagto.SelectedIndex = -1
        CheckComprador.Checked = False
        CheckConsumidorFinal.Checked = False

        TxtICMSUFDestino.Text = 0
        TxtICMSUFOrigem.Text = 0
        TxtFCPDest.Text = 0
        DiferençaICMS.Text = 0
        txtTotIBPT.Text = 0

        DestinatárioBairro.Text = ""
        DestinatárioCep.Text = ""
        DestinatárioCidade.Text = ""
        DestinatárioComplemento.Text = ""
        DestinatárioEmail.Text = ""
        DestinatárioEstado.Text = ""
        DestinatárioIBGE.Text = ""
        DestinatárioIE.Text = ""
        DestinatárioIsentoIcms.Text = ""
        DestinatárioNumDoc.Text = ""
        DestinatárioNúmero.Text = ""
        DestinatárioRua.Text = ""
        DestinatárioSuframa.Text = ""
        DestinatárioTelefone.Text = ""
        DestinatárioTipoDoc.Text = ""
        DestinatárioBairroEntrega.Text = ""
        DestinatárioCepEntrega.Text = ""
        DestinatárioCidadeEntrega.Text = ""
        DestinatárioComplementoEntrega.Text = ""

        DestinatárioEstadoEntrega.Text = ""
        DestinatárioIBGEEntrega.Text = ""
        DestinatárioNúmeroEntrega.Text = ""
        DestinatárioRuaEntrega.Text = ""
        DestinatárioTelefoneEntrega.Text = ""
        ' A checked ChkFixarCfop keeps the current nature across resets.
        If ChkFixarCfop.Checked = False Then ComboNatureza.SelectedIndex = -1
        FormaDePagamento.SelectedIndex = -1
        TxtOrdemCompra.Text = ""
        Mensagem.Text = ""
        Obs = ""
        comboOrigem.SelectedIndex = -1
        ComboCST.SelectedIndex = -1
        TxtBaseIcms.Text = 0
        TxtIcms.Text = 0
        TxtValorIcms.Text = 0
        TxtPercST.Text = 0
        TxtBaseST.Text = 0
        TxtValorST.Text = 0
        TxtFCPRet.Text = 0
        ItemCodPro.Text = ""
        ItemCEST.Text = ""
        ItemCFOP.Text = ""
        ItemDesconto.Text = 0
        ItemDescrição.Text = ""


        ItemDespesa.Text = 0
        ItemEXIPI.Text = ""
        ItemFrete.Text = 0
        ItemNCM.Text = ""
        ItemPedidoCompra.Text = ""
        ItemPedidoCompraSeq.Text = ""
        ItemQteComl.Text = ""
        ItemQteTrib.Text = ""
        ItemSeguro.Text = 0
        ItemUnComl.Text = ""
        ItemVrComl.Text = ""
        ItemVrComlTotal.Text = ""
        ItemVrTrib.Text = 0
        ItemVrTribTotal.Text = 0
        ItemUnTrib.Text = ""
        PISAliq.Text = 0
        PISValor.Text = 0
        PISBaseCalc.Text = 0
        CofinsAliq.Text = 0
        CofinsBaseCalc.Text = 0
        CofinsValor.Text = 0
        ' Any non-blank FixarCfopSP ini value turns the box on. This happens after the nature may
        ' already have been cleared on this click.
        If Trim(Fu_le_Meuini("NotaFiscal", "FixarCfopSP", 100)) <> "" Then ChkFixarCfop.Checked = True
        TxtValorIPI.Text = "0,00"
        TxtIPI.Text = "0,00"
        TxtBaseIPI.Text = "0,00"
        CódigoNumérico.Text = ""
        DVCodNumérico.Text = ""
        NumPedido.Enabled = True

        ws_botão = ""
        CarregarCombos = False
        comboFinalidade.Text = "1 - Normal"

        ' An NFC-e model stays NFC-e. Anything else, including blank, becomes NF-e. For example,
        ' "65 - NFC-e" stays, and "" becomes "55 - NF-e".
        If ComboModelo.Text <> "65 - NFC-e" Then ComboModelo.Text = "55 - NF-e"

        ' The ini value is read with length 3 and trimmed. A known code selects its label, for
        ' example "04" gives "04 - Cartão de Débito". A blank or unknown value gives "99 -
        ' Outros".
        Select Case Trim(Fu_le_Meuini("NotaFiscal", "FormaPagamentoPadrao", 3))

            Case "01"
                ComboFormaPagto.Text = "01 - Dinheiro"
            Case "02"
                ComboFormaPagto.Text = "02 - Cheque"
            Case "03"
                ComboFormaPagto.Text = "03 - Cartão de Crédito"
            Case "04"
                ComboFormaPagto.Text = "04 - Cartão de Débito"
            Case "05"
                ComboFormaPagto.Text = "05 - Crédito Loja"
            Case "10"
                ComboFormaPagto.Text = "10 - Vale Alimentação"
            Case "11"
                ComboFormaPagto.Text = "11 - Vale Refeição"
            Case "12"
                ComboFormaPagto.Text = "12 - Vale Presente"
            Case "13"
                ComboFormaPagto.Text = "13 - Vale Combustível"
            Case "14"
                ComboFormaPagto.Text = "14 - Duplicata Mercantil"
            Case "15"
                ComboFormaPagto.Text = "15 - Boleto bancário"
            Case "90"
                ComboFormaPagto.Text = "90 - Sem pagamento"
            Case "99"
                ComboFormaPagto.Text = "99 - Outros"
            Case Else
                ComboFormaPagto.Text = "99 - Outros"

        End Select

        ' Clears the four note/value pairs on the NFE_Retorno form, so a new note does not carry
        ' over returned-note references.
        With NFE_Retorno
            .TxtNfeRetorno1.Text = ""
            .TxtValorRetorno1.Text = 0
            .TxtNfeRetorno2.Text = ""
            .TxtValorRetorno2.Text = 0
            .TxtNfeRetorno3.Text = ""
            .TxtValorRetorno3.Text = 0
            .TxtNfeRetorno4.Text = ""
            .TxtValorRetorno4.Text = 0
        End With
        txtTOTIpiDevolvido.Text = "0,00"

        txtIBSCBS_BaseCalc.Text = ""
        txtIBSCBS_CST.Text = ""
        txtIBSCBS_cClassTrib.Text = ""
        txtibscbs_pIBSUF.Text = ""
        txtibscbs_vIBSUF.Text = ""

        txtIBSUF_pDif.Text = ""
        txtIBSUF_vDif.Text = ""
        txtIBSUF_vDevTrib.Text = ""
        txtIBSUF_pRedAliq.Text = ""
        txtIBSUF_pAliqEfet.Text = ""

        txtIBSMUN_pIBSMun.Text = ""
        txtIBSMUN_vIBSMun.Text = ""
        txtIBSMUN_pDif.Text = ""
        txtIBSMUN_vDif.Text = ""
        txtIBSMUN_vDevTrib.Text = ""
        txtIBSMUN_pRedAliq.Text = ""
        txtIBSMUN_pAliqEfet.Text = ""

        txtCBS_pCBS.Text = ""
        txtCBS_vCBS.Text = ""
        txtCBS_pDIF.Text = ""
        txtCBS_vDIF.Text = ""
        txtCBS_vDevTrib.Text = ""
        txtCBS_pRedAliq.Text = ""
        txtCBS_pAliqEfet.Text = ""

        txtIBS_cCredPres.Text = ""
        txtIBS_pCredPres.Text = ""
        txtIBS_vCredPres.Text = ""
        txtCBS_cCredPres.Text = ""
        txtCBS_pCredPres.Text = ""
        txtCBS_vCredPres.Text = ""

        txtTribRegular_CSTRe.Text = ""
        txtTribRegular_cClassTribReg.Text = ""
        txtTribRegular_pAliqEfetRegIBSUF.Text = ""
        txtTribRegular_vTribRegIBSUF.Text = ""
        txtTribRegular_pAliqEfetRegIBSMun.Text = ""
        txtTribRegular_vTribRegIBSMun.Text = ""
        txtTribRegular_pAliqEfetRegCBS.Text = ""
        txtTribRegular_vTribRegCBS.Text = ""

        ' Called after CarregarCombos is back to False, so nature events raised from here on are
        ' no longer suppressed.
        VerificarPróximaNota()
        ALertaNatureza = False
        NumPedido.Focus()
        Exit Sub
    End Sub
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Copies the chosen nature's flags into the shared ws_ fields. It then sets document type,
    ''' purpose, payment form and model, and reopens or focuses the order.
    ''' </summary>
    Private Sub ComboNatureza_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboNatureza.SelectedIndexChanged
        If CarregarCombos = True Then Exit Sub
        ' A blank selection, such as index -1 set during a reset, is ignored.
        If Trim(ComboNatureza.Text) = "" Then Exit Sub

        Natureza = ONatureza.ConsultarNaturezaPorDescrição(ComboNatureza.Text)
        ' If the lookup fails, the previous ws_ flags and MensagemNatur remain in effect.
        If Natureza Is Nothing Then
            MsgBox("Natureza Não encontrada.")
            Exit Sub
        End If

        If Natureza.CalcularICMSST Then
            ws_CalcularICMS_ST_Simples = True
        Else
            ws_CalcularICMS_ST_Simples = False
        End If

        ' MensagemNatur changes only when the nature has a message, so a DBNull value keeps the
        ' earlier one.
        If Not IsDBNull(Natureza.Mensagem) Then MensagemNatur = Natureza.Mensagem

        ws_CalcularIcms = Natureza.CalcularIcms
        ws_IcmsSobreIpi = Natureza.IcmsSobreIPI
        ' An output nature whose description contains "COMPLEMENT" sets the purpose to
        ' Complementar. Other output natures set Normal, and input natures set "0 - Entrada" with
        ' Normal.
        If Natureza.EntrSaída = "S" Then
            If Natureza.Descrição.ToUpper.Contains("COMPLEMENT") Then
                TipoDocumento.Text = "1 - Saída"
                comboFinalidade.SelectedIndex = comboFinalidade.FindString("2 - Complementar")
            Else
                TipoDocumento.Text = "1 - saída"
                comboFinalidade.SelectedIndex = comboFinalidade.FindString("1 - Normal")
            End If
        Else
            TipoDocumento.Text = "0 - Entrada"
            comboFinalidade.Text = "1 - Normal"
        End If
        If Natureza.FormaPagto.Trim <> "" Then ComboFormaPagto.Text = Natureza.FormaPagto
        ' This check runs after the purpose has been set, so "DEV" wins. For example, "DEVOLUCAO
        ' COMPLEMENTAR" first gets "2 - Complementar" and then "4 - Dev/Retorno".
        If InStr(UCase(Natureza.Descrição), "DEV") <> 0 Then comboFinalidade.Text = "4 - Dev/Retorno"
        ' Only the exact text "NFC-e" switches to model 65, forces final consumer and re-checks
        ' the next number. Every other nature sets model 55.
        If (ComboNatureza.Text = "NFC-e") Then
            ComboModelo.Text = "65 - NFC-e"
            CheckConsumidorFinal.Checked = True
            VerificarPróximaNota()

        Else
            ComboModelo.Text = "55 - NF-e"

        End If

        ' When an order number is present and FixarCfopSP is blank, the order is reloaded through
        ' AbrirPedido so its items follow the new nature.
        If Trim(NumPedido.Text) <> "" Then
            If Trim(Fu_le_Meuini("NotaFiscal", "FixarCfopSP", 100)) = "" Then
                AbrirPedido.PerformClick()
            Else

            End If
        Else
            NumPedido.Focus()
        End If
        ' Without an order, the next note number is checked again for the selected model.
        If NumPedido.Text.Trim = "" Then VerificarPróximaNota()

    End Sub
    ''' <summary>
    ''' Builds Obs in this order: delivery time, the Mensagem text, payment terms, the order's
    ''' freight excerpt, state exemption text, Zona Franca discounts, and finally ws_Obsfisco.
    ''' </summary>
    Sub VerificarMensagens(obs2 As String)
        ' Obs is replaced only when a delivery time exists. Otherwise text is appended to whatever
        ' Obs already holds, which is why Limpar_Click resets it.
        If Cliente.HorarioEntrega IsNot Nothing Then
            If Cliente.HorarioEntrega.Trim <> "" Then
                Obs = "Horario de Entrega: " & Cliente.HorarioEntrega & " - "
            End If
        End If

        Obs = Obs & " " & Trim(Mensagem.Text)
        If UCase(Trim((Fu_le_Meuini("NotaFiscal", "ImprimirCondPagto", 3)))) = "S" Then
            If Trim(ComboCondPagto.Text) <> "" Then Obs = Obs & " - Cond. Pagto: " & ComboCondPagto.Text & " "
        End If

        Dim Desc1 As Decimal
        Dim Desc2 As Decimal
        Dim Desc3 As Decimal
        ' This step is skipped when Regravar is set or the ImprimirObsDoPedido ini value is "N".
        If Not Regravar Then
            If UCase(Trim((Fu_le_Meuini("NotaFiscal", "ImprimirObsDoPedido", 3)))) <> "N" Then
                If obs2 <> "" Then

                    Dim Pos As Integer
                    ' Takes 15 characters starting at the first "Frete", matched
                    ' case-insensitively. For example, "Urgente. Frete por conta do cliente" adds
                    ' "Frete por conta".
                    Pos = InStr(1, obs2, "Frete", CompareMethod.Text)

                    If Pos > 0 Then
                        Obs = Obs & " - " & Mid(obs2, Pos, 15)
                    End If
                End If
            End If
        End If

        ' For AM, the fixed exemption text ending with Cliente.suframa is used unless
        ' MensagemZonaFrancaSP supplies a replacement.
        If UCase(Trim(Endereço.Estado)) = "AM" Then
            If Trim(Fu_le_Meuini("NotaFiscal", "MensagemZonaFrancaSP", 200)) = "" Then
                Obs = Obs & " -ISENCAO ICMS CONF ART 8 E 24 DO ANEXO I DEC 45490/00, SUSPENSAO DO IPI CONF ART 61 DEC 2637/98 SUFRAMA Nº " & Cliente.suframa
            Else
                Obs = Obs & " - " & Trim(Fu_le_Meuini("NotaFiscal", "MensagemZonaFrancaSP", 200))
            End If
        End If
        ' AP and RO append their ini message even when it is blank, which leaves only " - ".
        If UCase(Trim(Endereço.Estado)) = "AP" Then
            Obs = Obs & " - " & Trim(Fu_le_Meuini("NotaFiscal", "MensagemZonaFrancaAP", 200))
        End If
        If UCase(Trim(Endereço.Estado)) = "RO" Then
            Obs = Obs & " - " & Trim(Fu_le_Meuini("NotaFiscal", "MensagemZonaFrancaRO", 200))
        End If

        ' Lists the ICMS, PIS and COFINS discounts with their percentages from the ws_ fields.
        ' Format "#####0.00" prints two decimals.
        If ZonaFranca = "S" Then

            Obs = Obs & " ( DESCONTO REFERENTE AO ICMS " & ws_PercIcms & "% " & Format(Desc3, "#####0.00") & " - "
            Obs = Obs & " DESCONTO REFERENTE AO PIS " & ws_percPis & "% " & Format(Desc1, "#####0.00") & " - "
            Obs = Obs & " DESCONTO REFERENTE AO COFINS " & ws_perCofins & "% " & Format(Desc2, "#####0.00") & " )"

        End If

        ' ws_Obsfisco is always added last, even when it is empty.
        Obs = Obs & " " & ws_Obsfisco

    End Sub
    ''' <summary>
    ''' Deletes every witensnota row, with no WHERE clause, first through ConnectionStringWitensNota
    ''' and then through ConnectionString. No exception is caught, so a failure reaches the caller.
    ''' A failure on the first database also means the second delete never runs.
    ''' </summary>
    Private Sub LimparWitensNota()

        ConexaoWitensNota = New OleDbConnection(ConnectionStringWitensNota)

        If TipoBcoDados = "SQL" Then
            MySql = "delete  from witensnota "

        Else
            MySql = "delete * from witensnota "
        End If
        cmd = New OleDbCommand(MySql, ConexaoWitensNota)
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()
        ConexaoWitensNota.Close()
        ' This is a separate database from the first delete, so both copies of witensnota are
        ' emptied.
        Conexao = New OleDbConnection(ConnectionString)
        If TipoBcoDados = "SQL" Then
            MySql = "delete  from witensnota "

        Else
            MySql = "delete * from witensnota "
        End If
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        cmd.ExecuteNonQuery()

        Conexao.Close()
    End Sub

End Class
