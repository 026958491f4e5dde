' Saves an edited outgoing invoice back to the database. It re-reads the sales order, recalculates
' the totals and apportions expenses and discount, then rewrites the fatura header row. It then
' replaces the invoice's item rows in itensnota, rebuilds its receivables through GerarFinanceiro,
' optionally regenerates stock movement, and exports an INI file. Every statement comes in two
' forms chosen by TipoBcoDados: for "SQL", numbers are sent as dot-decimal strings and flags as
' 1/0; otherwise values go as culture-formatted text and flags as true/false. Both methods share
' the form-level Conexao, cmd, MySql, ws_erro and ListaPedidos, so their calls must follow the
' order used here.
Imports Reports.FuncoesBasicasDeEntradaESaída
Imports System.Convert
Imports Reports.Deletar

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole update in a fixed order: validate the order, recompute, write the header,
    ''' delete and reinsert the items, delete and regenerate the receivables, then the optional
    ''' stock step, the export and the log. Each database step has its own Try, so a failed step
    ''' shows a message and the later steps still run.
    ''' </summary>
    Private Sub AtualizarNotaFiscal()
        'verifica se existe o pedido de venda
        ListaPedidos = OPedidos.ConsultarPedido(NumPedido.Text)
        ' ConsultarPedido returning Nothing stops the update before anything is recalculated or
        ' written. ListaPedidos must be filled here because GerarFinanceiro later reads
        ' ListaPedidos(0) for the salesperson, representative and commission rates.
        If ListaPedidos Is Nothing Then
            MsgBox("Pedido Não Encontrado.", 16)
            Exit Sub
        End If
        ' The wait cursor is set here, and nothing in this method sets it back.
        Me.Cursor = Cursors.WaitCursor
        ' Totals are recomputed first because every text box read below (bases, tax values,
        ' TotalDaNota) and the apportioning steps take their values from them.
        Recalcula_Totais()
        ' The text is converted to a number for the comparison, so apportioning runs only for a
        ' positive amount. A zero amount skips RatearDespesas entirely.
        If Despesas.Text > 0 Then
            RatearDespesas()
        End If
        ' The discount is apportioned after the expenses, and only when Descontos is positive.
        If Descontos.Text > 0 Then
            RatearDesconto()
        End If
        ' An error flagged during recalculation or apportioning ends the method before any
        ' connection is opened, so the database is left untouched.
        If ws_erro = 1 Then Exit Sub
        ' A new connection object is created on every call. A new connection starts closed, so the
        ' state test always leads to Open here.
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        ' The command starts with empty text, and parameters are appended as the SQL grows. OleDb
        ' binds "?" placeholders by position, not by name, so each fragment that adds a "?" must
        ' be followed by exactly one AddWithValue, in the same order.
        cmd = New OleDb.OleDbCommand("", Conexao)
        ' In the "SQL" branch, every decimal is turned into an invariant string; in the other
        ' branch, values are passed in the culture's own format.
        If TipoBcoDados = "SQL" Then
            MySql = " update fatura set baseicms=?, valoricms=? "
            ' Pattern used for money fields: FormatNumber gives two decimals with the culture's
            ' grouping, then the dots are stripped and the comma becomes a dot. With dot grouping
            ' and comma decimals, "1234,5" becomes "1.234,50", then "1234,50", then "1234.50".
            cmd.Parameters.AddWithValue("?", FormatNumber(BaseIcms.Text, 2).Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("?", FormatNumber(ValorIcms.Text, 2).Replace(".", "").Replace(",", "."))
            MySql += ",basesubst=?,icmsubst=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(BaseIcmsST.Text, 2).Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("?", FormatNumber(ValorIcmsST.Text, 2).Replace(".", "").Replace(",", "."))
            MySql += ",totalprodutos=?,frete=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(ValorProdutos.Text, 2).Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("?", FormatNumber(Frete.Text, 2).Replace(".", "").Replace(",", "."))
            ' seguro is written as a literal 0 with no parameter, so any stored insurance value is
            ' overwritten on every update.
            MySql += ",despesa=?,seguro=0,baseipi=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(Despesas.Text, 2).Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("?", FormatNumber(BaseIpi.Text, 2).Replace(".", "").Replace(",", "."))
            MySql += ",valoripi=?,totalnota=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(ValorIpi.Text, 2).Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("?", FormatNumber(TotalDaNota.Text, 2).Replace(".", "").Replace(",", "."))
            MySql += ",desconto=?"
            cmd.Parameters.AddWithValue("?", FormatNumber(Descontos.Text, 2).Replace(".", "").Replace(",", "."))
            MySql += ",Emissão=?"
            ' The emission date is sent through ConverteDataSQL from its short-date string;
            ' concatenating "" makes the parameter a String.
            cmd.Parameters.AddWithValue("?", ConverteDataSQL(DataEmissão.Value.ToShortDateString) & "")
            ' Only the first character of TipoDocumento is tested: "1" stores tipo 'S' and any
            ' other value stores 'E'. Both are literals, so no parameter is added.
            If Mid(TipoDocumento.Text, 1, 1) = "1" Then
                MySql += ",tipo='S'"
            Else
                MySql += ",tipo='E'"
            End If
            ' When the exit-date picker is unchecked, saída is set to null and no parameter is
            ' added. The placeholder and its value are added only together.
            If DataSaída.Checked Then
                MySql += ",saída=?"
                cmd.Parameters.AddWithValue("?", ConverteDataSQL(DataSaída.Value.ToShortDateString) & "")
            Else
                MySql += ",saída=null "
            End If
            ' This branch stores the two flags as 1/0; the other branch writes true/false for the
            ' same columns.
            If CheckComprador.Checked Then
                MySql += ",compradorpresente=1 "
            Else
                MySql += ",compradorpresente=0 "
            End If
            If CheckConsumidorFinal.Checked Then
                MySql += ",ConsumidorFinal=1"
            Else
                MySql += ",ConsumidorFinal=0"
            End If
            MySql += ",cliente=?,Transportadora=? "
            ' Val returns 0 for blank or non-numeric text, so an empty client or carrier code is
            ' stored as 0 rather than raising an error.
            cmd.Parameters.AddWithValue("?", Val(Trim(codcli.Text)))
            cmd.Parameters.AddWithValue("?", Val(TranspCódigo.Text))
            MySql += ",Natureza=?,Obs=?"
            ' Concatenating "" turns a Nothing code into an empty string. Obs gets a trailing
            ' space, so an empty message is stored as a single space.
            cmd.Parameters.AddWithValue("?", Natureza.Código & "")
            cmd.Parameters.AddWithValue("?", Mensagem.Text & " ")
            MySql += ",QteVolume=? "
            ' Quantity is not passed through FormatNumber. Only its separators are converted, so
            ' it keeps as many decimals as were typed.
            cmd.Parameters.AddWithValue("?", Trim(Quantidade.Text).Replace(".", "").Replace(",", "."))
            MySql += ",EspécieVolume=?,MarcaVolume=?,NúmeroVolume=? "
            ' The packaging type, brand and volume number all get a trailing space appended, so
            ' blank fields are stored as " ".
            cmd.Parameters.AddWithValue("?", Trim(ComboEmbalagem.Text) & " ")
            cmd.Parameters.AddWithValue("?", Trim(Marca.Text) & " ")
            cmd.Parameters.AddWithValue("?", Trim(NúmeroVolume.Text) & " ")
            MySql += ",PesoBruto=?,TipoFrete=? "
            ' Only the comma is replaced for gross weight, with no stripping of dots; the freight
            ' type is the first character of ComboFrete.
            cmd.Parameters.AddWithValue("?", PesoBruto.Text.Replace(",", ".") & " ")
            cmd.Parameters.AddWithValue("?", Mid(ComboFrete.Text, 1, 1) & " ")
            MySql += ",TranspPlaca=?,TranspUf=? "
            ' The plate is uppercased before going through EliminaPontoseBarras.
            cmd.Parameters.AddWithValue("?", EliminaPontoseBarras(TranspPlaca.Text.ToUpper) & " ")
            cmd.Parameters.AddWithValue("?", TranspUF.Text & " ")
            MySql += ",Condição=?"
            ' ws_condição is form state filled elsewhere; CStr sends it as text.
            cmd.Parameters.AddWithValue("?", CStr(ws_condição))
            ' A blank payment combo stores formapagto as a literal 0 with no parameter. Otherwise
            ' the first two characters are read with Val, so an entry starting "03" is stored as
            ' 3.
            If Trim(ComboFormaPagto.Text) = "" Then
                MySql += ",formapagto=0 "
            Else
                MySql += ",formapagto=?"
                cmd.Parameters.AddWithValue("?", Val(Mid(ComboFormaPagto.Text, 1, 2)))
            End If
            MySql += ",sinal=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(TxtSinal.Text, 2).Replace(".", "").Replace(",", "."))
            MySql += ",saldo=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(TxtSaldo.Text, 2).Replace(".", "").Replace(",", "."))
            MySql += ",dificms=?"
            ' DiferençaICMS is taken as typed, with only its separators converted and no rounding
            ' through FormatNumber.
            cmd.Parameters.AddWithValue("?", DiferençaICMS.Text.Replace(".", "").Replace(",", "."))
            MySql += ",vBCUFDest=?"
            ' These DIFAL and FCP values are form-level numbers. CStr formats them with the
            ' current culture and applies no separator conversion.
            cmd.Parameters.AddWithValue("?", CStr(TotalvBCUFDest))
            MySql += ",pFCPUFDest=?"
            cmd.Parameters.AddWithValue("?", CStr(Estado.FCP))
            MySql += ",pICMSInter=?"
            cmd.Parameters.AddWithValue("?", CStr(AliqInterna))
            MySql += ",pDifAliqICMS=?"
            cmd.Parameters.AddWithValue("?", CStr(ws_DifIcmsAliq))
            MySql += ",pICMSInterPart=?"
            cmd.Parameters.AddWithValue("?", CStr(pICMSInterPart))
            MySql += ",vFCPUFDest=?"
            cmd.Parameters.AddWithValue("?", CStr(TotalvFCPUFDest))
            MySql += ",vICMSTotalUFDest=?"
            ' vICMSTotalUFDest and vICMSUFDest both receive TotalvICMSUFDest. Its ToString result
            ' has only the comma swapped for a dot.
            cmd.Parameters.AddWithValue("?", TotalvICMSUFDest.ToString.Replace(",", "."))
            MySql += ",vICMSUFDest=?"
            cmd.Parameters.AddWithValue("?", TotalvICMSUFDest.ToString.Replace(",", "."))
            MySql += ",vICMSUFRemet=? "
            cmd.Parameters.AddWithValue("?", TotalvICMSUFRemet.ToString.Replace(",", "."))
            MySql += ",vtottrib=?"
            ' The tax-burden total from txtTotIBPT goes through the same two-decimal money pattern
            ' as the header totals.
            cmd.Parameters.AddWithValue("?", FormatNumber(txtTotIBPT.Text, 2).Replace(".", "").Replace(",", "."))
            MySql += ",PesoLiquido=? "
            cmd.Parameters.AddWithValue("?", PesoLiquido.Text.Replace(",", "."))
            MySql += ",Finalidade=? "
            ' Finalidade is the first character of its combo, and Modelo and FormaDePagamento are
            ' the first two characters of theirs. The combo texts are expected to begin with their
            ' code.
            cmd.Parameters.AddWithValue("?", Mid(comboFinalidade.Text, 1, 1))
            MySql += ",Modelo=? "
            cmd.Parameters.AddWithValue("?", Mid(ComboModelo.Text, 1, 2))
            MySql += ",FormaDePagamento=? "
            cmd.Parameters.AddWithValue("?", Mid(ComboFormaPagto.Text, 1, 2))
            MySql += ",vIPIDevolvido=? "
            cmd.Parameters.AddWithValue("?", txtTOTIpiDevolvido.Text.Replace(".", "").Replace(",", "."))
            MySql += ",vBCFCPSTRet=? "
            ' The FCP-ST totals are numeric variables. FormatNumber gives them the culture's
            ' two-decimal text before the separators are converted.
            cmd.Parameters.AddWithValue("?", FormatNumber(TotalvBCUFRet, 2).Replace(".", "").Replace(",", "."))
            MySql += ",vFCPSTRet=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(TotalvICMSUFRet, 2).Replace(".", "").Replace(",", "."))
            MySql += ",vBCFCPST=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(TotalvBCFCPST, 2).Replace(".", "").Replace(",", "."))
            MySql += ",vFCPST=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(TotalvFCPST, 2).Replace(".", "").Replace(",", "."))
            ' IntermediadorCNPJ is written only when an intermediary is chosen; otherwise the
            ' column keeps whatever value it already had.
            If ComboIntermediário.Text.Trim <> "" Then
                MySql += ",IntermediadorCNPJ=?"
                cmd.Parameters.AddWithValue("?", Intermediarios.CNPJ & "")
            End If
            MySql += ",Credenciadora=?"
            ' The card acquirer is the first two characters of ComboCredenciadora, and the
            ' authorization code is sent as typed.
            cmd.Parameters.AddWithValue("?", Mid(ComboCredenciadora.Text, 1, 2))
            MySql += ",Autorização=?"
            cmd.Parameters.AddWithValue("?", TextAutorização.Text)
            MySql += ",IBSCBS_vNFTot = ?"
            ' The IBS/CBS invoice total is the invoice total plus the IBS/CBS tax, for example
            ' 1000 + 265.5 = 1265.5. The result is rendered with culture separators and then
            ' converted.
            cmd.Parameters.AddWithValue("?", (ws_totalnf + vIBSCBSTotal).ToString.Replace(".", "").Replace(",", "."))
            ' The columns without their own calculation are written as the quoted literal '0', so
            ' they add no parameters and are reset to zero on every save.
            MySql += ",IBSCBS_ISTot_vIS ='" & 0 & "'"
            MySql += ",IBSCBS_vBCIBSCBS =?"
            ' The IBS/CBS base is the products value text, with dots stripped and the comma
            ' converted.
            cmd.Parameters.AddWithValue("?", ValorProdutos.Text.Replace(".", "").Replace(",", "."))
            MySql += ",IBS_vIBS =?"
            ' IBS_vIBS and IBSUFTot_vIBSUF both take vIBSUFTotal, so the header IBS value holds
            ' only the state part.
            cmd.Parameters.AddWithValue("?", vIBSUFTotal.ToString.Replace(".", "").Replace(",", "."))
            MySql += ",IBS_vCredPres = '" & 0 & "'"
            MySql += ",IBS_vCredPresCondSus ='" & 0 & "'"
            MySql += ",IBSUFTot_vDif = '" & 0 & "'"
            MySql += ",IBSUFTot_vDevTrib ='" & 0 & "'"
            MySql += ",IBSUFTot_vIBSUF = ?"
            cmd.Parameters.AddWithValue("?", vIBSUFTotal.ToString.Replace(".", "").Replace(",", "."))
            MySql += ",IBSMunTot_vDif = '" & 0 & "'"
            MySql += ",IBSMunTot_vDevTrib = '" & 0 & "'"
            MySql += ",IBSMunTot_vIBSMun = ?"
            ' The municipal IBS and the CBS totals each go to their own column from form-level
            ' totals.
            cmd.Parameters.AddWithValue("?", vIBSMunTotal.ToString.Replace(".", "").Replace(",", "."))
            MySql += ",CBSTot_vDif ='" & 0 & "'"
            MySql += ",CBSTot_vDevTrib = '" & 0 & "'"
            MySql += ",CBSTot_vCBS =?"
            cmd.Parameters.AddWithValue("?", vCBSTotal.ToString.Replace(".", "").Replace(",", "."))
            MySql += ",CBSTot_vCredPres ='" & 0 & "'"
            MySql += ",TpNFCredito =?"
            ' Finalidade "5" puts the type code in TpNFCredito and a blank in TpNFDebito; any
            ' other finalidade does the reverse. In this branch both columns are always written,
            ' even when ComboTipoNfCrédito is empty.
            cmd.Parameters.AddWithValue("?", If(Mid(comboFinalidade.Text, 1, 1) = "5", Mid(ComboTipoNfCrédito.Text, 1, 2), " "))
            MySql += ",TpNFDebito =?"
            cmd.Parameters.AddWithValue("?", If(Mid(comboFinalidade.Text, 1, 1) = "5", " ", Mid(ComboTipoNfCrédito.Text, 1, 2)))
            ' The row is matched by invoice number, and rows whose natureza is 'NFC-e' are
            ' excluded. The number is the last parameter because its placeholder is the last one
            ' in the text.
            MySql += " where  Número =? and natureza <> 'NFC-e' "
            cmd.Parameters.AddWithValue("?", Trim(NúmeroDaNota.Text))
        Else
            ' In this branch, FormatNumber output is passed as culture-formatted text, and the
            ' provider converts it to the column type.
            MySql = " update fatura set baseicms=?, valoricms=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(BaseIcms.Text, 2))
            cmd.Parameters.AddWithValue("?", FormatNumber(ValorIcms.Text, 2))
            MySql += ",basesubst=?,icmsubst=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(BaseIcmsST.Text, 2))
            cmd.Parameters.AddWithValue("?", FormatNumber(ValorIcmsST.Text, 2))
            MySql += ",totalprodutos=?,frete=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(ValorProdutos.Text, 2))
            cmd.Parameters.AddWithValue("?", FormatNumber(Frete.Text, 2))
            MySql += ",despesa=?,seguro=0,baseipi=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(Despesas.Text, 2))
            cmd.Parameters.AddWithValue("?", FormatNumber(BaseIpi.Text, 2))
            MySql += ",valoripi=?,totalnota=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(ValorIpi.Text, 2))
            cmd.Parameters.AddWithValue("?", FormatNumber(TotalDaNota.Text, 2))
            MySql += ",desconto=?"
            cmd.Parameters.AddWithValue("?", FormatNumber(Descontos.Text, 2))
            MySql += ",Emissão=?"
            ' Dates go as CStr of the DateTime (culture format, including time) instead of going
            ' through ConverteDataSQL.
            cmd.Parameters.AddWithValue("?", CStr(DataEmissão.Value))
            If Mid(TipoDocumento.Text, 1, 1) = "1" Then
                MySql += ",tipo='S'"
            Else
                MySql += ",tipo='E'"
            End If
            If DataSaída.Checked Then
                MySql += ",saída=?"
                cmd.Parameters.AddWithValue("?", CStr(DataSaída.Value))
            Else
                MySql += ",saída=null "
            End If
            If CheckComprador.Checked Then
                ' The two flags are written as true/false in this branch.
                MySql += ",compradorpresente=true "
            Else
                MySql += ",compradorpresente=false "
            End If
            If CheckConsumidorFinal.Checked Then
                MySql += ",ConsumidorFinal=true"
            Else
                MySql += ",ConsumidorFinal=false"
            End If
            MySql += ",cliente=?,Transportadora=? "
            cmd.Parameters.AddWithValue("?", Val(Trim(codcli.Text)))
            cmd.Parameters.AddWithValue("?", Val(TranspCódigo.Text))
            MySql += ",Natureza=?,Obs=?"
            cmd.Parameters.AddWithValue("?", Natureza.Código & "")
            cmd.Parameters.AddWithValue("?", Mensagem.Text & " ")
            MySql += ",QteVolume=? "
            ' Quantity, gross weight and DiferençaICMS go exactly as typed in this branch, with no
            ' separator conversion.
            cmd.Parameters.AddWithValue("?", Trim(Quantidade.Text))
            MySql += ",EspécieVolume=?,MarcaVolume=?,NúmeroVolume=? "
            cmd.Parameters.AddWithValue("?", Trim(ComboEmbalagem.Text) & " ")
            cmd.Parameters.AddWithValue("?", Trim(Marca.Text) & " ")
            cmd.Parameters.AddWithValue("?", Trim(NúmeroVolume.Text) & " ")
            MySql += ",PesoBruto=?,TipoFrete=? "
            cmd.Parameters.AddWithValue("?", PesoBruto.Text & " ")
            cmd.Parameters.AddWithValue("?", Mid(ComboFrete.Text, 1, 1) & " ")
            MySql += ",TranspPlaca=?,TranspUf=? "
            cmd.Parameters.AddWithValue("?", EliminaPontoseBarras(TranspPlaca.Text.ToUpper) & " ")
            cmd.Parameters.AddWithValue("?", TranspUF.Text & " ")
            MySql += ",Condição=?"
            cmd.Parameters.AddWithValue("?", CStr(ws_condição))
            If Trim(ComboFormaPagto.Text) = "" Then
                MySql += ",formapagto=0 "
            Else
                MySql += ",formapagto=?"
                cmd.Parameters.AddWithValue("?", Val(Mid(ComboFormaPagto.Text, 1, 2)))
            End If
            MySql += ",sinal=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(TxtSinal.Text, 2))
            MySql += ",saldo=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(TxtSaldo.Text, 2))
            MySql += ",dificms=?"
            cmd.Parameters.AddWithValue("?", DiferençaICMS.Text)
            ' The DIFAL columns take their computed values only when there is destination-state
            ' ICMS. Otherwise they are zeroed with literals, but pFCPUFDest still receives the
            ' state's FCP rate through a parameter.
            If TotalvICMSUFDest > 0 Then
                MySql += ",vBCUFDest=?"
                cmd.Parameters.AddWithValue("?", CStr(TotalvBCUFDest))
                MySql += ",pFCPUFDest=?"
                cmd.Parameters.AddWithValue("?", CStr(Estado.FCP))
                MySql += ",pICMSInter=?"
                cmd.Parameters.AddWithValue("?", CStr(AliqInterna))
                MySql += ",pDifAliqICMS=?"
                cmd.Parameters.AddWithValue("?", CStr(ws_DifIcmsAliq))
                MySql += ",pICMSInterPart=?"
                cmd.Parameters.AddWithValue("?", CStr(pICMSInterPart))
                MySql += ",vFCPUFDest=?"
                cmd.Parameters.AddWithValue("?", CStr(TotalvFCPUFDest))
                MySql += ",vICMSTotalUFDest=?"
                cmd.Parameters.AddWithValue("?", CStr(TotalvICMSUFDest))
                MySql += ",vICMSUFDest=?"
                cmd.Parameters.AddWithValue("?", CStr(TotalvICMSUFDest))
                MySql += ",vICMSUFRemet=? "
                cmd.Parameters.AddWithValue("?", CStr(TotalvICMSUFRemet))
            Else
                MySql += ",vBCUFDest='" & 0 & "'"
                MySql += ",pFCPUFDest=?"
                cmd.Parameters.AddWithValue("?", CStr(Estado.FCP))
                MySql += ",pICMSInter='" & 0 & "'"
                MySql += ",pDifAliqICMS='" & 0 & "'"
                MySql += ",pICMSInterPart='" & 0 & "'"
                MySql += ",vFCPUFDest='" & 0 & "'"
                MySql += ",vICMSTotalUFDest='" & 0 & "'"
                MySql += ",vICMSUFDest='" & 0 & "'"
                MySql += ",vICMSUFRemet='" & 0 & "' "
            End If
            ' Here PesoLiquido comes before vtottrib, unlike the "SQL" branch. That is harmless
            ' because each placeholder is paired with the AddWithValue that follows it.
            MySql += ",PesoLiquido=? "
            cmd.Parameters.AddWithValue("?", PesoLiquido.Text)
            MySql += ",vtottrib=?"
            cmd.Parameters.AddWithValue("?", txtTotIBPT.Text)
            MySql += ",Finalidade=? "
            cmd.Parameters.AddWithValue("?", Mid(comboFinalidade.Text, 1, 1))
            MySql += ",Modelo=? "
            cmd.Parameters.AddWithValue("?", Mid(ComboModelo.Text, 1, 2))
            MySql += ",FormaDePagamento=? "
            cmd.Parameters.AddWithValue("?", Mid(ComboFormaPagto.Text, 1, 2))
            MySql += ",vIPIDevolvido=? "
            cmd.Parameters.AddWithValue("?", txtTOTIpiDevolvido.Text)
            MySql += ",vBCFCPSTRet=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(TotalvBCUFRet, 2))
            MySql += ",vFCPSTRet=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(TotalvICMSUFRet, 2))
            MySql += ",vBCFCPST=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(TotalvBCFCPST, 2))
            MySql += ",vFCPST=? "
            cmd.Parameters.AddWithValue("?", FormatNumber(TotalvFCPST, 2))
            If ComboIntermediário.Text.Trim <> "" Then
                MySql += ",IntermediadorCNPJ=? "
                cmd.Parameters.AddWithValue("?", Intermediarios.CNPJ & "")
            End If
            MySql += ",Credenciadora=?"
            cmd.Parameters.AddWithValue("?", Mid(ComboCredenciadora.Text, 1, 2))
            MySql += ",Autorização=?"
            cmd.Parameters.AddWithValue("?", TextAutorização.Text)
            MySql += ",IBSCBS_vNFTot = ?"
            ' The same invoice-total-plus-IBS/CBS sum as in the other branch, sent as CStr text.
            cmd.Parameters.AddWithValue("?", CStr(ws_totalnf + vIBSCBSTotal))
            MySql += ",IBSCBS_ISTot_vIS ='" & 0 & "'"
            MySql += ",IBSCBS_vBCIBSCBS =?"
            cmd.Parameters.AddWithValue("?", ValorProdutos.Text)
            MySql += ",IBS_vIBS =?"
            cmd.Parameters.AddWithValue("?", CStr(vIBSUFTotal))
            MySql += ",IBS_vCredPres = '" & 0 & "'"
            MySql += ",IBS_vCredPresCondSus ='" & 0 & "'"
            MySql += ",IBSUFTot_vDif = '" & 0 & "'"
            MySql += ",IBSUFTot_vDevTrib ='" & 0 & "'"
            MySql += ",IBSUFTot_vIBSUF = ?"
            cmd.Parameters.AddWithValue("?", CStr(vIBSUFTotal))
            MySql += ",IBSMunTot_vDif = '" & 0 & "'"
            MySql += ",IBSMunTot_vDevTrib = '" & 0 & "'"
            MySql += ",IBSMunTot_vIBSMun = ?"
            cmd.Parameters.AddWithValue("?", CStr(vIBSMunTotal))
            MySql += ",CBSTot_vDif ='" & 0 & "'"
            MySql += ",CBSTot_vDevTrib = '" & 0 & "'"
            MySql += ",CBSTot_vCBS =?"
            cmd.Parameters.AddWithValue("?", CStr(vCBSTotal))
            MySql += ",CBSTot_vCredPres ='" & 0 & "'"
            ' Unlike the "SQL" branch, an empty type combo blanks both columns. When it is filled,
            ' Finalidade "5" puts the code in TpNFCredito and a blank in TpNFDebito; any other
            ' finalidade does the reverse.
            If ComboTipoNfCrédito.Text <> "" Then
                If Mid(comboFinalidade.Text, 1, 1) = "5" Then
                    MySql += ",TpNFCredito =?"
                    cmd.Parameters.AddWithValue("?", Mid(ComboTipoNfCrédito.Text, 1, 2))
                    MySql += ",TpNFDebito =' '"
                Else
                    MySql += ",TpNFDebito =?"
                    cmd.Parameters.AddWithValue("?", Mid(ComboTipoNfCrédito.Text, 1, 2))
                    MySql += ",TpNFCredito =' '"
                End If
            Else
                MySql += ",TpNFCredito =' '"
                MySql += ",TpNFDebito =' '"
            End If
            ' Same key as the other branch: invoice number, excluding NFC-e rows.
            MySql += " where  Número =? and natureza <> 'NFC-e' "
            cmd.Parameters.AddWithValue("?", Trim(NúmeroDaNota.Text))
        End If
        ' The SQL text is attached only after all parameters have been added. A failed update
        ' shows the message and execution continues, so the items below are still deleted and
        ' reinserted.
        Try
            cmd.CommandText = MySql
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Gravando Dados em Fatura: " & Err.Description)
        End Try
        'deletar itens da nota
        If TipoBcoDados = "SQL" Then
            ' Deletes this invoice's item rows of tipo '1'; the reinsert below writes tipo as the
            ' literal '1', so the same rows are replaced. The non-"SQL" dialect needs the "delete
            ' *" form.
            MySql = "  delete  from itensnota  where  NúmeroDaNota ='" + Trim(NúmeroDaNota.Text) + "' and tipo ='1' "
        Else
            MySql = "  delete * from itensnota  where  NúmeroDaNota ='" + Trim(NúmeroDaNota.Text) + "' and tipo ='1' "
        End If
        Try
            ' A new command is used so that the header's parameters are not attached to this
            ' unparameterised statement.
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' If the delete fails, the inserts still run, and they may add to the rows already
            ' there.
            MsgBox("Erro Limpando Itens da Nota: " & Err.Description)
        End Try
        'gravar itens 
        If DataGridView1.Rows.Count <> 0 Then
            ' Everything from here to the log line is inside the non-empty-grid test. With no item
            ' rows, the old items are deleted but no items, receivables, stock, export or success
            ' message follow.
            If TipoBcoDados = "SQL" Then
                ' Each grid row becomes one INSERT on its own new command, so parameters never
                ' build up from row to row.
                For Each oRow In DataGridView1.Rows
                    MySql = "INSERT INTO itensnota ("
                    ' The column list must match the VALUES list position by position. Some
                    ' columns get literals instead of placeholders, so the placeholder count
                    ' differs from the column count.
                    MySql += " NúmeroDaNota,Código,Descrição,Qtde,Un,Unitário,Total,BaseIcms,PercIcms,ValIcms,BaseIpi,PerIpi,ValIpi,sittrib,cfop,"
                    MySql += "classificação,BaseIcmsSubst,PercIcmsSubst,ValorIcmsSubst,MargemIcmsSubst,ValPis,ValCofins,RateioFrete,seq,PedidoCompra,"
                    MySql += "ItemCompra,desconto,RateioDespesas,IcmsSubstTrib,Flag,ValIcmsSubst,NumPedido,PercRedIcmsSubst,PercRedBaseIcms,syneza,"
                    MySql += "CompoeTotal,PCredSN,vCredIcmsSN,Sittribipi,cEnqipi,dificms,CEST,vBCUFDest,vICMSUFDest,pICMSInter,vICMSUFRemet,vFCPUFDest,"
                    ' lançamento is added to the column list only when the ini key is "S". The
                    ' same key is read again at the VALUES stage to add its placeholder, so the
                    ' two reads must agree.
                    If Fu_le_Meuini("NotaFiscal", "ItensNotaSequenciaAutomatica", 3).Trim.ToUpper = "S" Then
                        MySql += "lançamento,"
                    End If
                    MySql += "imposto,sittributária,infadicional,cstpis,cstCofins,pIPIDevolvido,vIPIDevolvido,vBCFCPSTRet,vFCPSTRet,vBCFCPST,vFCPST,pFCPST,tipo"
                    MySql += ",IBSCBS_vBC, IBSCBS_CST, IBSCBS_cClassTrib, IBSUF_pIBSUF, IBSUF_vIBSUF, IBSUF_pDif, IBSUF_vDif, IBSUF_vDevTrib, IBSUF_pRedAliq, "
                    MySql += "IBSUF_pAliqEfet, IBSMun_pIBSMun, IBSMun_vIBSMun, IBSMun_pDif, IBSMun_vDif, IBSMun_vDevTrib, IBSMun_pRedAliq, IBSMun_pAliqEfet,"
                    MySql += "CBS_pCBS, CBS_vCBS, CBS_pDif, CBS_vDif, CBS_vDevTrib, CBS_pRedAliq, CBS_pAliqEfet, IBSCredPres_cCredPres, IBSCredPres_pCredPres,"
                    MySql += "IBSCredPres_vCredPres, CBSCredPres_cCredPres, CBSCredPres_pCredPres, CBSCredPres_vCredPres, TribRegular_CSTRe, TribRegular_cClassTribReg,"
                    MySql += "TribRegular_pAliqEfetRegIBSUF, TribRegular_vTribRegIBSUF, TribRegular_pAliqEfetRegIBSMun, TribRegular_vTribRegIBSMun, "
                    MySql += "TribRegular_pAliqEfetRegCBS, TribRegular_vTribRegCBS)"
                    cmd = New OleDb.OleDbCommand("", Conexao)
                    ' The first 28 placeholders take the row's first cells plus seq. They are
                    ' followed by '0' for IcmsSubstTrib, Flag and ValIcmsSubst, a placeholder for
                    ' NumPedido, and '0' for PercRedIcmsSubst.
                    MySql += " VALUES(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,'0','0','0',?,'0',"
                    cmd.Parameters.AddWithValue("?", NúmeroDaNota.Text)
                    cmd.Parameters.AddWithValue("?", oRow.Cells(1).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(2).Value & "")
                    ' The grid stores the unit in column 3 and the quantity in column 4, the
                    ' reverse of the table's Qtde, Un order. Quantities and rates convert only the
                    ' comma (12,5 becomes 12.5); money cells also strip the dots (1.234,56 becomes
                    ' 1234.56).
                    cmd.Parameters.AddWithValue("?", oRow.Cells(4).Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(3).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(5).Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(6).Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(7).Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(8).Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(9).Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(10).Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(11).Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(12).Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(13).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(14).Value & "")
                    ' cfop is trimmed; Trim of a Nothing cell gives an empty string.
                    cmd.Parameters.AddWithValue("?", Trim(oRow.Cells(15).Value))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(16).Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(17).Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(18).Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(19).Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(20).Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(21).Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(22).Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("seq").Value)
                    ' PedidoCompra is cut to its first 10 characters. This branch has no DBNull
                    ' check before Mid, unlike the non-"SQL" branch.
                    cmd.Parameters.AddWithValue("?", Mid(oRow.Cells(24).Value, 1, 10))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(25).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(26).Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(27).Value.ToString.Replace(",", "."))
                    ' Every item row gets the same order number, taken from the header text box.
                    cmd.Parameters.AddWithValue("?", Trim(NumPedido.Text))
                    ' PercRedBaseIcms is filled only when all of these hold: the ST code has 3
                    ' characters, its last two are "20", the client's Pessoa is "J", and its
                    ' Rg_inscr is not "ISENTO". For example, "020" gives "20". In every other case
                    ' the literal '0' is used.
                    If oRow.Cells("st").Value.ToString.Length = 3 Then
                        If Mid(oRow.Cells("st").Value.ToString, 2, 2) = "20" Then
                            If Cliente.Pessoa = "J" And Cliente.Rg_inscr.ToUpper.Trim <> "ISENTO" Then
                                MySql += "?,"
                                ' The stored reduction is 100 minus the configured
                                ' BaseDeCalculoReduzida; VB converts the trimmed ini text to a
                                ' number for the subtraction, so a setting of "30" stores "70".
                                cmd.Parameters.AddWithValue("?", CStr(CDbl(100 - Trim(Fu_le_Meuini("NotaFiscal", "BaseDeCalculoReduzida", 10)))))
                            Else
                                MySql += "'0',"
                            End If
                        Else
                            MySql += "'0',"
                        End If
                    Else
                        MySql += "'0',"
                    End If
                    ' Literals fill syneza '0', CompoeTotal 'S', PCredSN and vCredIcmsSN '0', and
                    ' cEnqipi ' '. Placeholders then take Sittribipi and the seven values dificms
                    ' through vFCPUFDest.
                    MySql += "'0','S','0','0',?,' ',?,?,?,?,?,?,?,"
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CSTIPI").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("dificms").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CEST").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vBCUFDest").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vICMSUFDest").Value.ToString.Replace(",", "."))
                    ' pICMSInter is the form-level AliqInterna for every row, not a per-row cell.
                    cmd.Parameters.AddWithValue("?", CStr(AliqInterna))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vICMSUFRemet").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vFCPUFDest").Value.ToString.Replace(",", "."))
                    ' Same ini read as above: with "S", the seq cell fills lançamento, so the
                    ' column list and the placeholders stay in step.
                    If Fu_le_Meuini("NotaFiscal", "ItensNotaSequenciaAutomatica", 3).Trim.ToUpper = "S" Then
                        MySql += "?,"
                        cmd.Parameters.AddWithValue("?", oRow.Cells("seq").Value & "")
                    End If
                    ' Twelve placeholders run from imposto to pFCPST, then tipo gets the literal
                    ' '1' that the delete above matches. The rest are the IBS/CBS, presumed-credit
                    ' and regular-taxation columns.
                    MySql += "?,?,?,?,?,?,?,?,?,?,?,?,'1' ,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                    cmd.Parameters.AddWithValue("?", oRow.Cells("ibpt").Value.ToString.Replace(",", "."))
                    ' sittributária reuses cell 13, the same value sent to sittrib.
                    cmd.Parameters.AddWithValue("?", oRow.Cells(13).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("infadicional").Value & "")
                    ' In this branch both the PIS and COFINS CST values are cut to their first two
                    ' characters.
                    cmd.Parameters.AddWithValue("?", Mid(oRow.Cells("cstpis").Value, 1, 2))
                    cmd.Parameters.AddWithValue("?", Mid(oRow.Cells("cstcofins").Value, 1, 2))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("pIPIDevolvido").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vIPIDevolvido").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vBCFCPSTRet").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vFCPSTRet").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vBCFCPST").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vFCPST").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("pFCPST").Value.ToString.Replace(",", "."))
                    ' The IBS/CBS cells follow the same split as above: value (v...) cells strip
                    ' dots and convert the comma, while most rate (p...) cells convert only the
                    ' comma.
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSCBS_vBc").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSCBS_CST").Value.ToString)
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSCBS_cClassTrib").Value.ToString)
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSUF_pIBSUF").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSUF_vIBSUF").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSUF_pDif").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSUF_vDif").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSUF_vDevTrib").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSUF_pRedAliq").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSUF_pAliqEfet").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSMun_pIBSMun").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSMun_vIBSMun").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSMun_pDif").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSMun_vDif").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSMun_vDevTrib").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSMun_pRedAliq").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSMun_pAliqEfet").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBS_pCBS").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBS_vCBS").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBS_pDif").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBS_vDif").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBS_vDevTrib").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBS_pRedAliq").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBS_pAliqEfet").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSCredPres_cCredPres").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSCredPres_pCredPres").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSCredPres_vCredPres").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBSCredPres_cCredPres").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBSCredPres_pCredPres").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBSCredPres_vCredPres").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_CSTRe").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_cClassTribReg").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_pAliqEfetRegIBSUF").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_vTribRegIBSUF").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_pAliqEfetRegIBSMun").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_vTribRegIBSMun").Value.ToString.Replace(".", "").Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_pAliqEfetRegCBS").Value.ToString.Replace(",", "."))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_vTribRegCBS").Value.ToString.Replace(".", "").Replace(",", "."))
                    ' Each row has its own Try, so a failing row shows a message and the loop goes
                    ' on to insert the next rows.
                    Try
                        cmd.CommandText = MySql
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Erro Inserindo Itens da Nota: " & Err.Description)
                    End Try
                Next
            Else
                ' This branch passes cell values as text concatenated with "", with no separator
                ' conversion, and leaves the number parsing to the provider.
                For Each oRow In DataGridView1.Rows
                    MySql = "INSERT INTO itensnota ("
                    MySql += " NúmeroDaNota,Código,Descrição,Qtde,Un,Unitário,Total,BaseIcms,PercIcms,ValIcms,BaseIpi,PerIpi,ValIpi,sittrib,cfop,"
                    MySql += "classificação,BaseIcmsSubst,PercIcmsSubst,ValorIcmsSubst,MargemIcmsSubst,ValPis,ValCofins,RateioFrete,seq,PedidoCompra,"
                    MySql += "ItemCompra,desconto,RateioDespesas,IcmsSubstTrib,Flag,ValIcmsSubst,NumPedido,PercRedIcmsSubst,PercRedBaseIcms,syneza,"
                    MySql += "CompoeTotal,PCredSN,vCredIcmsSN,Sittribipi,cEnqipi,dificms,CEST,vBCUFDest,vICMSUFDest,pICMSInter,vICMSUFRemet,vFCPUFDest,"
                    ' This branch runs only when TipoBcoDados is not "SQL", so the test is always
                    ' true here and lançamento is always in the column list, whatever the ini
                    ' setting.
                    If TipoBcoDados <> "SQL" Then
                        MySql += "lançamento,"
                    End If
                    MySql += "imposto,sittributária,infadicional,cstpis,cstcofins,pIPIDevolvido,vIPIDevolvido,vBCFCPSTRet,vFCPSTRet,vBCFCPST,vFCPST,pFCPST,tipo"
                    MySql += ",IBSCBS_vBC, IBSCBS_CST, IBSCBS_cClassTrib, IBSUF_pIBSUF, IBSUF_vIBSUF, IBSUF_pDif, IBSUF_vDif, IBSUF_vDevTrib, IBSUF_pRedAliq, "
                    MySql += "IBSUF_pAliqEfet, IBSMun_pIBSMun, IBSMun_vIBSMun, IBSMun_pDif, IBSMun_vDif, IBSMun_vDevTrib, IBSMun_pRedAliq, IBSMun_pAliqEfet,"
                    MySql += "CBS_pCBS, CBS_vCBS, CBS_pDif, CBS_vDif, CBS_vDevTrib, CBS_pRedAliq, CBS_pAliqEfet, IBSCredPres_cCredPres, IBSCredPres_pCredPres,"
                    MySql += "IBSCredPres_vCredPres, CBSCredPres_cCredPres, CBSCredPres_pCredPres, CBSCredPres_vCredPres, TribRegular_CSTRe, TribRegular_cClassTribReg,"
                    MySql += "TribRegular_pAliqEfetRegIBSUF, TribRegular_vTribRegIBSUF, TribRegular_pAliqEfetRegIBSMun, TribRegular_vTribRegIBSMun, "
                    MySql += "TribRegular_pAliqEfetRegCBS, TribRegular_vTribRegCBS)"
                    cmd = New OleDb.OleDbCommand("", Conexao)
                    ' Only 24 placeholders are fixed here: the first cells plus seq. PedidoCompra
                    ' and ItemCompra are added just below, as a placeholder or a literal.
                    MySql += " VALUES(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,"
                    cmd.Parameters.AddWithValue("?", NúmeroDaNota.Text)
                    cmd.Parameters.AddWithValue("?", oRow.Cells(1).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(2).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(4).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(3).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(5).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(6).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(7).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(8).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(9).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(10).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(11).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(12).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(13).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(14).Value & "")
                    cmd.Parameters.AddWithValue("?", Trim(oRow.Cells(15).Value))
                    cmd.Parameters.AddWithValue("?", oRow.Cells(16).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(17).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(18).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(19).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(20).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(21).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(22).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("seq").Value)
                    ' DBNull in the PedidoCompra or ItemCompra cell is stored as a single space
                    ' and no parameter is added; otherwise the value is bound, with PedidoCompra
                    ' cut to 10 characters.
                    If Not IsDBNull(oRow.Cells(24).Value) Then
                        MySql += "?,"
                        cmd.Parameters.AddWithValue("?", Mid(oRow.Cells(24).Value, 1, 10))
                    Else
                        MySql += "' ',"
                    End If
                    If Not IsDBNull(oRow.Cells(25).Value) Then
                        MySql += "?,"
                        cmd.Parameters.AddWithValue("?", oRow.Cells(25).Value & "")
                    Else
                        MySql += "' ',"
                    End If
                    ' Placeholders follow for desconto and RateioDespesas, then '0' for
                    ' IcmsSubstTrib, Flag and ValIcmsSubst, a placeholder for NumPedido, and '0'
                    ' for PercRedIcmsSubst; the same order as the "SQL" branch.
                    MySql += "?,?,'0','0','0',?,'0',"
                    cmd.Parameters.AddWithValue("?", oRow.Cells(26).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(27).Value & "")
                    cmd.Parameters.AddWithValue("?", Trim(NumPedido.Text))
                    ' The same rule as in the "SQL" branch: a reduced base only for a 3-character
                    ' ST code ending in "20", sold to a non-exempt "J" client.
                    If oRow.Cells("st").Value.ToString.Length = 3 Then
                        If Mid(oRow.Cells("st").Value.ToString, 2, 2) = "20" Then
                            If Cliente.Pessoa = "J" And Cliente.Rg_inscr.ToUpper.Trim <> "ISENTO" Then
                                MySql += "?,"
                                cmd.Parameters.AddWithValue("?", CStr(CDbl(100 - Trim(Fu_le_Meuini("NotaFiscal", "BaseDeCalculoReduzida", 10)))))
                            Else
                                MySql += "'0',"
                            End If
                        Else
                            MySql += "'0',"
                        End If
                    Else
                        MySql += "'0',"
                    End If
                    MySql += "'0','S','0','0',?,' ',?,?,?,?,?,?,?,"
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CSTIPI").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("dificms").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CEST").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vBCUFDest").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vICMSUFDest").Value & "")
                    cmd.Parameters.AddWithValue("?", CStr(AliqInterna))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vICMSUFRemet").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vFCPUFDest").Value & "")
                    ' Always true in this branch, so seq always fills lançamento here.
                    If TipoBcoDados <> "SQL" Then
                        MySql += "?,"
                        cmd.Parameters.AddWithValue("?", oRow.Cells("seq").Value & "")
                    End If
                    MySql += "?,?,?,?,?,?,?,?,?,?,?,?,'1' ,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                    cmd.Parameters.AddWithValue("?", oRow.Cells("ibpt").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells(13).Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("infadicional").Value & "")
                    ' In this branch the PIS CST goes in whole, and only the COFINS CST is cut to
                    ' two characters.
                    cmd.Parameters.AddWithValue("?", oRow.Cells("cstpis").Value & "")
                    cmd.Parameters.AddWithValue("?", Mid(oRow.Cells("cstcofins").Value, 1, 2))
                    cmd.Parameters.AddWithValue("?", oRow.Cells("pIPIDevolvido").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vIPIDevolvido").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vBCFCPSTRet").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vFCPSTRet").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vBCFCPST").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("vFCPST").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("pFCPST").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSCBS_vBc").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSCBS_CST").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSCBS_cClassTrib").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSUF_pIBSUF").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSUF_vIBSUF").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSUF_pDif").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSUF_vDif").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSUF_vDevTrib").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSUF_pRedAliq").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSUF_pAliqEfet").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSMun_pIBSMun").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSMun_vIBSMun").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSMun_pDif").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSMun_vDif").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSMun_vDevTrib").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSMun_pRedAliq").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSMun_pAliqEfet").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBS_pCBS").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBS_vCBS").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBS_pDif").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBS_vDif").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBS_vDevTrib").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBS_pRedAliq").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBS_pAliqEfet").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSCredPres_cCredPres").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSCredPres_pCredPres").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("IBSCredPres_vCredPres").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBSCredPres_cCredPres").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBSCredPres_pCredPres").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("CBSCredPres_vCredPres").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_CSTRe").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_cClassTribReg").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_pAliqEfetRegIBSUF").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_vTribRegIBSUF").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_pAliqEfetRegIBSMun").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_vTribRegIBSMun").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_pAliqEfetRegCBS").Value & "")
                    cmd.Parameters.AddWithValue("?", oRow.Cells("TribRegular_vTribRegCBS").Value & "")
                    ' Per-row error handling, so one failed insert does not stop the remaining
                    ' rows.
                    Try
                        cmd.CommandText = MySql
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Erro Inserindo Itens da Nota: " & Err.Description)
                    End Try
                Next
            End If
            'deletar recebimentos
            Try
                ' With the ini key NumOrigemPedido set to "S", receivables are found by order
                ' number and client id; otherwise by invoice number alone. GerarFinanceiro reads
                ' the same key to set numOrigem on the rows it inserts, so the old rows are
                ' removed before they are recreated.
                If TipoBcoDados = "SQL" Then
                    If NotaFiscalEletronica.Fu_le_Meuini("NotaFiscal", "NumOrigemPedido", 3).Trim.ToUpper = "S" Then
                        ' The client code is appended without quotes, as a number.
                        MySql = "  delete  from recebimento where numorigem ='" + NumPedido.Text.Trim & "' and idcliente=" & codcli.Text
                    Else
                        MySql = "  delete  from recebimento where numorigem ='" + Trim(NúmeroDaNota.Text) & "'"
                    End If
                Else
                    If NotaFiscalEletronica.Fu_le_Meuini("NotaFiscal", "NumOrigemPedido", 3).Trim.ToUpper = "S" Then
                        MySql = "  delete * from recebimento where numorigem ='" + NumPedido.Text.Trim & "' and idcliente=" & codcli.Text
                    Else
                        MySql = "  delete * from recebimento where numorigem ='" + Trim(NúmeroDaNota.Text) & "'"
                    End If
                End If
                ' A failed delete still lets GerarFinanceiro run, which can then add rows beside
                ' the old ones.
                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Durante Exclusão de Recebimentos na Atualização da Nota. " & Err.Description)
            End Try
            Try
                If TipoBcoDados = "SQL" Then
                    ' Removes the down-payment title for this client, keyed by the invoice number
                    ' with "S" appended: invoice "1234" gives "1234S". That is the same title
                    ' number GerarFinanceiro gives the down-payment receivable.
                    MySql = "  delete  from Wduplicatas where Duplicata ='" + Trim(NúmeroDaNota.Text) + "S' and cliente='" & codcli.Text & "'"
                Else
                    MySql = "  delete * from Wduplicatas where Duplicata ='" + Trim(NúmeroDaNota.Text) + "S' and cliente='" & codcli.Text & "'"
                End If
                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Durante Exclusão de Entrada/Sinal em Wduplicatas na Atualização da Nota. " & Err.Description)
            End Try
            'gravar duplicata e sinal
            GerarFinanceiro()
            ' An error flag set during receivable generation stops the method here, before the
            ' stock step, the INI export and the success message.
            If ws_erro = 1 Then Exit Sub
            ' GerarFinanceiro assigned a new connection to Conexao and closes it on its normal
            ' path. This test closes the connection only if it was left open.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
            ' Stock movement is rebuilt only when the ini key RecriarMovto is "S" and the nature
            ' of operation updates stock. Partial billing calls AtualizarEstoqueEntrada with 0;
            ' full billing calls it with 1.
            If UCase(Trim(Fu_le_Meuini("notafiscal", "RecriarMovto", 3))) = "S" Then
                If Natureza.AtualizarEstoque Then
                    If FaturarParcial Then
                        AtualizarEstoqueEntrada(0)
                    Else
                        AtualizarEstoqueEntrada(1)
                    End If
                End If
            End If
            'Exportar o INI
            ExportaSimplesINI(Trim(NúmeroDaNota.Text))
            ' The success message appears only after the items, receivables and export have run,
            ' even if some earlier step showed an error.
            MsgBox("Nota Fiscal Atualizada.", 64, "Garmevio")
            ' The log line holds the time, the user name padded to 20 characters, the invoice
            ' number and the current MySql text. Math.Max stops Space from getting a negative
            ' count for names over 20, and a 3-character name gets 17 spaces. MySql is shared, so
            ' it holds the last statement built, which by now comes from GerarFinanceiro.
            MeuLog.log(String.Format(CStr(Now) & " - NF Saida     - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Atualizando Nota de Saída. " & Trim(NúmeroDaNota.Text) & " - " & MySql), App_Path() & "LogNFeXML.dat")
        End If
    End Sub

    ''' <summary>
    ''' Writes the receivables of the invoice: one recebimento per instalment of Wduplicatas and the
    ''' down-payment title ("S") when there is a Sinal. Sets ws_erro = 1 when there are no instalments.
    ''' </summary>
    Private Sub GerarFinanceiro()
        ' contador numbers the instalments; it becomes the Parcela value, starting at 1.
        contador = 0
        ' A new connection is assigned to the shared Conexao, replacing the one the caller opened;
        ' the caller's later state test sees this object.
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        'gravar duplicata
        If DataGridView2.Rows.Count > 0 Then
            ' AtualizarDuplicatas runs before the loop, which reads ListadeDuplicatas. If it sets
            ' ws_erro = 1, the instalments and the down payment are both skipped.
            AtualizarDuplicatas()
            If ws_erro = 1 Then Exit Sub
            ' The connection is reopened in case the shared Conexao is closed after
            ' AtualizarDuplicatas.
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            ' Each entry of ListadeDuplicatas becomes one recebimento row. Values are concatenated
            ' into the SQL text, not bound as parameters.
            For X = 0 To ListadeDuplicatas.Count - 1
                Try
                    ' The counter is incremented before the insert, so a failed instalment still
                    ' uses up its Parcela number.
                    contador += 1
                    MySql = " insert into recebimento(NumeroTitulo,idCliente,Tipo,Emissao,Valor,Vencimento,Desconto,"
                    MySql += "Acrescimo,Obs,banco,Agencia,conta,Vendedor,NumBanco,numOrigem,flag,ccusto,Contábil,bordero,codrepres,comissRepres,comissVend,NotaFiscal,Parcela,pagamento,boleto )"
                    MySql += " values ('" & ListadeDuplicatas(X).Duplicata & "'," & ListadeDuplicatas(X).cliente & ","
                    ' Tipo is 0 when no payment method is selected. Otherwise it is the first two
                    ' characters of the combo text, appended unquoted.
                    If ComboFormaPagto.SelectedIndex = -1 Then
                        MySql += "0,'"
                    Else
                        MySql += Mid(ComboFormaPagto.Text, 1, 2) & ",'"
                    End If
                    ' Emission and due dates are CStr of the stored dates, so they carry the
                    ' current culture's date format.
                    MySql += CStr(ListadeDuplicatas(X).Emissao) & "','"
                    If TipoBcoDados = "SQL" Then
                        ' For "SQL" the value's comma becomes a dot (150,75 becomes "150.75"); the
                        ' other dialect gets CStr in the culture's format.
                        MySql += ListadeDuplicatas(X).Valor.ToString.Replace(",", ".") & "','"
                    Else
                        MySql += CStr(ListadeDuplicatas(X).Valor) & "','"
                    End If
                    ' Discount and surcharge are '0', and note, bank, branch and account are
                    ' blank; the salesperson comes from the first order in ListaPedidos.
                    MySql += CStr(ListadeDuplicatas(X).Vencto) & "','0','0',' ',' ',' ',' '," & CStr(ListaPedidos(0).vendedor) & ",' ','"
                    ' numOrigem follows the same NumOrigemPedido setting used by the delete in
                    ' AtualizarNotaFiscal: the order number with "S", otherwise the invoice
                    ' number.
                    If NotaFiscalEletronica.Fu_le_Meuini("NotaFiscal", "NumOrigemPedido", 3).Trim.ToUpper = "S" Then
                        MySql += NumPedido.Text.Trim
                    Else
                        MySql += Trim(NúmeroDaNota.Text)
                    End If
                    ' The cost centre gets a trailing space, Contábil takes the order's
                    ' TipoPedido, bordero is blank, and codrepres is the order's representative.
                    MySql += "','0','" & NotaFiscalEletronica.CCusto & " ','" & ListaPedidos(0).TipoPedido & "',' ','" & CStr(ListaPedidos(0).Representante) & "','"
                    ' Commissions are a percentage of each instalment: a 5% rate on an instalment
                    ' of 200 gives 10, for both representative and salesperson. Parcela is the
                    ' running counter.
                    MySql += CStr(ListaPedidos(0).ComissRepres * ListadeDuplicatas(X).Valor / 100) & "','" & CStr(ListaPedidos(0).comissao * ListadeDuplicatas(X).Valor / 100) & "','" & NúmeroDaNota.Text & "','" & contador & "',"
                    ' pagamento is today when the condition text contains "A VISTA"
                    ' (case-insensitive; InStr's positive position counts as True). Otherwise it
                    ' is today only when a payment method is selected whose ReceberPago is True,
                    ' and null in every other case.
                    If InStr(1, UCase(Trim(ComboCondPagto.Text)), "A VISTA", CompareMethod.Text) Then
                        MySql += "'" + CStr(Today) + "'"
                    Else
                        If ComboFormaPagto.SelectedValue <> Nothing Then
                            If FormaPagto.ReceberPago = True Then
                                MySql += "'" + CStr(Today) + "'"
                            Else
                                MySql += "null"
                            End If
                        Else
                            MySql += "null"
                        End If
                    End If
                    MySql += ",'0')"
                    cmd = New OleDb.OleDbCommand(MySql, Conexao)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Durante Inclusão de Recebimentos. " & Err.Description)
                End Try
            Next
        End If
        'atualizar sinal
        If Val(TxtSinal.Text) > 0 Then
            ' Val reads only the leading number, so "150,00" gives 150 and the down payment is
            ' written, while "0,50" gives 0 and it is skipped.
            Try
                'gravar como sinal
                MySql = " insert into recebimento(NumeroTitulo,idCliente,Tipo,Emissao,Valor,Vencimento,Desconto,"
                ' The column order differs from the instalment insert: pagamento, notafiscal and
                ' parcela come last, and the values below follow that order.
                MySql += "Acrescimo,Obs,banco,Agencia,conta,Vendedor,NumBanco,numOrigem,flag,ccusto,Contábil,bordero,codrepres,comissRepres,comissVend ,pagamento,notafiscal,parcela,boleto)"
                ' The title number is the invoice number with "S" appended, the same key
                ' AtualizarNotaFiscal deletes from Wduplicatas before calling this method.
                MySql += " values ('" & NúmeroDaNota.Text & "S'," & codcli.Text & ","
                ' Tipo is the ini CodigoSinal when it is non-zero; a missing or zero key falls
                ' back to the payment combo's SelectedValue.
                If Val(Fu_le_Meuini("NotaFiscal", "CodigoSinal", 3)) = 0 Then
                    MySql += ComboFormaPagto.SelectedValue.ToString & ",'"
                Else
                    MySql += Val(Fu_le_Meuini("NotaFiscal", "CodigoSinal", 3)) & ",'"
                End If
                ' Emission and due date are both the invoice emission date. The amount is
                ' TxtSinal.Text exactly as typed, with no separator conversion.
                MySql += CStr(DataEmissão.Value) & "','"
                MySql += TxtSinal.Text & "','" & CStr(DataEmissão.Value) & "','0','0',' ',' ',' ',' '," & CStr(ListaPedidos(0).vendedor) & ",' ','"
                ' numOrigem here is always the invoice number, whatever the NumOrigemPedido
                ' setting.
                MySql += Trim(NúmeroDaNota.Text)
                MySql += "','0','" & NotaFiscalEletronica.CCusto & " ','" & ListaPedidos(0).TipoPedido & "',' ','" & CStr(ListaPedidos(0).Representante) & "','"
                ' Commission is the rate times the down-payment text, converted by VB, divided by
                ' 100. pagamento is the emission date, so the down payment is recorded as received
                ' on emission, with parcela 'Entrada/Sinal'.
                MySql += CStr(ListaPedidos(0).ComissRepres * TxtSinal.Text / 100) & "','" & CStr(ListaPedidos(0).comissao * TxtSinal.Text / 100) & "','" & CStr(DataEmissão.Value) & "','" & NúmeroDaNota.Text & "','Entrada/Sinal','0')"
                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Durante Inclusão de Recebimento do Sinal. " & Err.Description)
            End Try
        End If

        ' Closes the shared connection on the normal path. The early exit after
        ' AtualizarDuplicatas does not reach this line.
        Conexao.Close()
    End Sub
End Class
