Imports System.Data.OleDb
Imports NotaFiscal.NotaFiscalEletronica

Namespace DAO
''' <summary>
''' The class has no fields of its own. State between calls is kept in MySql, Conexao, cmd, MyDR and
''' ws_erro, which live outside these methods, so each call overwrites what the previous call left
''' there.
''' </summary>
Public Class ItensNota
    ''' <summary>
    ''' No As clause is given, so the result is typed Object. At run time it is a List(Of
    ''' Model.ItensNota) in lançamento order, an empty list when the invoice has no matching items,
    ''' or Nothing when Consultar fails.
    ''' </summary>
    Function ConsultarItensNota(ByVal NúmeroDaNota As String)

        ' The single ? is an OLE DB positional placeholder, filled by the one parameter Consultar
        ' adds. Only rows whose tipo is the text '1' are returned, and sorting by lançamento keeps
        ' the items in entry order.
        MySql = " select * from ItensNota where númerodanota=? and tipo='1'  order by lançamento "

        ' Trim strips surrounding spaces, so an input of " 123 " matches a stored "123", but a
        ' stored value with padding would no longer match.
        Return Consultar(MySql, Trim(NúmeroDaNota))
    End Function

    ''' <summary>
    ''' Builds the command with numeroNota as its only parameter and reads every row into a list.
    ''' Because MyDR is not local, AtualizaCampos can read the current row without being passed
    ''' anything.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal numeroNota As String)

        ' A new connection is created on every call and replaces whatever Conexao referred to
        ' before.
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        ' OLE DB binds parameters by position, not by name, so "@NumeroDaNota" is only a label.
        ' The value goes to the first ? in mysql.
        cmd.Parameters.AddWithValue("@NumeroDaNota", numeroNota)

        Try

            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader, so closing MyDR also closes
            ' Conexao. The reader is not closed here, so after a normal read it is the Finally
            ' block that closes the connection.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Dim clientes As New List(Of Model.ItensNota)
            Do While MyDR.Read()
                ' ws_erro is set to 0 only when a row is read. If the query returns no rows, it
                ' keeps whatever value it had before the call.
                ws_erro = 0
                ' AtualizaCampos must run right after a Read that returned True, because it reads
                ' the row MyDR is currently on.
                clientes.Add(AtualizaCampos())
            Loop
            ' A Return inside Try still runs Finally, so the connection is closed before the
            ' caller receives the list.
            Return clientes

        Catch ex As Exception

            ' Every failure lands here: opening the connection, reading, or a DBNull in one of the
            ' unguarded columns inside AtualizaCampos. The partly filled list is dropped, and
            ' because this branch has no Return, the function yields Nothing.
            ws_erro = 1
            ' Inside a Catch, Err is filled from the caught exception, so Err.Description holds
            ' the same text as ex.Message.
            MsgBox("Ocorreram Erros Durante Leitura dos Itens Da Nota. " & Err.Description)

        Finally

            ' If Open itself failed, the state stays Closed and nothing is done here. Otherwise
            ' the connection the reader left open is closed.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Copies the current MyDR row into a new Model.ItensNota. Most columns up to BaseIcmsSubst are
    ''' assigned with no null check, so a DBNull in any of them raises a cast error that aborts the
    ''' whole read in Consultar. Later columns are guarded with IsDBNull and fall back to 0, "" or "
    ''' ". Columns are looked up by name, so the query must return every column named here.
    ''' </summary>
    Private Function AtualizaCampos()


        Dim dados As New Model.ItensNota


        ' These assignments rely on late-bound conversion from the reader's Object values to the
        ' property types of Model.ItensNota.
        dados.NúmeroDaNota = MyDR("númerodanota")
        dados.Código = MyDR("código")
        dados.lançamento = MyDR("lançamento")
        dados.Descrição = MyDR("descrição")
        dados.Qtde = MyDR("Qtde")
        dados.Un = MyDR("Un")
        dados.Unitário = MyDR("Unitário")
        dados.Total = MyDR("Total")
        dados.PercIcms = MyDR("PercIcms")
        dados.PerIpi = MyDR("PerIpi")
        ' Classificação is the only column in this early group that has a default for null, an
        ' empty string.
        If IsDBNull(MyDR("Classificação")) = True Then
            dados.Classificação = ""
        Else
            dados.Classificação = MyDR("Classificação")
        End If
        dados.BaseIcms = MyDR("BaseIcms")
        dados.BaseIpi = MyDR("BaseIpi")
        dados.ValIcms = MyDR("ValIcms")
        dados.ValIpi = MyDR("ValIpi")
        dados.flag = MyDR("flag")
        dados.NumPedido = MyDR("NumPedido")
        dados.PercIcmsSubst = MyDR("PercIcmsSubst")
        ' PercRedBaseIcms is assigned again below from its own column, so the value read here from
        ' PercRedIcmsSubst is replaced. This column must still be non-null, or this line throws.
        dados.PercRedBaseIcms = MyDR("PercRedIcmsSubst")
        dados.BaseIcmsSubst = MyDR("BaseIcmsSubst")

        If IsDBNull(MyDR("MargemIcmsSubst")) = True Then
            dados.MargemIcmsSubst = 0
        Else
            dados.MargemIcmsSubst = MyDR("MargemIcmsSubst")
        End If

        If IsDBNull(MyDR("PercRedBaseIcms")) = True Then
            dados.PercRedBaseIcms = 0
        Else
            dados.PercRedBaseIcms = MyDR("PercRedBaseIcms")
        End If
        If IsDBNull(MyDR("ValIcmsSubst")) = True Then
            ' ValorIcmsSubst is assigned again further down from the ValorIcmsSubst column. The
            ' final value is therefore that column's value, or 0 when it is null, and what
            ' ValIcmsSubst supplies here is replaced.
            dados.ValorIcmsSubst = 0
        Else
            dados.ValorIcmsSubst = MyDR("ValIcmsSubst")
        End If
        ' Both values are zeroed when ValPis is null; otherwise a null ValCofins alone gives 0.
        If IsDBNull(MyDR("ValPis")) = True Then
            dados.ValPis = 0
            ' Example: ValPis null and ValCofins 3.20 gives ValCofins 0, so a stored COFINS value
            ' is not loaded whenever PIS is null.
            dados.ValCofins = 0
        Else
            dados.ValPis = MyDR("ValPis")
            If IsDBNull(MyDR("ValCofins")) = True Then
                dados.ValCofins = 0
            Else
                dados.ValCofins = MyDR("ValCofins")
            End If
        End If

        If IsDBNull(MyDR("IcmsSubstTrib")) = True Then
            dados.IcmsSubstTrib = 0
        Else
            dados.IcmsSubstTrib = MyDR("IcmsSubstTrib")
        End If

        If IsDBNull(MyDR("seq")) = True Then
            dados.seq = 0
        Else
            ' Val reads the leading numeric part of the text and returns a Double. For example,
            ' "12" gives 12, "12A" gives 12 and "A12" gives 0. The result is then converted to the
            ' type of seq.
            dados.seq = Val(MyDR("seq"))
        End If

        If IsDBNull(MyDR("cfop")) = True Then
            dados.cfop = 0
        Else
            dados.cfop = MyDR("cfop")
        End If

        If IsDBNull(MyDR("ValorIcmsSubst")) = True Then
            dados.ValorIcmsSubst = 0
        Else
            dados.ValorIcmsSubst = MyDR("ValorIcmsSubst")
        End If
        If IsDBNull(MyDR("desconto")) = True Then
            dados.desconto = 0
        Else
            dados.desconto = MyDR("desconto")
        End If
        If IsDBNull(MyDR("syneza")) = True Then
            ' These text codes default to a single space, not the empty string used for
            ' Classificação or CEST. A test for "" will not treat them as empty.
            dados.syneza = " "
        Else
            dados.syneza = MyDR("syneza")
        End If

        If IsDBNull(MyDR("SitTrib")) = True Then
            dados.SitTrib = " "
        Else
            dados.SitTrib = MyDR("SitTrib")
        End If

        If IsDBNull(MyDR("Sittributária")) = True Then
            dados.Sittributária = " "
        Else
            dados.Sittributária = MyDR("Sittributária")
        End If

        If IsDBNull(MyDR("rateioFrete")) = True Then
            dados.rateioFrete = 0
        Else
            dados.rateioFrete = MyDR("rateioFrete")
        End If

        If IsDBNull(MyDR("CompoeTotal")) = True Then
            dados.CompoeTotal = 0
        Else
            dados.CompoeTotal = MyDR("CompoeTotal")
        End If

        If IsDBNull(MyDR("pedidoCompra")) = True Then
            dados.PedidoCompra = 0
        Else
            dados.PedidoCompra = MyDR("pedidoCompra")
        End If

        If IsDBNull(MyDR("itemCompra")) = True Then
            dados.ItemCompra = 0
        Else
            dados.ItemCompra = MyDR("itemCompra")
        End If


        If IsDBNull(MyDR("pCredSN")) = True Then
            dados.PCredSN = 0
        Else
            dados.PCredSN = MyDR("pCredSN")
        End If

        If IsDBNull(MyDR("vCredICMSSN")) = True Then
            dados.vCredICMSSN = 0
        Else
            dados.vCredICMSSN = MyDR("vCredICMSSN")
        End If

        If IsDBNull(MyDR("Desconto")) = True Then
            ' "Desconto" differs from "desconto" above only in case. OleDbDataReader falls back to
            ' a case-insensitive name match, so unless the table has both spellings,
            ' RateioDesconto and desconto get the same value.
            dados.RateioDesconto = 0
        Else
            dados.RateioDesconto = MyDR("Desconto")
        End If

        If IsDBNull(MyDR("RateioDespesas")) = True Then
            dados.RateioDespesas = 0
        Else
            dados.RateioDespesas = MyDR("RateioDespesas")
        End If

        If IsDBNull(MyDR("SitTribIpi")) = True Then
            dados.SitTribIpi = 0
        Else
            dados.SitTribIpi = MyDR("SitTribIpi")
        End If
        If IsDBNull(MyDR("cEnqIpi")) = True Then
            dados.cEnqIpi = 0
        Else
            dados.cEnqIpi = MyDR("cEnqIpi")
        End If

        If IsDBNull(MyDR("DifICMS")) = True Then
            dados.DifICMS = 0
        Else
            dados.DifICMS = MyDR("DifICMS")
        End If

        If IsDBNull(MyDR("vBCUFDest")) = True Then
            dados.vBCUFDest = 0
        Else
            dados.vBCUFDest = MyDR("vBCUFDest")
        End If

        If IsDBNull(MyDR("pICMSInter")) = True Then
            dados.pICMSInter = 0
        Else
            dados.pICMSInter = MyDR("pICMSInter")
        End If

        If IsDBNull(MyDR("vICMSUFDest")) = True Then
            dados.vICMSUFDest = 0
        Else
            dados.vICMSUFDest = MyDR("vICMSUFDest")
        End If

        If IsDBNull(MyDR("vICMSUFRemet")) = True Then
            dados.vICMSUFRemet = 0
        Else
            dados.vICMSUFRemet = MyDR("vICMSUFRemet")
        End If

        If IsDBNull(MyDR("vFCPUFDest")) = True Then
            dados.vFCPUFDest = 0
        Else
            dados.vFCPUFDest = MyDR("vFCPUFDest")
        End If

        If IsDBNull(MyDR("CEST")) = True Then
            dados.CEST = ""
        Else
            ' The null test uses "CEST" and the read uses "cest". Through the same
            ' case-insensitive lookup, both resolve to the same column.
            dados.CEST = MyDR("cest")
        End If
        If IsDBNull(MyDR("infadicional")) = True Then
            dados.InfAdicional = ""
        Else
            dados.InfAdicional = MyDR("infadicional")
        End If

        If IsDBNull(MyDR("cstpis")) = True Then
            dados.CSTPis = ""
        Else
            dados.CSTPis = MyDR("cstpis")
        End If
        If IsDBNull(MyDR("cstCofins")) = True Then
            dados.CSTCofins = ""
        Else
            dados.CSTCofins = MyDR("cstCofins")
        End If

        If IsDBNull(MyDR("imposto")) = True Then
            dados.Imposto = 0
        Else
            dados.Imposto = MyDR("imposto")
        End If

        If IsDBNull(MyDR("pIPIDevolvido")) = True Then
            dados.pIPIDevolvido = 0
        Else
            dados.pIPIDevolvido = MyDR("pIPIDevolvido")
        End If

        If IsDBNull(MyDR("vIPIDevolvido")) = True Then
            dados.vIPIDevolvido = 0
        Else
            dados.vIPIDevolvido = MyDR("vIPIDevolvido")
        End If


        If IsDBNull(MyDR("vBCFCPSTRet")) = True Then
            dados.vBCFCPSTRet = 0
        Else
            dados.vBCFCPSTRet = MyDR("vBCFCPSTRet")
        End If

        If IsDBNull(MyDR("vFCPSTRet")) = True Then
            dados.vFCPSTRet = 0
        Else
            dados.vFCPSTRet = MyDR("vFCPSTRet")
        End If
        If IsDBNull(MyDR("vBCFCPST")) = True Then
            dados.vBCFCPST = 0
        Else
            dados.vBCFCPST = MyDR("vBCFCPST")
        End If

        If IsDBNull(MyDR("vFCPST")) = True Then
            dados.vFCPST = 0
        Else
            dados.vFCPST = MyDR("vFCPST")
        End If


        If IsDBNull(MyDR("pFCPST")) = True Then
            dados.pFCPST = 0
        Else
            dados.pFCPST = MyDR("pFCPST")
        End If
        If IsDBNull(MyDR("tipo")) = True Then
            dados.tipo = 1 ''  padrao item de revenda
        Else
            dados.tipo = MyDR("tipo")
        End If


        '#####################################################################
        '######################################################################

        ' NOVO
        ' Grupo IBSCBS
        ' (01-IBSCBS) BC da IBSCBS
        If IsDBNull(MyDR("IBSCBS_vBC")) Then
            ' In the IBS/CBS block that starts here, a null numeric column becomes the Decimal
            ' zero 0D and a null code column becomes "". This way no DBNull ever reaches the Model
            ' object.
            dados.IBSCBS_vBC = 0D
        Else
            dados.IBSCBS_vBC = MyDR("IBSCBS_vBC")
        End If

        ' (02-IBSCBS) CST tributação
        If IsDBNull(MyDR("IBSCBS_CST")) Then
            dados.IBSCBS_CST = ""
        Else
            dados.IBSCBS_CST = MyDR("IBSCBS_CST")
        End If

        ' (03-IBSCBS) Classificação Tributária
        If IsDBNull(MyDR("IBSCBS_cClassTrib")) Then
            dados.IBSCBS_cClassTrib = ""
        Else
            dados.IBSCBS_cClassTrib = MyDR("IBSCBS_cClassTrib")
        End If


        ' Grupo IBS
        ' (04-IBSCBS) Alíquota do IBS estadual
        If IsDBNull(MyDR("IBSUF_pIBSUF")) Then
            dados.IBSUF_pIBSUF = 0D
        Else
            dados.IBSUF_pIBSUF = MyDR("IBSUF_pIBSUF")
        End If

        ' (05-IBSCBS) Valor do IBS estadual
        If IsDBNull(MyDR("IBSUF_vIBSUF")) Then
            dados.IBSUF_vIBSUF = 0D
        Else
            dados.IBSUF_vIBSUF = MyDR("IBSUF_vIBSUF")
        End If


        ' (19-IBSCBS) Percentual do diferimento da UF do IBS
        If IsDBNull(MyDR("IBSUF_pDif")) Then
            dados.IBSUF_pDif = 0D
        Else
            dados.IBSUF_pDif = MyDR("IBSUF_pDif")
        End If

        ' (20-IBSCBS) Valor do diferimento da UF do IBS
        If IsDBNull(MyDR("IBSUF_vDif")) Then
            dados.IBSUF_vDif = 0D
        Else
            dados.IBSUF_vDif = MyDR("IBSUF_vDif")
        End If


        ' (xx-IBSCBS) Valor do IBS estadual devolvido no mês
        If IsDBNull(MyDR("IBSUF_vDevTrib")) Then
            dados.IBSUF_vDevTrib = 0D
        Else
            dados.IBSUF_vDevTrib = MyDR("IBSUF_vDevTrib")
        End If

        ' Reducao Aliquota
        ' (xx-IBSCBS) Percentual de redução de alíquota padrão
        If IsDBNull(MyDR("IBSUF_pRedAliq")) Then
            dados.IBSUF_pRedAliq = 0D
        Else
            dados.IBSUF_pRedAliq = MyDR("IBSUF_pRedAliq")
        End If

        ' (xx-IBSCBS) Alíquota efetiva de apuração da UF de incidência do IBS
        If IsDBNull(MyDR("IBSUF_pAliqEfet")) Then
            dados.IBSUF_pAliqEfet = 0D
        Else
            dados.IBSUF_pAliqEfet = MyDR("IBSUF_pAliqEfet")
        End If


        ' (o6-IBSCBS) Alíquota do IBS do Município
        If IsDBNull(MyDR("IBSMun_pIBSMun")) Then
            dados.IBSMun_pIBSMun = 0D
        Else
            dados.IBSMun_pIBSMun = MyDR("IBSMun_pIBSMun")
        End If


        ' o7-IBSCBS) Valor do IBS municipal
        If IsDBNull(MyDR("IBSMun_vIBSMun")) Then
            dados.IBSMun_vIBSMun = 0D
        Else
            dados.IBSMun_vIBSMun = MyDR("IBSMun_vIBSMun")
        End If

        ' o20) Percentual do diferimento da UF do IBS
        If IsDBNull(MyDR("IBSMun_pDif")) Then
            dados.IBSMun_pDif = 0D
        Else
            dados.IBSMun_pDif = MyDR("IBSMun_pDif")
        End If

        ' o20) Valor do diferimento da UF do IBS
        If IsDBNull(MyDR("IBSMun_vDif")) Then
            dados.IBSMun_vDif = 0D
        Else
            dados.IBSMun_vDif = MyDR("IBSMun_vDif")
        End If

        ' IBSMun_vDevTrib
        If IsDBNull(MyDR("IBSMun_vDevTrib")) Then
            dados.IBSMun_vDevTrib = 0D
        Else
            dados.IBSMun_vDevTrib = MyDR("IBSMun_vDevTrib")
        End If

        ' IBSMun_pRedAliq
        If IsDBNull(MyDR("IBSMun_pRedAliq")) Then
            dados.IBSMun_pRedAliq = 0D
        Else
            dados.IBSMun_pRedAliq = MyDR("IBSMun_pRedAliq")
        End If

        ' IBSMun_pAliqEfet
        If IsDBNull(MyDR("IBSMun_pAliqEfet")) Then
            dados.IBSMun_pAliqEfet = 0D
        Else
            dados.IBSMun_pAliqEfet = MyDR("IBSMun_pAliqEfet")
        End If

        ' Grupo CBS
        ' (16-IBSCBS) Alíquota da CBS
        ' CBS_pCBS
        If IsDBNull(MyDR("CBS_pCBS")) Then
            dados.CBS_pCBS = 0D
        Else
            dados.CBS_pCBS = MyDR("CBS_pCBS")
        End If

        ' CBS_vCBS
        ' (23-IBSCBS) Valor da CBS
        If IsDBNull(MyDR("CBS_vCBS")) Then
            dados.CBS_vCBS = 0D
        Else
            dados.CBS_vCBS = MyDR("CBS_vCBS")
        End If

        ' (31-IBSCBS) Percentual do diferimento da CBS
        If IsDBNull(MyDR("CBS_pDif")) Then
            dados.CBS_pDif = 0D
        Else
            dados.CBS_pDif = MyDR("CBS_pDif")
        End If

        ' (32-IBSCBS) Valor do diferimento da CBS
        If IsDBNull(MyDR("CBS_vDif")) Then
            dados.CBS_vDif = 0D
        Else
            dados.CBS_vDif = MyDR("CBS_vDif")
        End If

        ' CBS_vDevTrib
        If IsDBNull(MyDR("CBS_vDevTrib")) Then
            dados.CBS_vDevTrib = 0D
        Else
            dados.CBS_vDevTrib = MyDR("CBS_vDevTrib")
        End If

        ' CBS_pRedAliq
        If IsDBNull(MyDR("CBS_pRedAliq")) Then
            dados.CBS_pRedAliq = 0D
        Else
            dados.CBS_pRedAliq = MyDR("CBS_pRedAliq")
        End If

        ' CBS_pAliqEfet
        If IsDBNull(MyDR("CBS_pAliqEfet")) Then
            dados.CBS_pAliqEfet = 0D
        Else
            dados.CBS_pAliqEfet = MyDR("CBS_pAliqEfet")
        End If

        ' Novo grupo CredPres
        ' (xx-IBSCBS) Classificação do uso do crédito presumido do IBS
        If IsDBNull(MyDR("IBSCredPres_cCredPres")) Then
            ' Unlike IBSCBS_cClassTrib and TribRegular_cClassTribReg, this classification defaults
            ' to numeric zero, not an empty string. Code comparing it with "" will not match a row
            ' loaded from null.
            dados.IBSCredPres_cCredPres = 0D
        Else
            dados.IBSCredPres_cCredPres = MyDR("IBSCredPres_cCredPres")
        End If

        ' (xx-IBSCBS) Percentual de crédito presumido do IBS
        If IsDBNull(MyDR("IBSCredPres_pCredPres")) Then
            dados.IBSCredPres_pCredPres = 0D
        Else
            dados.IBSCredPres_pCredPres = MyDR("IBSCredPres_pCredPres")
        End If

        ' (xx-IBSCBS) Valor do crédito presumido do IBS
        If IsDBNull(MyDR("IBSCredPres_vCredPres")) Then
            dados.IBSCredPres_vCredPres = 0D
        Else
            dados.IBSCredPres_vCredPres = MyDR("IBSCredPres_vCredPres")
        End If

        ' Grupos CredPres para CBS
        ' (xx-IBSCBS) Classificação do uso do crédito presumido do CBS
        If IsDBNull(MyDR("CBSCredPres_cCredPres")) Then
            dados.CBSCredPres_cCredPres = 0D
        Else
            dados.CBSCredPres_cCredPres = MyDR("CBSCredPres_cCredPres")
        End If

        ' (xx-IBSCBS) Percentual de crédito presumido do CBS
        If IsDBNull(MyDR("CBSCredPres_pCredPres")) Then
            dados.CBSCredPres_pCredPres = 0D
        Else
            dados.CBSCredPres_pCredPres = MyDR("CBSCredPres_pCredPres")
        End If

        ' (xx-IBSCBS) Valor do crédito presumido do CBS
        If IsDBNull(MyDR("CBSCredPres_vCredPres")) Then
            dados.CBSCredPres_vCredPres = 0D
        Else
            dados.CBSCredPres_vCredPres = MyDR("CBSCredPres_vCredPres")
        End If

        ' Grupo TribRegular

        If IsDBNull(MyDR("TribRegular_cClassTribReg")) Then
            ' The regular-taxation classification code is text, so null becomes "". The numeric
            ' fields of this group below fall back to 0D.
            dados.TribRegular_cClassTribReg = ""
        Else
            dados.TribRegular_cClassTribReg = MyDR("TribRegular_cClassTribReg")
        End If

        ' (xx-CBSIBS - Tribut Reg)  Não informar e deixar sempre vazio, pois será calculado
        If IsDBNull(MyDR("TribRegular_pAliqEfetRegIBSUF")) Then
            dados.TribRegular_pAliqEfetRegIBSUF = 0D
        Else
            dados.TribRegular_pAliqEfetRegIBSUF = MyDR("TribRegular_pAliqEfetRegIBSUF")
        End If

        ' (xx-CBSIBS - Tribut Reg)  Não informar e deixar sempre vazio, pois será calculado
        If IsDBNull(MyDR("TribRegular_vTribRegIBSUF")) Then
            dados.TribRegular_vTribRegIBSUF = 0D
        Else
            dados.TribRegular_vTribRegIBSUF = MyDR("TribRegular_vTribRegIBSUF")
        End If

        ' (xx-CBSIBS - Tribut Reg)  Não informar e deixar sempre vazio, pois será calculado
        If IsDBNull(MyDR("TribRegular_pAliqEfetRegIBSMun")) Then
            dados.TribRegular_pAliqEfetRegIBSMun = 0D
        Else
            dados.TribRegular_pAliqEfetRegIBSMun = MyDR("TribRegular_pAliqEfetRegIBSMun")
        End If

        ' (xx-CBSIBS - Tribut Reg)  Não informar e deixar sempre vazio, pois será calculado
        If IsDBNull(MyDR("TribRegular_vTribRegIBSMun")) Then
            dados.TribRegular_vTribRegIBSMun = 0D
        Else
            dados.TribRegular_vTribRegIBSMun = MyDR("TribRegular_vTribRegIBSMun")
        End If

        ' (xx-CBSIBS - Tribut Reg)  Não informar e deixar sempre vazio, pois será calculado
        If IsDBNull(MyDR("TribRegular_pAliqEfetRegCBS")) Then
            dados.TribRegular_pAliqEfetRegCBS = 0D
        Else
            dados.TribRegular_pAliqEfetRegCBS = MyDR("TribRegular_pAliqEfetRegCBS")
        End If

        ' (xx-CBSIBS - Tribut Reg)  Não informar e deixar sempre vazio, pois será calculado
        If IsDBNull(MyDR("TribRegular_vTribRegCBS")) Then
            dados.TribRegular_vTribRegCBS = 0D
        Else
            dados.TribRegular_vTribRegCBS = MyDR("TribRegular_vTribRegCBS")
        End If

        ' FIM IBSCBS


        Return dados

    End Function


End Class

End Namespace
