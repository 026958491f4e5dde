' Looks up one invoice row in the fatura table by its number through OleDb and turns it into a
' Model.Fatura. The two public lookups differ only in how they filter natureza: one takes only
' NFC-e rows and the other takes all the rest. Both hand their SQL to Consultar, which binds the
' number, reads the first matching row and calls AtualizaCampos to copy each column, putting a
' default in place of any NULL. mysql, Conexao, cmd, MyDR and ws_erro are not locals of these
' methods. AtualizaCampos reads MyDR directly, so it can only run after Consultar's Read has
' returned True. A miss or an error yields Nothing with ws_erro set to 1, and an error also shows
' a message box.
Imports System.Data.OleDb
Imports NotaFiscal.Model

Namespace DAO
Public Class Fatura

    Public Function consultarFaturaPorNúmero(NúmeroDaNota As String)
        ' The single ? is an OleDb positional placeholder that Consultar fills. The <> test also
        ' leaves out rows whose natureza is NULL, because a comparison with NULL is never true in
        ' SQL.
        mysql = "select * from fatura where número= ? and natureza <> 'NFC-e' "

        ' Returns whatever Consultar returns: a Model.Fatura when a row is found, and Nothing when
        ' no row matches or an error occurs.
        Return Consultar(mysql, NúmeroDaNota)

    End Function

    Public Function consultarFaturaPorNúmeroNFCe(NúmeroDaNota As String)
        ' Mirrors the query above. Between the two queries, every row with a non-NULL natureza is
        ' reachable, but a row whose natureza is NULL is matched by neither.
        mysql = "select * from fatura where número= ? and natureza = 'NFC-e' "

        Return Consultar(mysql, NúmeroDaNota)

    End Function


    ''' <summary>
    ''' Declared without an As clause, so it returns Object. The miss path and the error path end
    ''' without a Return, so the result on those paths is Nothing.
    ''' </summary>
    Private Function Consultar(mysql As String, NúmeroDaNota As String)

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        ' OleDb binds parameters by position, not by name, so this one parameter fills the only ?
        ' whatever name it carries. A Nothing number is sent as an empty string rather than as a
        ' NULL parameter.
        cmd.Parameters.AddWithValue("@número", If(NúmeroDaNota, ""))

        Try

            cmd.Connection.Open()

            ' CloseConnection ties the connection to the reader, so closing the reader also closes
            ' the connection.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Only the first matching row is read. The query has no ORDER BY, so when several rows
            ' share a number, the database decides which one comes first.
            If MyDR.Read() Then

                ' AtualizaCampos runs to completion before the Finally block, so the connection
                ' stays open while columns are copied and is closed afterwards. Any exception
                ' raised during mapping lands in the Catch below.
                Return AtualizaCampos()


            Else
                ' ws_erro is only ever set to 1 in this method and is never cleared, so after a
                ' successful lookup it still holds whatever value it had before the call.
                ws_erro = 1
            End If


        Catch ex As Exception
            ws_erro = 1

            ' Err.Description carries the caught exception's message, because Visual Basic fills
            ' the Err object when a Catch block is entered.
            MsgBox("Ocorreram Erros Durante Leitura da Tabela de Faturas. " & Err.Description)

        Finally


            ' Checking the state first avoids closing a connection that never opened, for example
            ' when Open itself threw.
            If Conexao.State = ConnectionState.Open Then

                Conexao.Close()

            End If

        End Try

    End Function

    ''' <summary>
    ''' Copies the current row of MyDR into a new Model.Fatura, one column at a time. Most columns
    ''' are tested with IsDBNull and replaced by a default. The kind of default varies by column: an
    ''' empty string, a single space, the string "0", the number 0, False or Nothing. Callers
    ''' comparing a property against its "empty" value need to use the same default that is chosen
    ''' here.
    ''' </summary>
    Private Function AtualizaCampos()

        Dim fatura As New Model.Fatura


        ' número and Emissão, and the tax and total columns further down, are read with no null
        ' check, so a row is expected to hold values in them. A failure while converting any of
        ' them surfaces through Consultar's Catch.
        fatura.Número = MyDR.Item("número")

        If IsDBNull(MyDR.Item("controle")) Then
            fatura.Controle = ""
        Else
            fatura.Controle = MyDR.Item("controle")
        End If


        fatura.Emissão = MyDR.Item("Emissão")

        If IsDBNull(MyDR.Item("saída")) Then
            ' Nothing is assigned as is, so what an empty Saída looks like to callers depends on
            ' the property's type.
            fatura.Saída = Nothing
        Else
            fatura.Saída = MyDR.Item("saída")
        End If


        If IsDBNull(MyDR.Item("Cliente")) Then
            fatura.Cliente = 0
        Else
            fatura.Cliente = MyDR.Item("Cliente")
        End If


        If IsDBNull(MyDR.Item("transportadora")) Then
            fatura.Transportadora = 0
        Else
            fatura.Transportadora = MyDR.Item("transportadora")
        End If


        If IsDBNull(MyDR.Item("estado")) Then
            fatura.Estado = ""
        Else
            fatura.Estado = MyDR.Item("estado")
        End If

        If IsDBNull(MyDR.Item("natureza")) Then
            fatura.Natureza = ""
        Else
            fatura.Natureza = MyDR.Item("natureza")

        End If

        If IsDBNull(MyDR.Item("quantidade")) Then
            fatura.Quantidade = 0
        Else
            fatura.Quantidade = MyDR.Item("quantidade")

        End If

        ' From baseicms through totalnota, the columns are copied straight across with no default
        ' for NULL.
        fatura.BaseIcms = MyDR.Item("baseicms")
        fatura.ValorIcms = MyDR.Item("valoricms")
        fatura.BaseSubst = MyDR.Item("basesubst")
        fatura.IcmSubst = MyDR.Item("icmsubst")
        fatura.TotalProdutos = MyDR.Item("totalprodutos")
        fatura.Frete = MyDR.Item("frete")
        fatura.Seguro = MyDR.Item("seguro")
        fatura.Despesa = MyDR.Item("despesa")
        fatura.BaseIpi = MyDR.Item("baseipi")
        fatura.ValorIpi = MyDR.Item("valoripi")
        fatura.IcmsIsento = MyDR.Item("icmsisento")
        fatura.IcmsOutras = MyDR.Item("icmsoutras")
        fatura.IpiIsento = MyDR.Item("ipiisento")
        fatura.IpiOutras = MyDR.Item("ipioutras")
        fatura.TotalNota = MyDR.Item("totalnota")


        If IsDBNull(MyDR.Item("obs")) Then
            fatura.Obs = ""
        Else
            fatura.Obs = MyDR.Item("obs")
        End If

        If IsDBNull(MyDR.Item("flag")) Then
            ' flag, Pedido and vendedor fall back to the string "0", not the number 0.
            fatura.flag = "0"
        Else
            fatura.flag = MyDR.Item("flag")
        End If


        If IsDBNull(MyDR.Item("pedido")) Then
            fatura.Pedido = "0"
        Else
            fatura.Pedido = MyDR.Item("pedido")
        End If

        If IsDBNull(MyDR.Item("vendedor")) Then
            fatura.vendedor = "0"
        Else
            fatura.vendedor = MyDR.Item("vendedor")
        End If


        If IsDBNull(MyDR.Item("endereço")) Then
            fatura.Endereço = ""
        Else
            fatura.Endereço = MyDR.Item("endereço")
        End If

        If IsDBNull(MyDR.Item("bairro")) Then
            fatura.Bairro = ""
        Else
            fatura.Bairro = MyDR.Item("bairro")
        End If


        If IsDBNull(MyDR.Item("cidade")) Then
            fatura.Cidade = ""
        Else
            fatura.Cidade = MyDR.Item("cidade")
        End If

        If IsDBNull(MyDR.Item("cep")) Then
            fatura.Cep = ""
        Else
            fatura.Cep = MyDR.Item("cep")
        End If

        If IsDBNull(MyDR.Item("fone")) Then
            fatura.Fone = ""
        Else
            fatura.Fone = MyDR.Item("fone")
        End If

        If IsDBNull(MyDR.Item("qtevolume")) Then
            fatura.QteVolume = ""
        Else
            fatura.QteVolume = MyDR.Item("qtevolume")
        End If

        If IsDBNull(MyDR.Item("valiss")) Then
            fatura.valiss = 0
        Else
            fatura.valiss = MyDR.Item("valiss")

        End If

        If IsDBNull(MyDR.Item("valir")) Then
            fatura.valir = 0
        Else
            fatura.valir = MyDR.Item("valir")

        End If

        If IsDBNull(MyDR.Item("serviços")) Then
            fatura.Serviços = 0
        Else
            fatura.Serviços = MyDR.Item("serviços")
        End If

        If IsDBNull(MyDR.Item("valserviço")) Then
            fatura.ValServiço = 0
        Else
            fatura.ValServiço = MyDR.Item("valserviço")
        End If

        If IsDBNull(MyDR.Item("tipo")) Then
            fatura.tipo = 0
        Else
            fatura.tipo = MyDR.Item("tipo")
        End If

        If IsDBNull(MyDR.Item("desconto")) Then
            fatura.Desconto = 0
        Else
            fatura.Desconto = MyDR.Item("desconto")
        End If

        If IsDBNull(MyDR.Item("espécievolume")) Then
            fatura.EspécieVolume = ""
        Else
            fatura.EspécieVolume = MyDR.Item("espécievolume")
        End If

        If IsDBNull(MyDR.Item("marcavolume")) Then
            fatura.MarcaVolume = ""
        Else
            fatura.MarcaVolume = MyDR.Item("marcavolume")
        End If

        If IsDBNull(MyDR.Item("númerovolume")) Then
            fatura.NúmeroVolume = ""
        Else
            fatura.NúmeroVolume = MyDR.Item("númerovolume")
        End If

        ' Peso values are trimmed before use, and text that trims to nothing is treated like NULL.
        ' For example, "   " gives 0, while " 12,5 " is stored as "12,5".
        If IsDBNull(MyDR.Item("pesobruto")) Then
            fatura.PesoBruto = 0

        ElseIf Trim(MyDR.Item("pesobruto")) = "" Then
            fatura.PesoBruto = 0
        Else
            fatura.PesoBruto = Trim(MyDR.Item("pesobruto"))
        End If

        If IsDBNull(MyDR.Item("PesoLiquido")) Then
            fatura.PesoLiquido = 0

        ElseIf Trim(MyDR.Item("PesoLiquido")) = "" Then
            fatura.PesoLiquido = 0
        Else
            fatura.PesoLiquido = Trim(MyDR.Item("PesoLiquido"))
        End If

        If IsDBNull(MyDR.Item("tipofrete")) Then
            fatura.TipoFrete = 0
        Else
            fatura.TipoFrete = MyDR.Item("tipofrete")
        End If

        If IsDBNull(MyDR.Item("TranspPlaca")) Then
            ' TranspPlaca, Chave, Recibo, Status, Motivo and Protocolo fall back to a single space
            ' rather than an empty string. A test for "" on these properties therefore will not
            ' detect a NULL column.
            fatura.TranspPlaca = " "
        Else
            fatura.TranspPlaca = MyDR.Item("TranspPlaca")
        End If

        If IsDBNull(MyDR.Item("TranspUf")) Then
            ' TranspUf falls back to the number 0, even though the neighbouring TranspPlaca falls
            ' back to a space.
            fatura.TranspUf = 0
        Else
            fatura.TranspUf = MyDR.Item("TranspUf")
        End If

        If IsDBNull(MyDR.Item("totalpis")) Then
            fatura.TotalPis = 0
        Else
            fatura.TotalPis = MyDR.Item("totalpis")

        End If

        If IsDBNull(MyDR.Item("totalcofins")) Then
            fatura.TotalCofins = 0
        Else
            fatura.TotalCofins = MyDR.Item("totalcofins")

        End If

        If IsDBNull(MyDR.Item("IcmsSubstTrib")) Then
            fatura.IcmsSubstTrib = 0
        Else
            fatura.IcmsSubstTrib = MyDR.Item("IcmsSubstTrib")

        End If

        If IsDBNull(MyDR.Item("Condição")) Then
            fatura.Condição = 0
        Else
            fatura.Condição = MyDR.Item("Condição")

        End If

        If IsDBNull(MyDR.Item("FormaPagto")) Then
            fatura.FormaPagto = 0
        Else
            fatura.FormaPagto = MyDR.Item("FormaPagto")

        End If

        If IsDBNull(MyDR.Item("Chave")) Then
            fatura.Chave = " "
        Else
            fatura.Chave = MyDR.Item("Chave")

        End If

        If IsDBNull(MyDR.Item("Recibo")) Then
            fatura.Recibo = " "
        Else
            fatura.Recibo = MyDR.Item("Recibo")

        End If

        If IsDBNull(MyDR.Item("Status")) Then
            fatura.Status = " "
        Else
            fatura.Status = MyDR.Item("Status")

        End If

        If IsDBNull(MyDR.Item("Motivo")) Then
            fatura.Motivo = " "
        Else
            fatura.Motivo = MyDR.Item("Motivo")

        End If

        If IsDBNull(MyDR.Item("Protocolo")) Then
            fatura.Protocolo = " "
        Else
            fatura.Protocolo = MyDR.Item("Protocolo")

        End If


        If IsDBNull(MyDR.Item("ConsumidorFinal")) Then
            ' A NULL in either flag column is read as False.
            fatura.ConsumidorFinal = False
        Else
            fatura.ConsumidorFinal = MyDR.Item("ConsumidorFinal")

        End If


        If IsDBNull(MyDR.Item("CompradorPresente")) Then
            fatura.CompradorPresente = False
        Else
            fatura.CompradorPresente = MyDR.Item("CompradorPresente")

        End If

        If IsDBNull(MyDR.Item("sinal")) Then
            fatura.Sinal = 0
        Else
            fatura.Sinal = MyDR.Item("sinal")

        End If

        If IsDBNull(MyDR.Item("Saldo")) Then
            fatura.Saldo = 0
        Else
            fatura.Saldo = MyDR.Item("Saldo")

        End If

        If IsDBNull(MyDR.Item("Dificms")) Then
            fatura.DifIcms = 0
        Else
            fatura.DifIcms = MyDR.Item("Dificms")

        End If

        If IsDBNull(MyDR.Item("vBCUFDest")) Then
            fatura.vBCUFDest = 0
        Else
            fatura.vBCUFDest = MyDR.Item("vBCUFDest")

        End If

        If IsDBNull(MyDR.Item("pFCPUFDest")) Then
            fatura.pFCPUFDest = 0
        Else
            fatura.pFCPUFDest = MyDR.Item("pFCPUFDest")

        End If

        If IsDBNull(MyDR.Item("pICMSInter")) Then
            fatura.pICMSInter = 0
        Else
            fatura.pICMSInter = MyDR.Item("pICMSInter")

        End If

        If IsDBNull(MyDR.Item("pDifAliqICMS")) Then
            fatura.pDifAliqICMS = 0
        Else
            fatura.pDifAliqICMS = MyDR.Item("pDifAliqICMS")

        End If

        If IsDBNull(MyDR.Item("pICMSInterPart")) Then
            fatura.pICMSInterPart = 0
        Else
            fatura.pICMSInterPart = MyDR.Item("pICMSInterPart")

        End If

        If IsDBNull(MyDR.Item("vFCPUFDest")) Then
            fatura.vFCPUFDest = 0
        Else
            fatura.vFCPUFDest = MyDR.Item("vFCPUFDest")

        End If

        If IsDBNull(MyDR.Item("vICMSTotalUFDest")) Then
            fatura.vICMSTotalUFDest = 0
        Else
            fatura.vICMSTotalUFDest = MyDR.Item("vICMSTotalUFDest")

        End If

        If IsDBNull(MyDR.Item("vICMSUFDest")) Then
            fatura.vICMSUFDest = 0
        Else
            fatura.vICMSUFDest = MyDR.Item("vICMSUFDest")

        End If

        If IsDBNull(MyDR.Item("vICMSUFRemet")) Then
            fatura.vICMSUFRemet = 0
        Else
            fatura.vICMSUFRemet = MyDR.Item("vICMSUFRemet")

        End If

        If IsDBNull(MyDR.Item("vTotTrib")) Then
            fatura.vTotTrib = 0
        Else
            fatura.vTotTrib = MyDR.Item("vTotTrib")

        End If

        If IsDBNull(MyDR.Item("finalidade")) Then
            ' Finalidade, Modelo and FormaDePagamento fall back to the fixed strings "1", "55" and
            ' "99". Each default applies only when its column is NULL; any stored value, even an
            ' empty one, is kept.
            fatura.Finalidade = "1"
        Else
            fatura.Finalidade = MyDR.Item("finalidade")

        End If

        If IsDBNull(MyDR.Item("Modelo")) Then
            fatura.Modelo = "55"
        Else
            fatura.Modelo = MyDR.Item("Modelo")

        End If

        If IsDBNull(MyDR.Item("FormaDePagamento")) Then
            fatura.FormaDePagamento = "99"
        Else
            fatura.FormaDePagamento = MyDR.Item("FormaDePagamento")

        End If


        If IsDBNull(MyDR.Item("vIPIDevolvido")) Then
            fatura.vIPIDevolvido = 0
        Else
            fatura.vIPIDevolvido = MyDR.Item("vIPIDevolvido")

        End If

        If IsDBNull(MyDR.Item("ordemcompra")) Then
            fatura.OrdemCompra = ""
        Else
            fatura.OrdemCompra = MyDR.Item("ordemcompra")

        End If

        If IsDBNull(MyDR.Item("vBCFCPSTRet")) Then
            fatura.vBCFCPSTRet = 0
        Else
            fatura.vBCFCPSTRet = MyDR.Item("vBCFCPSTRet")

        End If

        If IsDBNull(MyDR.Item("vFCPSTRet")) Then
            fatura.vFCPSTRet = 0
        Else
            fatura.vFCPSTRet = MyDR.Item("vFCPSTRet")

        End If

        If IsDBNull(MyDR.Item("vBCFCPST")) Then
            fatura.vBCFCPST = 0
        Else
            fatura.vBCFCPST = MyDR.Item("vBCFCPST")

        End If

        If IsDBNull(MyDR.Item("vFCPST")) Then
            fatura.vFCPST = 0
        Else
            fatura.vFCPST = MyDR.Item("vFCPST")

        End If

        If IsDBNull(MyDR.Item("gnre")) Then
            fatura.GNRE = ""
        Else
            fatura.GNRE = MyDR.Item("gnre")

        End If


        ' The null test uses "datapagto" while the read uses "DataPagto". Both reach the same
        ' column, because the reader's name lookup falls back to a case-insensitive match.
        If IsDBNull(MyDR.Item("datapagto")) Then
            fatura.DataPagto = Nothing
        Else
            fatura.DataPagto = MyDR.Item("DataPagto")

        End If


        If IsDBNull(MyDR.Item("valorpago")) Then
            fatura.ValorPago = 0
        Else
            fatura.ValorPago = MyDR.Item("valorpago")

        End If

        If IsDBNull(MyDR.Item("documentopago")) Then
            ' DocumentoPago falls back to 0, while the other payment text fields fall back to "".
            fatura.DocumentoPago = 0
        Else
            fatura.DocumentoPago = MyDR.Item("documentopago")

        End If

        If IsDBNull(MyDR.Item("IntermediadorCNPJ")) Then
            fatura.IntermediadorCNPJ = ""
        Else
            fatura.IntermediadorCNPJ = MyDR.Item("IntermediadorCNPJ")

        End If

        If IsDBNull(MyDR.Item("Credenciadora")) Then
            fatura.Credenciadora = ""
        Else
            fatura.Credenciadora = MyDR.Item("Credenciadora")

        End If

        If IsDBNull(MyDR.Item("Autorização")) Then
            fatura.Autorização = ""
        Else
            fatura.Autorização = MyDR.Item("Autorização")

        End If

        '//// REFORMA TRIBUTARIA /////////////////////////
        If IsDBNull(MyDR.Item("IBSCBS_vNFTot")) Then
            ' These three IBS/CBS totals are copied exactly as stored, unlike the totals below,
            ' which go through FormatNumber.
            fatura.IBSCBS_vNFTot = 0
        Else
            fatura.IBSCBS_vNFTot = MyDR.Item("IBSCBS_vNFTot")

        End If

        If IsDBNull(MyDR.Item("IBSCBS_ISTot_vIS")) Then
            fatura.IBSCBS_ISTot_vIS = 0
        Else
            fatura.IBSCBS_ISTot_vIS = MyDR.Item("IBSCBS_ISTot_vIS")

        End If


        If IsDBNull(MyDR.Item("IBSCBS_vBCIBSCBS")) Then
            fatura.IBSCBS_vBCIBSCBS = 0
        Else
            fatura.IBSCBS_vBCIBSCBS = MyDR.Item("IBSCBS_vBCIBSCBS")

        End If

        'novas tags refomra tributaria

        If IsDBNull(MyDR.Item("IBS_vIBS")) Then
            fatura.IBS_vIBS = 0
        Else
            ' FormatNumber rounds to two decimals and returns a string formatted for the current
            ' culture. For example, 3.14159 becomes "3.14" (or "3,14" under a comma-decimal
            ' culture), and that string is what gets assigned to the property.
            fatura.IBS_vIBS = FormatNumber(MyDR.Item("IBS_vIBS"), 2)

        End If
        If IsDBNull(MyDR.Item("IBS_vCredPres")) Then
            fatura.IBS_vCredPres = 0
        Else
            fatura.IBS_vCredPres = FormatNumber(MyDR.Item("IBS_vCredPres"), 2)

        End If
        If IsDBNull(MyDR.Item("IBS_vCredPresCondSus")) Then
            fatura.IBS_vCredPresCondSus = 0
        Else
            fatura.IBS_vCredPresCondSus = FormatNumber(MyDR.Item("IBS_vCredPresCondSus"), 2)

        End If

        If IsDBNull(MyDR.Item("IBSUFTot_vDif")) Then
            fatura.IBSUFTot_vDif = 0
        Else
            ' The per-state, per-municipality and CBS totals all follow the same pattern: NULL
            ' becomes 0, and any other value passes through FormatNumber with two decimals.
            fatura.IBSUFTot_vDif = FormatNumber(MyDR.Item("IBSUFTot_vDif"), 2)

        End If
        If IsDBNull(MyDR.Item("IBSUFTot_vDevTrib")) Then
            fatura.IBSUFTot_vDevTrib = 0
        Else
            fatura.IBSUFTot_vDevTrib = FormatNumber(MyDR.Item("IBSUFTot_vDevTrib"), 2)

        End If
        If IsDBNull(MyDR.Item("IBSUFTot_vIBSUF")) Then
            fatura.IBSUFTot_vIBSUF = 0
        Else
            fatura.IBSUFTot_vIBSUF = FormatNumber(MyDR.Item("IBSUFTot_vIBSUF"), 2)

        End If

        If IsDBNull(MyDR.Item("IBSMunTot_vDif")) Then
            fatura.IBSMunTot_vDif = 0
        Else
            fatura.IBSMunTot_vDif = FormatNumber(MyDR.Item("IBSMunTot_vDif"), 2)

        End If
        If IsDBNull(MyDR.Item("IBSMunTot_vDevTrib")) Then
            fatura.IBSMunTot_vDevTrib = 0
        Else
            fatura.IBSMunTot_vDevTrib = FormatNumber(MyDR.Item("IBSMunTot_vDevTrib"), 2)

        End If
        If IsDBNull(MyDR.Item("IBSMunTot_vIBSMun")) Then
            fatura.IBSMunTot_vIBSMun = 0
        Else
            fatura.IBSMunTot_vIBSMun = FormatNumber(MyDR.Item("IBSMunTot_vIBSMun"), 2)

        End If

        If IsDBNull(MyDR.Item("CBSTot_vDif")) Then
            fatura.CBSTot_vDif = 0
        Else
            fatura.CBSTot_vDif = FormatNumber(MyDR.Item("CBSTot_vDif"), 2)

        End If
        If IsDBNull(MyDR.Item("CBSTot_vDevTrib")) Then
            fatura.CBSTot_vDevTrib = 0
        Else
            fatura.CBSTot_vDevTrib = FormatNumber(MyDR.Item("CBSTot_vDevTrib"), 2)

        End If
        If IsDBNull(MyDR.Item("CBSTot_vCBS")) Then
            fatura.CBSTot_vCBS = 0
        Else
            fatura.CBSTot_vCBS = FormatNumber(MyDR.Item("CBSTot_vCBS"), 2)

        End If

        If IsDBNull(MyDR.Item("CBSTot_vCredPres")) Then
            fatura.CBSTot_vCredPres = 0
        Else
            fatura.CBSTot_vCredPres = FormatNumber(MyDR.Item("CBSTot_vCredPres"), 2)

        End If

        'novos campos - 01/04/2023
        If IsDBNull(MyDR.Item("TpNFCredito")) Then
            ' Both TpNF columns fall back to an empty string.
            fatura.TpNFCredito = ""
        Else
            fatura.TpNFCredito = MyDR.Item("TpNFCredito")

        End If
        If IsDBNull(MyDR.Item("TpNFDebito")) Then
            fatura.TpNFDebito = ""
        Else
            fatura.TpNFDebito = MyDR.Item("TpNFDebito")

        End If
        ' Reached only when every column read above succeeded. On success, MyDR is still
        ' positioned on the row that was copied.
        Return fatura

    End Function

End Class
End Namespace
